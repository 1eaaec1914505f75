' Handles the melt-curve plot's mouse, wheel, menu and file actions for the Melting_Curve form. A
' mouse-up on the plot does one of three things: it sets a cutoff, it switches between three
' views, or it turns a dragged rectangle into a temperature/fluorescence centre and half-extents
' for selecting peaks and shoulders. Plate setups move between the per-set arrays and
' tab-separated .pla text through PlateSetUpSave and PlateSetUpOpen, and Clear_Plate resets the
' arrays before a load. Score text comes from Create_Set in text mode, headed by Get_File_Names.
' It is written to .xls text files on demand, or in batch for every plate/data pair in a directory
' tree. The members share btm and g for the current plot image and sngScale as the vertical
' divisor.
Imports System.IO

Partial Public Class Melting_Curve
    Inherits System.Windows.Forms.Form

#Region " Mouse code"
    ''' <summary>
    ''' Mouse-up on the plot is handled as a state machine. Cutoff mode (bdFdTCutOff) takes
    ''' priority. Otherwise bSelectJob chooses between cycling the three views and finishing a
    ''' rectangle selection. A fresh 994x633 bitmap is the drawing target for whichever path runs.
    ''' </summary>
    Private Sub pbMeltCurve_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbMeltCurve.MouseUp
        btm = New Bitmap(994, 633, Drawing.Imaging.PixelFormat.Format32bppArgb)
        ' The previous Graphics is disposed before g is rebound, so repeated clicks do not leave
        ' device contexts open.
        If g IsNot Nothing Then g.Dispose()
        g = Graphics.FromImage(btm)

        ' With fewer than eleven temperature points nothing is done. Later steps read
        ' Temperature(1) and the point ten below the upper bound.
        If Temperature.Length < 11 Then Exit Sub

        If bdFdTCutOff = True Then
            Try
                If e.Button = Windows.Forms.MouseButtons.Left Then
                    bdFdTCutOff = False
                    ' Left click sets the vertical cutoff. The pixel height from the bottom is
                    ' rescaled to the 633-pixel bitmap and divided by sngScale. For example, with
                    ' Height 633, e.Y 333 and sngScale 0.5, the cutoff is (633-333)*1/0.5 = 600.
                    SetsCutoff(GetSetIndex, 1) = CSng(((pbMeltCurve.Height - e.Y) * (633 / pbMeltCurve.Height) / sngScale))
                ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                    ' Cutoff mode is cleared only for a left or right click. Any other button
                    ' exits below and leaves the mode armed.
                    bdFdTCutOff = False
                    Dim TSpan As Single
                    Dim TFirst As Single = Temperature(1)
                    Dim TLast As Single = Temperature(Temperature.GetUpperBound(0) - 10)
                    TSpan = TLast - TFirst
                    ' Right click sets the temperature cutoff by linear interpolation across the
                    ' plotted range, rounded to 2 decimals. For example, with TFirst 50, TLast 95,
                    ' width 500 and e.X 250, the result is 50 + 45*0.5 = 72.5.
                    SetsCutoff(GetSetIndex, 0) = CSng(Math.Round(TFirst + TSpan * (e.X / pbMeltCurve.Width), 2))
                Else
                    Exit Sub
                End If

                ' Points are recomputed with the new cutoff before redrawing in the current view.
                ' The view itself does not change here.
                Get_Points(True, False)
                Select Case What_to_draw
                    Case Function_To_Do.Draw
                        Draw()
                        btnDraw.Focus()
                    Case Function_To_Do.Stats
                        Create_Set(GetSetIndex(), False, g, btm)
                        pbMeltCurve.Image = btm
                        btnStats.Focus()
                    Case Function_To_Do.Analysis
                        Draw(g, btm)
                        pbMeltCurve.Image = btm
                        btnAdjust.Focus()
                End Select
            Catch ex As Exception
                MsgBox("Could not apply the cut off: " & ControlChars.NewLine & ex.Message, MsgBoxStyle.Critical, "Error")
            End Try
            ' The cutoff path returns before the selection corners are reset at the end of the
            ' method.
            Exit Sub
        End If

        If bSelectJob = False Then
            ' Right click moves through the views in the order Analysis, Draw, Stats, Analysis.
            ' Left click below moves in the reverse order. Each view focuses its matching button.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Select Case What_to_draw
                    Case Function_To_Do.Analysis
                        What_to_draw = Function_To_Do.Draw
                        Draw()
                        btnDraw.Focus()
                    Case Function_To_Do.Draw
                        What_to_draw = Function_To_Do.Stats
                        Create_Set(GetSetIndex(), False, g, btm)
                        pbMeltCurve.Image = btm
                        btnStats.Focus()
                    Case Function_To_Do.Stats
                        What_to_draw = Function_To_Do.Analysis
                        Draw(g, btm)
                        pbMeltCurve.Image = btm
                        btnAdjust.Focus()
                End Select
            End If
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Select Case What_to_draw
                    Case Function_To_Do.Stats
                        What_to_draw = Function_To_Do.Draw
                        Draw()
                        btnDraw.Focus()
                    Case Function_To_Do.Analysis
                        What_to_draw = Function_To_Do.Stats
                        Create_Set(GetSetIndex(), False, g, btm)
                        pbMeltCurve.Image = btm
                        btnStats.Focus()
                    Case Function_To_Do.Draw
                        What_to_draw = Function_To_Do.Analysis
                        Draw(g, btm)
                        pbMeltCurve.Image = btm
                        btnAdjust.Focus()
                End Select
            End If
        Else
            ' The stored selection corners are rescaled by the control-to-bitmap ratio (width over
            ' 994, height over 633). The fractions below are then taken against the control's own
            ' size.
            iex = CInt((iex * (pbMeltCurve.Width / 994)))
            iey = CInt((iey * (pbMeltCurve.Height / 633)))
            ix = CInt((ix * (pbMeltCurve.Width / 994)))
            iy = CInt((iy * (pbMeltCurve.Height / 633)))

            Dim TempMin, HeightMax, TempMax, HeightMin As Single
            Dim V, H, VH, HH As Single
            Dim OriginT, OriginF, TMin, TMax As Single

            ' Each corner becomes a fraction of the plot measured from the right and bottom edges,
            ' so 0 is the right or bottom edge and 1 the left or top.
            TempMin = CSng((pbMeltCurve.Width - iex) / pbMeltCurve.Width)
            HeightMin = CSng((pbMeltCurve.Height - iey) / pbMeltCurve.Height)

            TempMax = CSng((pbMeltCurve.Width - ix) / pbMeltCurve.Width)
            HeightMax = CSng((pbMeltCurve.Height - iy) / pbMeltCurve.Height)

            ' VH and HH are the fractional centre of the rectangle, and V and H are its fractional
            ' half-width and half-height.
            VH = TempMax + (TempMin - TempMax) / 2
            HH = HeightMax + (HeightMin - HeightMax) / 2
            V = Math.Abs(VH - TempMax)
            H = Math.Abs(HH - HeightMax)

            TMin = Temperature(1)
            TMax = Temperature(Temperature.GetUpperBound(0) - 10)
            ' TMin is reused here to hold the temperature span of the plotted range, not a
            ' minimum.
            TMin = TMax - TMin

            ' 994*VH/(994/span) reduces to VH*span, so the centre temperature is counted back from
            ' TMax. For example, TMax 95, span 45 and VH 0.4 give OriginT = 95 - 18 = 77. The
            ' half-width V is converted to degrees the same way.
            OriginT = TMax - 994 * VH / (994 / TMin)
            ' Vertical centre and half-height are converted to fluorescence units with the same
            ' 633/sngScale factor used for the cutoff.
            OriginF = 633 * HH / sngScale
            V = 994 * V / (994 / TMin)
            H = 633 * H / sngScale

            ' The current view is redrawn first, so the selection is drawn over it. From Draw view
            ' this also switches to Analysis.
            Select Case What_to_draw
                Case Function_To_Do.Draw
                    What_to_draw = Function_To_Do.Analysis
                    Draw(g, btm)
                    btnAdjust.Focus()
                Case Function_To_Do.Stats
                    Create_Set(GetSetIndex(), False, g, btm)
                    pbMeltCurve.Image = btm
                    btnStats.Focus()
                Case Function_To_Do.Analysis
                    Draw(g, btm)
                    pbMeltCurve.Image = btm
                    btnAdjust.Focus()
            End Select

            Try

                ' bSelectJob is cleared before the selection runs, so the next mouse-up cycles
                ' views again. The first set flag among peaks, shoulders and both decides which
                ' routine uses the centre and half-extents.
                bSelectJob = False
                If bSelectPeaks = True Then
                    CreatePeakSet(OriginT, OriginF, V, H, g, btm)
                ElseIf bSelectShoulders = True Then
                    ShoulderSet(OriginT, OriginF, V, H, g, btm)
                ElseIf bSelectPeaksShoulders = True Then
                    PeakShoulderSet(OriginT, OriginF, V, H, g, btm)
                End If
                pbMeltCurve.Image = btm
            Catch ex As Exception
            End Try
        End If
        ' Corners are zeroed after the view-cycling and selection paths, so a later selection
        ' starts from fresh coordinates.
        iy = 0
        iey = 0
        ix = 0
        iex = 0
    End Sub
#End Region


#Region " Menu "

    ''' <summary>
    ''' The cycle timer is stopped before the plate is cleared, as it also is for new and batch
    ''' jobs.
    ''' </summary>
    Private Sub mmPClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mmPClear.Click
        tCycle.Enabled = False
        Clear_Plate()
    End Sub

    ''' <summary>
    ''' Resets all 96 sets to defaults: names "Set 1" to "Set 96", the form's back colour, and
    ''' deviations 0.07 and 10. It also disables the set controls and empties the set list. The ":"
    ''' placeholder has length 1, and PlateSetUpSave and BatchJobs treat any field of length 1 or
    ''' less as empty.
    ''' </summary>
    Private Sub Clear_Plate()
        PlateFileName = ""
        Array.Clear(SetsWellName, 0, 96)
        cboSets.Enabled = False
        btnAdjust.Enabled = False
        btnDraw.Enabled = False
        btnStats.Enabled = False

        cboSets.Items.Clear()
        cboSets.Text = ""
        For i As Integer = 0 To 95
            SetsName(i) = "Set " & CStr(i + 1)
            SetsColour(i) = BackColor
            SetsWells(i) = ":"
            SetsBlank(i) = ":"
            SetsControls(i) = ":"
            SetsWellName(i) = ":"
            SetsDeviation(i, 0) = 0.07
            SetsDeviation(i, 1) = 10
        Next
    End Sub

    ''' <summary>
    ''' The wheel steps through the set list and wraps at both ends. Scrolling down from the first
    ''' entry goes to the last, and scrolling up from the last goes to the first. Nothing happens
    ''' when the list is empty.
    ''' </summary>
    Private Sub Melting_Curve_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        If cboSets.Items.Count = 0 Then
            Exit Sub
        End If
        If e.Delta < 0 Then
            If cboSets.SelectedIndex = 0 Then
                cboSets.SelectedIndex = cboSets.Items.Count - 1
            Else
                cboSets.SelectedIndex = cboSets.SelectedIndex - 1
            End If
        ElseIf e.Delta > 0 Then
            If cboSets.SelectedIndex = cboSets.Items.Count - 1 Then
                cboSets.SelectedIndex = 0
            Else
                cboSets.SelectedIndex = cboSets.SelectedIndex + 1
            End If
        End If

    End Sub


