' Reads fluorescence readings for 96 wells and their temperatures, turns each well's curve into a
' scaled, smoothed negative-slope curve, finds its peaks and troughs, and draws the wells of the
' chosen set. Wells are grouped into up to 96 sets edited through the Plate_setup dialog and kept
' in the parallel Sets* arrays. MRun loads MeltData (rows are readings, columns are wells) and
' Temperature, transforms MeltData in place and hands over to Get_Points. Get_Points fills sTF
' (slot 0 to 6, 0 for temperature and 1 for height, well) and intCrudScore, then draws and calls
' Get_Crud_Score, which needs the intCrudScore values Get_Points has just written. Draw and
' Get_Points both read MeltData and Temperature, so these must be loaded before either runs.
Partial Public Class Melting_Curve
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the plate setup dialog, filled either from the current sets or with fresh defaults for
    ''' 96 empty sets. Only a Yes result copies the dialog's arrays back to the form, after which
    ''' the set list is rebuilt, a reanalysis is offered and the analysis controls are enabled or
    ''' disabled.
    ''' </summary>
    Private Sub GET_SET_Sets(ByVal NewPlate As Boolean)
        ' allows user to set up the plate
        Dim PS As New Melting_Point.Plate_setup
        Dim PlateChanged As Boolean
        PS.XY = XYfactor
        If NewPlate = False Then
            'sets current values from the current analysis
            PS.SetsName = SetsName.Clone
            PS.SetsBlank = SetsBlank.Clone
            PS.SetsColour = SetsColour.Clone
            PS.SetsWells = SetsWells.Clone
            PS.SetsControl = SetsControls.Clone
            PS.SetsWellName = SetsWellName.Clone
            PS.setsPlateName = PlateFileName
            PS.SetsDeviation = SetsDeviation.Clone
            PS.SetsCutOff = SetsCutoff.Clone
            PS.SetsAnalysis = SetsAnalyse.Clone
        Else
            'set to new parameters, (from scratch!!)
            Dim SN(95), SB(95), SW(95), SCT(95), SWN(95) As String
            Dim SC(95) As System.Drawing.Color
            Dim SCO(95, 1) As Single
            Dim SD(95, 1) As Single
            Dim SA(95, 11) As Boolean
            Dim jjj, kkk As Integer

            ' Index 0 of a cutoff pair is compared against temperatures and index 1 against curve
            ' heights in Get_Points. Analysis flags 0 to 5 start True and 6 to 11 stay False.
            For jjj = 0 To 95
                For kkk = 0 To 5
                    SA(jjj, kkk) = True
                Next
                SN(jjj) = "Set " & (jjj + 1).ToString
                SC(jjj) = Me.BackColor
                ' A lone ":" is an empty well list; wells are stored between colons, such as
                ' ":3:7:".
                SW(jjj) = ":"
                SB(jjj) = ":"
                SCT(jjj) = ":"
                SD(jjj, 0) = 0.07
                SD(jjj, 1) = 10
                SCO(jjj, 0) = 0
                SCO(jjj, 1) = 5.7
            Next
            PS.SetsName = SN
            PS.SetsBlank = SB
            PS.SetsColour = SC
            PS.SetsWells = SW
            PS.SetsControl = SCT
            PS.SetsWellName = SWN
            PS.setsPlateName = PlateFileName
            PS.SetsDeviation = SD
            PS.SetsCutOff = SCO
            PS.SetsAnalysis = SA
        End If
        ' The well buttons are built from the arrays set above, so this must follow them and come
        ' before ShowDialog.
        PS.DrawButtons()
        If PS.ShowDialog() = Windows.Forms.DialogResult.Yes Then
            SetsName = PS.SetsName
            SetsBlank = PS.SetsBlank
            SetsColour = PS.SetsColour
            SetsWells = PS.SetsWells
            SetsControls = PS.SetsControl
            SetsWellName = PS.SetsWellName
            SetsCutoff = PS.SetsCutOff
            SetsDeviation = PS.SetsDeviation
            SetsAnalyse = PS.SetsAnalysis
            PlateFileName = PS.setsPlateName
            Dim kkk As Integer
            ' get combo of sets
            cboSets.Items.Clear()
            For kkk = 0 To 95
                ' A length above 1 means the list holds at least one well beyond the bare ":", so
                ' only sets that have wells are listed.
                If SetsWells(kkk).Length > 1 Then
                    cboSets.Items.Add(SetsName(kkk))
                    PlateChanged = True
                End If
            Next
            ' The list is sorted by name, so index 0 is the alphabetically first set, not set 0;
            ' "Set 10" sorts before "Set 2".
            cboSets.Sorted = True
            ' do reanalysis? 
            If Temperature.Length > 20 Then
                If MsgBox("Do you want to reanalyse the data?", vbYesNo, "Reset plate setup") = vbYes Then
                    ' Not silent, so the curve is redrawn; Reset False keeps the current set
                    ' selection unless none is selected.
                    Get_Points(False, False)
                End If
            End If
            ' Not loaded enable/disable buttons
            If cboSets.Items.Count = 0 Or DataFileName = "" Then
                cboSets.Enabled = False
                btnAdjust.Enabled = False
                btnDraw.Enabled = False
                btnStats.Enabled = False
                mmExport.Enabled = False
                miCycleView.Enabled = False
                miAutoCycle.Checked = False
                tCycle.Enabled = False
                btnNext.Enabled = False
                BtnPrevious.Enabled = False
            Else
                cboSets.Enabled = True
                btnAdjust.Enabled = True
                btnDraw.Enabled = True
                btnStats.Enabled = True
                cboSets.SelectedIndex = 0
                mmExport.Enabled = True
                miCycleView.Enabled = True
                btnNext.Enabled = True
                BtnPrevious.Enabled = True
            End If
        End If
        
        ' The dialog is hidden, closed and disposed whatever result it returned.
        PS.Visible = False
        PS.Close()
        PS.Dispose()
        ' PlateChanged is True only if at least one set with wells was listed, so the list is not
        ' empty here.
        If PlateChanged Then cboSets.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Passes the form's own arrays to a dialog that is never shown and asks it to write the plate
    ''' picture to a bitmap file.
    ''' </summary>
    Private Sub miSavePlateImage_Click(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) Handles miSavePlateImage.Click
        'makes sure plate properly set up
        Dim PS As New Plate_setup
        PS.XY = XYfactor
        PS.SetsName = SetsName
        PS.SetsBlank = SetsBlank
        PS.SetsColour = SetsColour
        PS.SetsWells = SetsWells
        PS.SetsControl = SetsControls
        PS.SetsWellName = SetsWellName
        PS.setsPlateName = PlateFileName
        PS.SetsDeviation = SetsDeviation
        PS.SetsCutOff = SetsCutoff
        PS.SetsAnalysis = SetsAnalyse
        Dim sFile As String = FileAccessClass.FileString(FileAccessClass.FileJob.SaveAs, "Save plate image", "bitmap (*.bmp)|*.bmp")
        ' An empty result or "Cancel" is treated as the user aborting.
        If sFile = "" Or sFile = "Cancel" Then
            Exit Sub
        End If
        PS.Draw_Wells(sFile)
    End Sub
    ''' <summary>
    ''' Loads one run. When bSilent is True it reuses DataFileName and the .tem file beside it
    ''' without prompting; otherwise the user picks the files. The readings are then normalised,
    ''' smoothed, differentiated and scaled per well before Get_Points finds the peaks.
    ''' </summary>
    Private Sub MRun(ByVal bSilent As Boolean)
        Dim NoTemFile As Boolean = False
        Dim i, j As Integer
        Dim TemFile, UncFile As String
        Dim Lines(), Fields() As String

        Try
            If bSilent Then
                UncFile = DataFileName
                ' Removes a four-character extension, so "run1.unc" becomes "run1.tem".
                TemFile = UncFile.Substring(0, UncFile.Length - 4) & ".tem"
                If System.IO.File.Exists(TemFile) = False Then
                    NoTemFile = True
                End If
            Else
                UncFile = FileAccessClass.FileString(FileAccessClass.FileJob.Open, "Select Light scanner UNC file.", "Light scanner files (*.unc)|*.unc|Light scanner files (*.mlt)|*.mlt")
                If UncFile = "Cancel" Or UncFile = "" Then
                    Exit Sub
                End If

                mmNone.Text = IO.Path.GetFileName(UncFile)
                mmNone.Visible = True
                ' get TEMfile 
                TemFile = UncFile.Substring(0, UncFile.Length - 4) & ".tem"
                If System.IO.File.Exists(TemFile) Then
                    ' If the user declines the matching .tem file, another can be picked;
                    ' cancelling that falls back to a generated temperature ramp.
                    If MsgBox("Do you want to use this file for your temperature data?" & vbCrLf & TemFile, vbYesNo, "temeperature file") = vbNo Then
                        TemFile = FileAccessClass.FileString(FileAccessClass.FileJob.Open, "Select Light scanner UNC file.", "Light scanner files (*.tem)|*.tem")
                        If TemFile = "Cancel" Or TemFile = "" Then
                            NoTemFile = True
                        End If
                    End If
                Else
                    TemFile = FileAccessClass.FileString(FileAccessClass.FileJob.Open, "Select Light scanner TEM file.", "Light scanner files (*.tem)|*.tem")
                    If TemFile = "Cancel" Or TemFile = "" Then
                        NoTemFile = True
                    End If
                End If
                ' have file names read in data
                DataFileName = UncFile
            End If
            ReDim Fields(95)
            'get UNC file
            Dim FileText As String
            Try
                Dim objReader As New System.IO.StreamReader(UncFile)
                FileText = objReader.ReadToEnd()
                objReader.Close()
            Catch EX As Exception
                MsgBox("Error reading '.UNC/.MLT' file!", MsgBoxStyle.Information, "File access error")
                Exit Sub
            End Try
            ' Removing CR and splitting on LF gives one entry per line for both CRLF and LF files;
            ' a final newline adds an empty last entry.
            Lines = FileText.Replace(vbCr, "").Split(vbLf)
            'map stream into a 2d array
            ReDim MeltData(Lines.GetUpperBound(0) - 1, 95)
            For i = 0 To MeltData.GetUpperBound(0)
                Fields = Lines(i).Split(vbTab)
                ' The last field of each line is not read; it is empty when every value is
                ' followed by a tab.
                For j = 0 To Fields.GetUpperBound(0) - 1
                    MeltData(i, j) = CSng(Fields(j))
                Next
            Next
            ' load Tem file if available
            If NoTemFile = False Then
                Try
                    Dim objReader As New System.IO.StreamReader(TemFile)
                    FileText = objReader.ReadToEnd()
                    objReader.Close()
                Catch EX As Exception
                    MsgBox("Error reading '.TEM' file!", MsgBoxStyle.Information, "File access error")
                    Exit Sub
                End Try
                Lines = FileText.Replace(vbCr, "").Split(vbLf)
                ' Same last-entry rule as the melt data, so equal line counts give equal upper
                ' bounds for the check below.
                ReDim Temperature(Lines.GetUpperBound(0) - 1)
                Array.Clear(Temperature, 0, Temperature.Length)
                Array.Clear(ssX, 0, 95)
                Array.Clear(ssY, 0, 95)
                'map stream into a 2d array
                For i = 0 To Temperature.GetUpperBound(0)
                    Temperature(i) = CSng(Lines(i))
                Next
                ' check length of temperature array and melt array!!
                If Temperature.GetUpperBound(0) <> MeltData.GetUpperBound(0) Then
                    MsgBox("The '.tem' file and '.unc/.mlt' file do not contain the same number of data points!" & vbCrLf & "A temperature array will be generated", MsgBoxStyle.Information, "Array error")
                    MakeTempArray()
                End If
            Else
                MakeTempArray()
            End If
            ' initialise points arrays
            sX = 0
            sY = 0
            sXm = 0
            sXp = 0
            sYm = 0
            sYp = 0
            sngAveX = 0
            sngAveY = 0
            Array.Clear(iM, 0, 96)
            Array.Clear(ssY, 0, ssY.Length)
            Array.Clear(ssX, 0, ssY.Length)
            Array.Clear(SetBrightness, 0, SetBrightness.Length)
            ' Starts high so the first well's starting reading replaces it.
            FaintestBrightness = 100000
            What_to_draw = Function_To_Do.Draw
            btnDraw.Focus()
            ' Each well is divided by its first reading so it starts at 100, then the straight
            ' line joining its first and last points is subtracted, so both ends become 0. With Hi
            ' 100, first reading 2000 and last 500, Td is 25; a reading of 1000 at row 50 becomes
            ' 50 - 12.5 - 50 = -12.5.
            Dim Hi As Integer, Td, Brightness As Single
            Hi = MeltData.GetUpperBound(0)
            For i = 0 To 95
                Brightness = MeltData(0, i)
                SetBrightness(i) = Brightness
                If Brightness < FaintestBrightness Then
                    FaintestBrightness = Brightness
                End If
                Td = MeltData(Hi, i) / Brightness * 100.0! ' make sure starting plate is at 100 Intensity 
                'straighten the curve and correct data so that all begin at 100
                For j = 0 To Hi
                    MeltData(j, i) = MeltData(j, i) / Brightness * 100.0!
                    MeltData(j, i) -= (Td * j / Hi)
                    MeltData(j, i) -= (100 * (Hi - j) / Hi)
                Next
            Next
            'smooth curve!
            For i = 0 To 95
                ' Each point becomes the mean of the next four points. Working forward in place is
                ' sound because row j reads only rows j+1 to j+4, which are not yet overwritten;
                ' the last four rows keep their old values.
                For j = 0 To Hi - 4
                    MeltData(j, i) = (MeltData(j + 1, i) + MeltData(j + 2, i) + MeltData(j + 3, i) + MeltData(j + 4, i)) / 4
                Next
            Next
            ' get max descent
            ' do a six fold watch deviation window (faster!!)
            Dim iCutOff As Integer
            ' 570 is also the TargetHeight that Get_Points scales peak heights to.
            iCutOff = 570
            For i = 0 To 95
                iM(i) = Int32.MinValue
                ' Each value becomes the fall over seven readings divided by the temperature rise,
                ' so a falling curve gives positive values. Rows j+7 are still unchanged when row
                ' j is written; the last seven rows are not turned into slopes.
                For j = 0 To Hi - 7
                    MeltData(j, i) = (MeltData(j, i) - MeltData(j + 7, i)) / (Temperature(j + 7) - Temperature(j))
                    If iM(i) < MeltData(j, i) Then
                        iM(i) = MeltData(j, i)
                    End If
                Next
                ' The factor brings each well's largest slope to 570; a maximum of 19 gives 570 /
                ' 19 = 30.
                iM(i) = iCutOff / iM(i)
                ' A factor above 600 (a maximum below 0.95) is set to 0, which flattens that well
                ' to zero.
                If iM(i) > 600 Then iM(i) = 0
            Next
            For i = 0 To 95
                For j = 0 To Hi - 7
                    MeltData(j, i) *= iM(i)
                Next
            Next
            ' Reset True makes Get_Points select the first set again after the new data is loaded.
            Get_Points(bSilent, True)
        Catch Ex2 As Exception
            ' A silent run (batch, change of reference peak) leaves the message to its caller.
            If bSilent Then Throw
            MsgBox("Could not read the data: " & ControlChars.NewLine & Ex2.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Builds an even ramp from 50 to 100 across the rows of MeltData. With an upper bound of 500,
    ''' f is 0.1 and row 250 gets 75.
    ''' </summary>
    Private Sub MakeTempArray()
        ReDim Temperature(MeltData.GetUpperBound(0))
        Dim i As Integer
        Dim f As Single = 50 / MeltData.GetUpperBound(0)
        Array.Clear(Temperature, 0, Temperature.Length)
        For i = 0 To Temperature.GetUpperBound(0)
            Temperature(i) = i * f + 50
        Next

    End Sub
    ''' <summary>
    ''' For each well it walks the curve, alternately seeking a maximum and a minimum, and records
    ''' up to six points in sTF slots 1 to 6. It then adds a closing zero crossing, shifts the
    ''' entries up a slot when only one was found, and fills slot 0 with the rising crossing of the
    ''' height cutoff before the earliest peak. Afterwards every curve is scaled so its chosen peak
    ''' is 570 high, and the controls are updated.
    ''' </summary>
    Private Sub Get_Points(ByVal bSilent As Boolean, ByVal Reset As Boolean)
        Dim deltaY, deltaX, dM, yN(), Slope As Single
        Dim Peak1, Peak2, LastPeak, Hi, h, i, j, m, n As Integer
        Dim Sf, TargetHeight As Single
        Dim Sm As Integer
        Dim HeightFactor() As Single
        Dim TS As Single = Temperature(1)
        Dim TD As Single = Temperature(Temperature.GetUpperBound(0) - 1)
        TD -= TS
        Hi = MeltData.GetUpperBound(0)
        ' clear data
        ReDim yN(1)
        ReDim HeightFactor(95)
        Array.Clear(sTF, 0, sTF.Length)

        Dim PeakFlag As Boolean
        Try
            Try
                ' This loop sweeps through all the wells and records the positive and negative
                ' peaks of differentials of the melt/renaturation curves

                Dim incs As Integer
                For h = 0 To 95
                    'get cut offs!
                    yN = Get_Cutoff_Individual(h)
                    dM = Single.MaxValue
                    Sf = 0
                    PeakFlag = True
                    m = 1
                    Sm = 10000
                    Try
                        ' Stops ten rows before the end, the same range Draw plots; only positive
                        ' points above the temperature cutoff take part.
                        For i = 1 To Hi - 10
                            If MeltData(i, h) > 0 And Temperature(i) > yN(0) Then
                                If PeakFlag Then
                                    'Hey, we are looking for a melt peak!!
                                    If Sf < MeltData(i, h) Then
                                        Sf = MeltData(i, h)
                                        Peak1 = i
                                    Else
                                        'if 5 small decrements then consider it the top of peak
                                        If incs = 4 Then
                                            incs = 0
                                            PeakFlag = True
                                            ' A peak at or below the height cutoff is not
                                            ' recorded, and the search stays on maxima.
                                            If MeltData(Peak1, h) > yN(1) Then
                                                If m < 7 Then
                                                    ' Slot m gets the interpolated peak temperature and
                                                    ' its height; m runs from 1 and stops filling after
                                                    ' slot 6.
                                                    sTF(m, 0, h) = Get_Temp(MeltData(Peak1 - 1, h), MeltData(Peak1, h), MeltData(Peak1 + 1, h), Temperature(Peak1 - 1), Temperature(Peak1), Temperature(Peak1 + 1), True)
                                                    sTF(m, 1, h) = MeltData(Peak1, h)
                                                    m = m + 1
                                                End If
                                                PeakFlag = False
                                                LastPeak = Peak1
                                                If Peak1 < Sm Then
                                                    Sm = Peak1
                                                End If
                                                ' Scanning resumes just after the peak, now looking
                                                ' for a minimum.
                                                i = Peak1
                                            End If
                                            Sf = 0
                                        Else
                                            incs = incs + 1
                                        End If
                                    End If
                                Else
                                    If dM > MeltData(i, h) Then
                                        dM = MeltData(i, h)
                                        Peak2 = i
                                    Else
                                        If incs = 4 Then
                                            incs = 1
                                            PeakFlag = True
                                            If m < 7 Then
                                                If MeltData(Peak2, h) > yN(1) Then
                                                    ' Steps back up to five points from the minimum to
                                                    ' where the curve is higher; if none is higher, n
                                                    ' ends at Peak2 - 6.
                                                    For n = Peak2 To Peak2 - 5 Step -1
                                                        If MeltData(n, h) > MeltData(Peak2, h) Then
                                                            Exit For
                                                        End If
                                                    Next
                                                    n -= 1
                                                    sTF(m, 0, h) = Get_Temp(MeltData(n - 1, h), MeltData(n, h), MeltData(n + 1, h), Temperature(n - 1), Temperature(n), Temperature(n + 1), False)
                                                    sTF(m, 1, h) = MeltData(Peak2, h)
                                                    i = n
                                                Else
                                                    ' When the minimum is at or below the cutoff, the
                                                    ' temperature where the curve rises back above it is
                                                    ' recorded, with the cutoff as the height.
                                                    For n = Peak2 To Hi
                                                        If MeltData(n, h) > yN(1) Then
                                                            deltaY = MeltData(n, h) - MeltData(n - 1, h)
                                                            Slope = MeltData(n, h) / deltaY
                                                            deltaX = Temperature(n) - Temperature(n - 1)
                                                            dM = deltaX / Slope + Temperature(n - 1)
                                                            sTF(m, 0, h) = (dM)
                                                            Exit For
                                                        End If
                                                    Next
                                                    sTF(m, 1, h) = yN(1)
                                                End If
                                                m = m + 1
                                            End If
                                            dM = Single.MaxValue
                                        Else
                                            incs = incs + 1
                                        End If
                                    End If
                                End If
                            End If
                        Next
                        ' Ending while still seeking a maximum means the last recorded entry was a
                        ' minimum, so that slot is cleared and m drops back to it.
                        If PeakFlag Then
                            Try
                                If m < 7 And m > 0 Then
                                    sTF(m - 1, 0, h) = 0
                                    sTF(m - 1, 1, h) = 0
                                    m = m - 1
                                End If
                            Catch EX As Exception

                            End Try
                        End If
                        ' From the last peak, the first point below zero marks where the curve
                        ' ends, and its temperature is stored with height 0.
                        If m < 7 And m > 0 Then
                            For i = LastPeak To Hi
                                If MeltData(i, h) < 0 Then
                                    deltaY = MeltData(i - 1, h) - MeltData(i, h)
                                    Slope = MeltData(i - 1, h) / deltaY
                                    deltaX = Temperature(i) - Temperature(i - 1)
                                    dM = (deltaX * Slope) + Temperature(i - 1)
                                    sTF(m, 0, h) = (dM)
                                    sTF(m, 1, h) = 0
                                    Exit For
                                End If
                            Next
                        End If
                        ' if there is only one peak, promote one peak to be other
                        If m = 1 Then
                            ' make sure that first peak identified
                            m = m + 1
                            'first peak is actually second peak
                            sTF(6, 0, h) = sTF(4, 0, h)
                            sTF(6, 1, h) = sTF(4, 1, h)
                            'move contents back one
                            sTF(4, 0, h) = sTF(3, 0, h)
                            sTF(4, 1, h) = sTF(3, 1, h)
                            sTF(3, 0, h) = sTF(2, 0, h)
                            sTF(3, 1, h) = sTF(2, 1, h)
                            sTF(2, 0, h) = sTF(1, 0, h)
                            sTF(2, 1, h) = sTF(1, 1, h)
                            sTF(1, 0, h) = sTF(0, 0, h)
                            sTF(1, 1, h) = sTF(0, 1, h)
                            'leave peak 1 to be calculated
                            sTF(0, 0, h) = 0
                            sTF(0, 1, h) = 0
                        End If
                        'end see if just one peak earliest start calculation This gives us the true cut off!!
                        For i = Sm To 0 Step -1
                            If Sm <= MeltData.GetUpperBound(0) Then
                                If (MeltData(i, h) < yN(1)) Then
                                    deltaY = MeltData(i + 1, h) - MeltData(i, h)
                                    Slope = (MeltData(i + 1, h) - yN(1)) / deltaY
                                    deltaX = Temperature(i) - Temperature(i + 1)
                                    dM = (deltaX * Slope) + Temperature(i + 1)
                                    sTF(0, 0, h) = (dM)
                                    sTF(0, 1, h) = yN(1)
                                    Exit For
                                End If
                            End If
                        Next
                        ' The crossing row, or -1, is left here for Get_Crud_Score to read.
                        intCrudScore(h) = i

                    Catch ex As Exception
                        ' Any error for one well clears all seven of its slots so its partial
                        ' results are not used.
                        dM = 1000
                        Sf = 0
                        PeakFlag = True
                        m = 0
                        For i = 0 To 6
                            sTF(i, 0, h) = 0
                            sTF(i, 1, h) = 0
                        Next
                    End Try
                Next
                ' Runs only after all 96 wells have their sTF entries and before the height
                ' scaling.
                Standardise_Array()
                'standardise all the melt curves to the same intensity
                TargetHeight = 570
                For i = 0 To 95  ' each set
                    If sTF(iPeak, 1, i) <> 0 Then
                        HeightFactor(i) = TargetHeight / sTF(iPeak, 1, i)
                        If HeightFactor(i) <> 1 Then
                            For j = 0 To Hi
                                MeltData(j, i) = MeltData(j, i) * HeightFactor(i)
                            Next
                        End If
                        sTF(0, 1, i) = sTF(0, 1, i) * HeightFactor(i)
                        sTF(1, 1, i) = sTF(1, 1, i) * HeightFactor(i)
                        sTF(2, 1, i) = sTF(2, 1, i) * HeightFactor(i)
                        sTF(3, 1, i) = sTF(3, 1, i) * HeightFactor(i)
                        sTF(4, 1, i) = sTF(4, 1, i) * HeightFactor(i)
                        sTF(5, 1, i) = sTF(5, 1, i) * HeightFactor(i)
                        sTF(6, 1, i) = sTF(6, 1, i) * HeightFactor(i)

                    ElseIf sTF(5, 1, i) <> 0 And iPeak = 3 Then
                        HeightFactor(i) = TargetHeight / sTF(5, 1, i)
                        If HeightFactor(i) <> 1 Then
                            For j = 0 To Hi
                                MeltData(j, i) = MeltData(j, i) * HeightFactor(i)
                            Next
                        End If
                        sTF(0, 1, i) = sTF(0, 1, i) * HeightFactor(i)
                        sTF(1, 1, i) = sTF(1, 1, i) * HeightFactor(i)
                        sTF(2, 1, i) = sTF(2, 1, i) * HeightFactor(i)
                        sTF(3, 1, i) = sTF(3, 1, i) * HeightFactor(i)
                        sTF(4, 1, i) = sTF(4, 1, i) * HeightFactor(i)
                        sTF(5, 1, i) = sTF(5, 1, i) * HeightFactor(i)
                        sTF(6, 1, i) = sTF(6, 1, i) * HeightFactor(i)
                    End If
                Next
            Catch EX As Exception
            End Try
            ' Silent runs skip drawing; the control states below are still updated.
            If bSilent = False Then Draw()

            If cboSets.Items.Count = 0 Or DataFileName = "" Then
                cboSets.Enabled = False
                btnAdjust.Enabled = False
                btnDraw.Enabled = False
                btnStats.Enabled = False
                mmExport.Enabled = False
                If cboSets.Items.Count > 0 Then cboSets.SelectedIndex = 0
            Else
                cboSets.Enabled = True
                btnAdjust.Enabled = True
                btnDraw.Enabled = True
                btnStats.Enabled = True
                ' The current set stays selected unless this is a reset or nothing is selected.
                If Reset = True Or cboSets.SelectedIndex = -1 Then cboSets.SelectedIndex = 0
                mmExport.Enabled = True
            End If
            Get_Crud_Score()
        Catch EX As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Replaces each well's crossing row with a score: the sum of its positive values, each rounded
    ''' by CInt, from row 0 up to two thirds of that row. A crossing at row 90 sums rows 0 to 60; a
    ''' row of -1 gives a limit of -1, so the score is 0.
    ''' </summary>
    Private Sub Get_Crud_Score()
        Dim limit As Integer
        Dim MP As Integer
        Dim D As Integer
        Try

            For MP = 0 To 95
                limit = intCrudScore(MP) * 2 / 3
                intCrudScore(MP) = 0
                For D = 0 To limit
                    If MeltData(D, MP) > 0 Then intCrudScore(MP) += CInt(MeltData(D, MP))
                Next
            Next
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Places the turning point between T1 and T3 by weighting with the absolute slopes on each
    ''' side: T1 + (T3 - T1) * Ps / (Ps + Ns). For F 10, 20, 15 at T 60, 61, 62, Ps is 10 and Ns is
    ''' 5, giving 61.33. Both branches use the same formula, so Peak does not change the result.
    ''' </summary>
    Private Function Get_Temp(ByVal F1 As Single, ByVal F2 As Single, ByVal F3 As Single, ByVal T1 As Single, ByVal T2 As Single, ByVal T3 As Single, ByVal Peak As Boolean) As Single
        Dim dPrev, dNext, tPrev, tNext, Ps, Ns, TtP As Single

        If Peak Then
            dPrev = Math.Abs(F2 - F1)
            dNext = Math.Abs(F2 - F3)
            tPrev = T2 - T1
            tNext = T3 - T2
            Ps = dPrev / tPrev
            Ns = dNext / tNext
            TtP = Ps + Ns
            Get_Temp = ((T3 - T1) * Ps) / TtP + T1
        Else
            dPrev = Math.Abs(F2 - F1)
            dNext = Math.Abs(F2 - F3)
            tPrev = T2 - T1
            tNext = T3 - T2
            Ps = dPrev / tPrev
            Ns = dNext / tNext
            TtP = Ps + Ns
            Get_Temp = ((T3 - T1) * Ps) / TtP + T1
        End If
    End Function
    ''' <summary>
    ''' Turns a 0-based well index into a 1-based well number and returns the cutoffs of the first
    ''' set whose list contains it, or 0 and 1 when no set does.
    ''' </summary>
    Private Function Get_Cutoff_Individual(ByVal i As Integer) As Single()
        Dim yN(1) As Single
        Dim mi As Integer
        i += 1
        yN(0) = 0 : yN(1) = 1
        Try
            For mi = 0 To 95
                ' Matching with colons on both sides keeps well 5 from matching ":15:".
                If SetsWells(mi).IndexOf(":" & i.ToString & ":") > -1 Then
                    yN(0) = SetsCutoff(mi, 0)
                    yN(1) = SetsCutoff(mi, 1)
                    Exit For
                End If
            Next
        Catch ex As Exception
            Return yN
        End Try
        Return yN
    End Function
    ''' <summary>
    ''' Returns the cutoff pair of set i, read by index rather than by well.
    ''' </summary>
    Private Function Get_Cutoff_Set(ByVal i As Integer) As Single()
        Dim yN(1) As Single
        ' These defaults are returned only if reading SetsCutoff throws.
        yN(0) = 50 : yN(1) = 57
        Try
            yN(0) = SetsCutoff(i, 0)
            yN(1) = SetsCutoff(i, 1)
        Catch ex As Exception
            Return yN
        End Try
        Return yN
    End Function
    ''' <summary>
    ''' Draws every well of the selected set onto a new 994 by 633 bitmap, plotting readings 0 to Hi
    ''' - 10 against temperature. Red lines mark the set's height and temperature cutoffs.
    ''' </summary>
    Private Sub Draw()
        ' draw up standard melt curve grpah to first peak Tm
        Dim gx As Graphics
        Dim pl, Hi, Wd, Ht, i As Integer
        Dim p As Pen
        Dim RedPen As Pen
        Dim sWells() As String
        Dim sWell As String
        Dim sSet As Integer
        Dim TFirst, TSpan As Single
        Dim yN() As Single
        Try
            Hi = MeltData.GetUpperBound(0)
            Wd = 994 ' btm.Width
            Ht = 633 ' btm.Height

            sSet = GetSetIndex()
            TFirst = Temperature(1)
            ' The x range runs from the second reading to ten rows before the end, matching the
            ' rows plotted below.
            TSpan = Temperature(Temperature.GetUpperBound(0) - 10)
            TSpan -= TFirst
            ' Temperature is read above, so it must be loaded even when no set is selected.
            If sSet = -1 Then Exit Sub
            yN = Get_Cutoff_Set(sSet)
            btm = New Bitmap(Wd, Ht, Imaging.PixelFormat.Format32bppArgb)
            gx = Graphics.FromImage(btm)
            p = New Pen(SetsColour(sSet), 1.0)
            ' ":3:7:" loses its outer colons to give "3:7", which splits into "3" and "7".
            sWell = SetsWells(sSet).Substring(1, SetsWells(sSet).Length - 2)
            sWells = sWell.Split(":")
            X_Y_Scale(gx, TSpan, TFirst)
            RedPen = New Pen(Color.Red, 1.0!)
            gx.DrawLine(RedPen, 0, Ht - yN(1) * sngScale, Wd, Ht - yN(1) * sngScale)
            ' x = Wd / TSpan * (T - TFirst); with TFirst 50 and TSpan 40, a temperature of 70
            ' lands at x 497.
            gx.DrawLine(RedPen, Wd / TSpan * (yN(0) - TFirst), Ht, Wd / TSpan * (yN(0) - TFirst), 0)

            For Each sWell In sWells
                ' Well numbers in the list start at 1, while MeltData columns start at 0.
                pl = CInt(sWell) - 1
                For i = 0 To Hi - 10
                    ' y is Ht minus the scaled value, so larger values are drawn higher up the
                    ' image.
                    gx.DrawLine(p, Wd / TSpan * (Temperature(i) - TFirst), Ht - (MeltData(i, pl) * sngScale), Wd / TSpan * (Temperature(i + 1) - TFirst), Ht - (MeltData(i + 1, pl) * sngScale))
                Next
            Next

            ' The image shown before is disposed once it is replaced.
            Dim shown As Image = pbMeltCurve.Image
            pbMeltCurve.Image = btm
            If shown IsNot Nothing AndAlso shown IsNot btm Then shown.Dispose()
            gx.Dispose() : p.Dispose() : RedPen.Dispose()
        Catch ex As Exception

        End Try
    End Sub

End Class