#Region " Menu Saves "
    Private Sub mmCurrentFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mmCurrentFile.Click
        SaveCurrentSet()
    End Sub

    ''' <summary>
    ''' Builds one text report for every set in the list. A 1x1 bitmap is enough because Create_Set
    ''' is called in text mode. Three newlines separate the sets.
    ''' </summary>
    Private Sub mmAllFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mmAllFile.Click
        Dim strFile As String
        Dim g As Graphics
        Dim Message As String = ""
        Dim btm As New Bitmap(1, 1, Drawing.Imaging.PixelFormat.Format32bppArgb)
        g = Graphics.FromImage(btm)

        tempPlate = strResultPlate.ToUpper

        For i As Integer = 0 To cboSets.Items.Count - 1
            Message += Create_Set(GetSetIndex(cboSets.Items(i).ToString), True, g, btm) & ControlChars.NewLine & ControlChars.NewLine & ControlChars.NewLine
        Next

        ' The header is the file-name line, then "Summary" and the upper-cased result plate with
        ' its semicolons removed, then the per-set text.
        Message = Get_File_Names() & "Summary" & ControlChars.NewLine & tempPlate.Replace(";", "") & ControlChars.NewLine & Message
        Try
            strFile = FileAccessClass.FileString(FileAccessClass.FileJob.SaveAs, "Save score to file", "Text excel file (*.xls)|*.xls")
            ' FileString reports a cancelled dialog as "Cancel" or an empty string, and nothing is
            ' written in either case.
            If strFile = "Cancel" Or strFile = "" Then
                Exit Sub
            End If
            ' Append is False, so an existing file is overwritten. The .xls file holds plain
            ' tab-separated text.
            Dim writer As New StreamWriter(strFile, False)
            writer.WriteLine(Message)
            writer.Close()
        Catch ex As Exception
            MsgBox("Could not write to file: " & ControlChars.NewLine & ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

#End Region

#Region " PlateSetups - View - New - Batch "
    Private Sub mmPView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mmPView.Click
        ' GET_SET_Sets(False) opens the current setup, and GET_SET_Sets(True) below starts a new
        ' one.
        GET_SET_Sets(False)
    End Sub

    Private Sub mmPNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mmPNew.Click
        tCycle.Enabled = False
        GET_SET_Sets(True)
    End Sub

    Private Sub mmBatch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mmBatch.Click
        tCycle.Enabled = False
        Try
            Dim strDir As String
            strDir = FileAccessClass.FileString(FileAccessClass.FileJob.Directory, "Select directory", "")
            If strDir = "Cancel" Or strDir = "" Then Exit Sub
            BatchJobs(strDir)
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region " Multisets and save image "
    ''' <summary>
    ''' Overlays several sets on one new bitmap. Each chosen set is drawn through Draw(g, btm,
    ''' index), and the returned bitmap is kept for the next set. The plot image is replaced only
    ''' when the dialog returns Yes.
    ''' </summary>
    Private Sub miMultiSets_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miMultiSets.Click
        btm = New Bitmap(994, 633, Imaging.PixelFormat.Format32bppArgb)
        Dim g As Graphics = Graphics.FromImage(btm)

        Using frm As New frmMultiSet(SetsName)
            If frm.ShowDialog = Windows.Forms.DialogResult.Yes Then
                For Each strS As String In frm.SetsName
                    btm = Draw(g, btm, GetSetIndex(strS))
                Next
                pbMeltCurve.Image = btm
            Else
                Exit Sub
            End If
        End Using

    End Sub

    Private Sub miSaveImage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miSaveImage.Click
        Dim strFile As String
        strFile = FileAccessClass.FileString(FileAccessClass.FileJob.SaveAs, "Save image as", "Image file, (*.bmp)|*.bmp")
        If strFile = "" Or strFile = "Cancel" Then Exit Sub
        ' Saves whatever bitmap btm currently holds, which is the last plot drawn through btm.
        btm.Save(strFile)
    End Sub
#End Region
#End Region

#Region " Context peak menu "
    ''' <summary>
    ''' The three scale items are mutually exclusive. Every sibling is unchecked before one is
    ''' checked. sngScale divides in the cutoff and selection maths, so 0.5 doubles fluorescence per
    ''' pixel, against about 3.3 times for 0.3.
    ''' </summary>
    Private Sub miPointFive_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miPointFive.Click
        Dim item As MenuItem
        For Each item In CType(sender, MenuItem).Parent.MenuItems
            item.Checked = False
        Next
        sngScale = 0.5
        miPointFive.Checked = True
        Redraw()
        Exit Sub
    End Sub

    Private Sub miPointFour_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miPointFour.Click
        Dim item As MenuItem
        For Each item In CType(sender, MenuItem).Parent.MenuItems
            item.Checked = False
        Next
        sngScale = 0.4
        miPointFour.Checked = True
        Redraw()
        Exit Sub
    End Sub

    Private Sub miPointThree_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miPointThree.Click
        Dim item As MenuItem
        For Each item In CType(sender, MenuItem).Parent.MenuItems
            item.Checked = False
        Next
        sngScale = 0.3
        miPointThree.Checked = True
        Redraw()
        Exit Sub
    End Sub


    Private Sub miWhichPeak_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miPrimary.Click, miSecondary.Click
        If MsgBox("To change the reference peak the data must be re-entered." & ControlChars.NewLine _
         & "Do you want to re-enter the data?", MsgBoxStyle.YesNo, "Change peak") = MsgBoxResult.Yes Then
            ' The menu item's Tag picks the reference peak. Tag 5 checks Primary, and any other
            ' value checks Secondary.
            iPeak = CInt(CType(sender, MenuItem).Tag)
            If iPeak = 5 Then
                miPrimary.Checked = True
                miSecondary.Checked = False
            Else
                miPrimary.Checked = False
                miSecondary.Checked = True
            End If
            ' iPeak and the check marks change even when too few temperature points exist to
            ' re-run the analysis.
            If Temperature.GetUpperBound(0) < 10 Then Exit Sub
            Try
                MRun(True)
                Draw()
            Catch ex As Exception
                MsgBox("Could not re-enter the data: " & ControlChars.NewLine & ex.Message, MsgBoxStyle.Critical, "Error")
            End Try

        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Mirrors the set's two XYfactor values in the miTemp and miFT menus. Index -1 means no set
    ''' and leaves the menus as they are. Values 2 to 5 in steps of 0.5 are exact in Single, so
    ''' equality works. Any other value leaves both menus with nothing checked.
    ''' </summary>
    Private Sub SetStringency(ByVal setIndex As Integer)
        If setIndex = -1 Then Exit Sub
        Dim item As MenuItem
        For Each item In miTemp.MenuItems
            item.Checked = False
        Next
        For Each item In miFT.MenuItems
            item.Checked = False
        Next
        Dim val As Single
        val = XYfactor(setIndex, 0)


        If val = 2 Then
            miT20.Checked = True
        ElseIf val = 2.5 Then
            miT25.Checked = True
        ElseIf val = 3 Then
            miT30.Checked = True
        ElseIf val = 3.5 Then
            miT35.Checked = True
        ElseIf val = 4 Then
            miT40.Checked = True
        ElseIf val = 4.5 Then
            miT45.Checked = True
        ElseIf val = 5 Then
            miT50.Checked = True
        End If

        val = XYfactor(setIndex, 1)
        If val = 2 Then
            miFT20.Checked = True
        ElseIf val = 2.5 Then
            miFT25.Checked = True
        ElseIf val = 3 Then
            miFT30.Checked = True
        ElseIf val = 3.5 Then
            miFT35.Checked = True
        ElseIf val = 4 Then
            miFT40.Checked = True
        ElseIf val = 4.5 Then
            miFT45.Checked = True
        ElseIf val = 5 Then
            miFT50.Checked = True
        End If
    End Sub

#End Region

#Region " Batch Functions "
    ''' <summary>
    ''' Analyses every .pla setup against every .unc data file in strDir, then recurses into each
    ''' subdirectory. For each pair the setup is loaded, the data run and each used set scored, and
    ''' one text file is written per pair.
    ''' </summary>
    Private Sub BatchJobs(ByVal strDir As String)
        Try
            Dim btm As New Bitmap(1, 1, Imaging.PixelFormat.Format32bppArgb)
            Dim g As Graphics = Graphics.FromImage(btm)
            Dim UncFiles() As String = Directory.GetFiles(strDir, "*.unc")
            Dim PlaFiles() As String = Directory.GetFiles(strDir, "*.pla")

            For Each PFile As String In PlaFiles
                For Each FFile As String In UncFiles
                    DataFileName = FFile

                    Dim Message, strFile As String
                    Try
                        ' The setup is parsed before MRun, so the run is analysed with its cutoffs.
                        ' After the batch, PlateFileName and DataFileName keep the last pair.
                        Dim reader As New StreamReader(PFile)
                        Message = reader.ReadToEnd
                        reader.Close()
                        PlateSetUpOpen(Message)
                        PlateFileName = PFile
                        ' The wells are named from the plate buttons, as DrawButtons does.
                        For Each obj As Control In New Plate_setup().Controls
                            ' Each plate button's Tag (1 to 96) maps to SetsWellName index Tag-1.
                            If obj.Tag IsNot Nothing Then SetsWellName(CInt(obj.Tag) - 1) = obj.Text
                        Next
                        MRun(True)
                        tempPlate = strResultPlate.ToUpper

                        ' Batch reports start with the file-name line but, unlike the menu saves,
                        ' have no Summary block. Only sets with real wells are included.
                        Message = Get_File_Names()
                        For i As Integer = 0 To 95
                            If SetsWells(i).Length > 1 Then Message += Create_Set(i, True, g, btm) & ControlChars.NewLine & ControlChars.NewLine & ControlChars.NewLine
                        Next i
                        Try
                            ' The report sits beside the data file, named data path, dash, plate
                            ' file name and ".xls". For example, run1.unc with setup.pla gives
                            ' run1.unc-setup.pla.xls.
                            strFile = DataFileName & "-" & IO.Path.GetFileName(PlateFileName) & ".xls"
                            Dim writer As New StreamWriter(strFile, False)
                            writer.WriteLine(Message)
                            writer.Close()
                        Catch ex As Exception
                            MsgBox("Could not write to file: " & ControlChars.NewLine & ex.Message, MsgBoxStyle.Critical, "Error")
                        End Try
                    Catch ex As Exception
                        ' A failing pair is reported and the loop moves on to the next pair.
                        MsgBox("Could not analyse " & FFile & " with " & PFile & ": " & ControlChars.NewLine & ex.Message, MsgBoxStyle.Critical, "Error")
                    End Try
                Next
            Next
            For Each Dir As String In Directory.GetDirectories(strDir)
                BatchJobs(Dir)
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds the tab-separated report header naming the plate setup and data files, followed by a
    ''' blank line. "User settings" stands in when no setup file is loaded, and the whole header
    ''' becomes "Error" if a name cannot be read.
    ''' </summary>
    Private Function Get_File_Names() As String
        Dim strData, strPlate, strFile As String
        Try
            If PlateFileName = "" Then strPlate = "User settings" Else strPlate = IO.Path.GetFileName(PlateFileName)
            strFile = IO.Path.GetFileName(DataFileName)
            strData = "Plate setup file " & ControlChars.Tab & strPlate & ControlChars.Tab & "Data file" & ControlChars.Tab & strFile & ControlChars.NewLine & ControlChars.NewLine
        Catch ex As Exception
            strData = "Error"
        End Try
        Return strData
    End Function

    ''' <summary>
    ''' Same as the all-sets save, but only for the set GetSetIndex returns.
    ''' </summary>
    Private Sub SaveCurrentSet()
        Dim strFile As String
        Dim g As Graphics
        Dim Message As String = ""
        Dim btm As New Bitmap(1, 1, Drawing.Imaging.PixelFormat.Format32bppArgb)
        g = Graphics.FromImage(btm)

        tempPlate = strResultPlate.ToUpper
        Message += Create_Set(GetSetIndex, True, g, btm)
        Message = Get_File_Names() & "Summary" & ControlChars.NewLine & tempPlate.Replace(";", "") & ControlChars.NewLine & Message

        Try
            strFile = FileAccessClass.FileString(FileAccessClass.FileJob.SaveAs, "Save score to file", "Text excel file (*.xls)|*.xls")
            If strFile = "Cancel" Or strFile = "" Then
                Exit Sub
            End If
            Dim writer As New StreamWriter(strFile, False)
            writer.WriteLine(Message)
            writer.Close()
        Catch ex As Exception
            MsgBox("Could not write to file: " & ControlChars.NewLine & ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


    Private Sub OpenFile(ByVal Job As FileFunction)
        Dim strFile As String
        Try
            strFile = FileAccessClass.FileString(FileAccessClass.FileJob.Open, "open plate setup", "Plate setup (*.pla)|*.pla")
            If strFile = "Cancel" Or strFile = "" Then
                Exit Sub
            End If
            Dim reader As New StreamReader(strFile)
            Dim plateText As String = reader.ReadToEnd()
            reader.Close()
            ' The setup is parsed before PlateFileName is recorded, and the set dialog then shows
            ' the loaded sets.
            PlateSetUpOpen(plateText)
            Me.PlateFileName = strFile
            GET_SET_Sets(False)
        Catch ex As Exception
            MsgBox("Could not read from file: " & ControlChars.NewLine & ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Writes one line per set whose wells, blanks or controls hold more than the ":" placeholder.
    ''' Each line has 13 tab fields: index, name, wells, blank, controls, ARGB colour, two
    ''' deviations, two cutoffs, the 12 analyse flags joined by ":", and the two XYfactors.
    ''' PlateSetUpOpen reads fields by these same positions.
    ''' </summary>
    Private Function PlateSetUpSave() As String
        Dim Info As String = ""
        For iter As Integer = 0 To 95
            If SetsWells(iter).Length > 1 Or SetsBlank(iter).Length > 1 Or SetsControls(iter).Length > 1 Then
                Dim strAnalyse As String = CStr(SetsAnalyse(iter, 0)) & ":" & CStr(SetsAnalyse(iter, 1)) _
                & ":" & CStr(SetsAnalyse(iter, 2)) & ":" & CStr(SetsAnalyse(iter, 3)) _
                & ":" & CStr(SetsAnalyse(iter, 4)) & ":" & CStr(SetsAnalyse(iter, 5)) _
                & ":" & CStr(SetsAnalyse(iter, 6)) & ":" & CStr(SetsAnalyse(iter, 7)) _
                & ":" & CStr(SetsAnalyse(iter, 8)) _
                & ":" & CStr(SetsAnalyse(iter, 9)) & ":" & CStr(SetsAnalyse(iter, 10)) _
                & ":" & CStr(SetsAnalyse(iter, 11))

                Info = Info & iter.ToString & ControlChars.Tab & SetsName(iter) & ControlChars.Tab _
                & SetsWells(iter) & ControlChars.Tab & SetsBlank(iter) & ControlChars.Tab _
                & SetsControls(iter) & ControlChars.Tab & SetsColour(iter).ToArgb _
                & ControlChars.Tab & SetsDeviation(iter, 0).ToString _
                & ControlChars.Tab & SetsDeviation(iter, 1).ToString & ControlChars.Tab _
                & SetsCutoff(iter, 0).ToString & ControlChars.Tab _
                & SetsCutoff(iter, 1).ToString & ControlChars.Tab & strAnalyse _
                & ControlChars.Tab & XYfactor(iter, 0) & ControlChars.Tab _
                & XYfactor(iter, 1) & ControlChars.NewLine
            End If
        Next
        Return Info
    End Function
    Private Sub PlateSetUpOpen(ByVal info As String)
        Dim iter As Integer
        ' Line feeds are removed and the text is split on carriage returns, so CRLF lines become
        ' single entries. Entries without a tab, such as a trailing empty line, are skipped.
        Dim Lines() As String = info.Replace(ControlChars.Lf, "").Split(ControlChars.Cr)

        ' Sets missing from the file go back to defaults. SetsCutoff, SetsAnalyse and XYfactor are
        ' not touched by Clear_Plate.
        Clear_Plate()

        For Each strValue As String In Lines
            Dim strData As String() = strValue.Split(ControlChars.Tab)
            If strData.Length > 1 Then
                Try
                    ' The first field is the set index, so lines may come in any order and sets
                    ' can be sparse.
                    iter = CInt(strData(0))
                    SetsName(iter) = strData(1)
                    SetsWells(iter) = strData(2)
                    SetsBlank(iter) = strData(3)
                    SetsControls(iter) = strData(4)
                    SetsColour(iter) = GetThisColour(strData(5))
                    SetsDeviation(iter, 0) = CSng(strData(6))
                    SetsDeviation(iter, 1) = CSng(strData(7))
                    SetsCutoff(iter, 0) = CSng(strData(8))
                    SetsCutoff(iter, 1) = CSng(strData(9))
                    Dim i As Integer = 0
                    ' Flags beyond the array's second bound are ignored. Missing flags leave the
                    ' rest of that set's entries as they were.
                    Dim Flags() As String = strData(10).Split(":"c)
                    For Each Flag As String In Flags
                        If i <= SetsAnalyse.GetUpperBound(1) Then
                            SetsAnalyse(iter, i) = CBool(Flag)
                            i = i + 1
                        End If
                    Next
                    XYfactor(iter, 0) = CSng(strData(11))
                    XYfactor(iter, 1) = CSng(strData(12))
                Catch ex As Exception
                    Try
                        ' If any field fails to parse, the fields already read stay assigned and
                        ' both XYfactors are set to 4.
                        XYfactor(iter, 0) = 4
                        XYfactor(iter, 1) = 4
                    Catch ex0 As Exception

                    End Try
                End Try
            End If
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds a colour from the integer that ToArgb wrote in PlateSetUpSave.
    ''' </summary>
    Private Function GetThisColour(ByVal name As String) As Color
        Return Color.FromArgb(CInt(name))
    End Function

    ''' <summary>
    ''' Asks for a file name when no setup is loaded or Save As was chosen, and otherwise overwrites
    ''' the current file. PlateFileName takes the chosen name even when job is not PlateSetup.
    ''' </summary>
    Private Sub SaveFile(ByVal job As FileFunction, ByVal SaveAs As Boolean)
        Dim FileName As String
        If PlateFileName = "" Or SaveAs = True Then
            FileName = FileAccessClass.FileString(FileAccessClass.FileJob.SaveAs, "Save plate setup", "Plate setup (*.pla)|*.pla")
            If FileName = "Cancel" Or FileName = "" Then
                Exit Sub
            End If
        Else
            FileName = PlateFileName
        End If
        Try
            If job = FileFunction.PlateSetup Then
                Dim Message As String = PlateSetUpSave()
                Dim writer As New StreamWriter(FileName)
                writer.Write(Message)
                writer.Close()
            End If
            PlateFileName = FileName
            Exit Sub
        Catch ex As Exception
            MsgBox("Could not write to file: " & ControlChars.NewLine & ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
#End Region


End Class
