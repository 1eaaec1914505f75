' Draws the melt-curve picture at a chosen vertical scale, steps or auto-cycles through the wells
' of the selected set, and finds shoulder points on each well's curve. Every redraw builds a fresh
' 994x633 bitmap, renders it according to What_to_draw, overlays the current well with Highlite
' when cycling, and assigns the bitmap to pbMeltCurve. Shared state ties the handlers together:
' sngScale multiplies every vertical pixel position, iTick is the position of the highlighted well
' within the set's well list (-1 means none), and Shoulders_Sets fills ssX, ssY and ssSXmpYmp.
' Highlite advances iTick itself, so BtnPrevious first steps it back by two.
Imports System.Math

Partial Public Class Melting_Curve
    Inherits System.Windows.Forms.Form

#Region "Standard deviation and average of a single but so SetX and SetY (they should be vertical)"
    ''' <summary>
    ''' Computes mean and sample standard deviation of X and Y into avX, avY, sdX, sdY, counting
    ''' only strictly positive entries; zeros and negatives are skipped. Example: X = {2, 0, 4}
    ''' gives avX = 3 and sdX = Sqrt(((2-3)^2 + (4-3)^2) / (2-1)) ≈ 1.414.
    ''' </summary>
    Private Sub SDandAve(ByVal X() As Single, ByVal Y() As Single)

        Dim i As Integer
        Dim AddUp As Integer

        avX = 0
        avY = 0
        sdX = 0
        sdY = 0

        For i = 0 To X.GetUpperBound(0)
            If X(i) > 0 Then
                avX = avX + X(i)
                AddUp = AddUp + 1
            End If

        Next i

        ' The mean divides by the count of positive entries, not the array length; with no
        ' positive entry avX stays 0 and the deviation pass below is skipped.
        If avX > 0 Then avX = avX / AddUp
        AddUp = 0

        For i = 0 To Y.GetUpperBound(0)
            If Y(i) > 0 Then
                avY = avY + Y(i)
                AddUp = AddUp + 1
            End If

        Next i

        If avY > 0 Then avY = avY / AddUp
        AddUp = 0

        If avX > 0 Then
            For i = 0 To X.GetUpperBound(0)
                If X(i) > 0 Then
                    sdX = sdX + ((X(i) - avX) ^ 2)
                    AddUp = AddUp + 1
                End If

            Next i
            ' Sample deviation: the sum of squares is divided by the count minus one.
            sdX = Sqrt(sdX / (AddUp - 1))
        End If

        AddUp = 0

        If avY > 0 Then
            For i = 0 To Y.GetUpperBound(0)
                If Y(i) > 0 Then
                    sdY = sdY + ((Y(i) - avY) ^ 2)
                    AddUp = AddUp + 1
                End If

            Next i
            sdY = Sqrt(sdY / (AddUp - 1))
            AddUp = 0
        End If


    End Sub

#End Region

#Region "Set the scale or picture wihtout changing the Melt Curve"
    ''' <summary>
    ''' Each scale item unchecks every sibling in its menu, stores the factor in sngScale and
    ''' redraws; a point of value v is later drawn at y = 633 - v * sngScale, so smaller factors
    ''' compress the curve toward the bottom.
    ''' </summary>
    Private Sub miOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miOne.Click
        Dim item As MenuItem

        For Each item In CType(sender, MenuItem).Parent.MenuItems
            item.Checked = False
        Next item

        sngScale = 1
        miOne.Checked = True
        Redraw()

    End Sub

    Private Sub miPointNine_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miPointNine.Click
        Dim item As MenuItem

        For Each item In CType(sender, MenuItem).Parent.MenuItems
            item.Checked = False
        Next item

        sngScale = 0.9
        miPointNine.Checked = True
        Redraw()

    End Sub

    Private Sub miPointEight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miPointEight.Click
        Dim item As MenuItem

        For Each item In CType(sender, MenuItem).Parent.MenuItems
            item.Checked = False
        Next item

        sngScale = 0.8
        miPointEight.Checked = True
        Redraw()

    End Sub

    Private Sub miPointSeven_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miPointSeven.Click
        Dim item As MenuItem

        For Each item In CType(sender, MenuItem).Parent.MenuItems
            item.Checked = False
        Next item

        sngScale = 0.7
        miPointSeven.Checked = True
        Redraw()

    End Sub

    Private Sub miPointSix_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miPointSix.Click
        Dim item As MenuItem

        For Each item In CType(sender, MenuItem).Parent.MenuItems
            item.Checked = False
        Next item

        sngScale = 0.6
        miPointSix.Checked = True
        Redraw()

    End Sub

    ''' <summary>
    ''' Re-renders the current view after a scale change, choosing the routine by What_to_draw.
    ''' </summary>
    Private Sub Redraw()
        Dim gObject As Graphics

        btm = New Bitmap(994, 633, Imaging.PixelFormat.Format32bppArgb)
        gObject = Graphics.FromImage(btm)

        ' In Draw mode the parameterless Draw overload is called, and the bitmap made above is not
        ' assigned to the picture box in that branch.
        Select Case What_to_draw
            Case Function_To_Do.Draw
                Draw()
            Case Function_To_Do.Stats
                Create_Set(GetSetIndex, False, gObject, btm)
                pbMeltCurve.Image = btm
            Case Function_To_Do.Analysis
                Draw(gObject, btm)
                pbMeltCurve.Image = btm
        End Select
        gObject.Dispose()
    End Sub

#End Region

#Region "Draw the drawing scale"
    Private Sub X_Y_Scale(ByVal g As Graphics, ByVal TSpan As Single, ByVal TFirst As Single)
        Dim pWT As New Pen(Color.Black, 1)
        Dim ft As New Font("Arial", 10, GraphicsUnit.Point)
        Dim sb As Brush = Brushes.Black
        Dim i As Single
        Dim l As Single

        ' Ticks run from the first whole degree above TFirst up to 100, at x = 994 / TSpan * (i
        ' - TFirst). With TSpan = 40 and TFirst = 55, the 60 degree tick sits at 124.25 pixels.
        For i = CInt(TFirst + 1) To 100
            g.DrawLine(pWT, 994 / TSpan * (i - TFirst), 623, 994 / TSpan * (i - TFirst), 633)
            g.DrawString(i.ToString, ft, sb, 994 / TSpan * (i - TFirst), 618)

        Next i

        ' Vertical labels every 57 pixels of unscaled height: l rounds i * 1000 / 570 to an
        ' integer and divides by 10, so i = 57 gives 10.0 and i = 114 gives 20.0, i.e. 570 pixels
        ' per 100 units. The upper limit 633 / sngScale keeps labels coming up to the top edge; at
        ' scale 0.6 the last one is i = 1026, labelled 180.0.
        For i = 57 To CInt(633 / sngScale) Step 57
            l = CType((i * 1000 / 570), Integer) / 10
            g.DrawString(l.ToString, ft, sb, 5, 633 - (i * sngScale))
            g.DrawLine(pWT, 0, 633 - (i * sngScale), 10, 633 - (i * sngScale))
        Next i

    End Sub
#End Region

#Region "Auto start cycle"
    ''' <summary>
    ''' Turning auto-cycle on asks for a per-curve interval; turning it off skips the prompt and
    ''' just toggles. An empty answer leaves everything unchanged.
    ''' </summary>
    Private Sub miAutoCycle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miAutoCycle.Click

        Try

            If miAutoCycle.Checked = False Then
                Dim sngSecs As Single
                Dim sStr As String
                sStr = InputBox("Enter the time interval for which each curve will be shown." & vbCrLf & "The Value most be between 0.25 and 5 sec.", "Time interval", "1")
                If sStr.Length = 0 Then Exit Sub
                ' Implicit conversion; non-numeric text throws here and lands in the same Catch as
                ' an out-of-range value, so the checkbox, buttons and timer are only toggled after
                ' a valid entry.
                sngSecs = sStr
                If sngSecs < 0.25 Or sngSecs > 5 Then
                    Throw New System.Exception("idiot")
                End If
                ' Seconds to milliseconds, e.g. 1.5 becomes 1500.
                tCycle.Interval = CType(sngSecs * 1000, Integer)
            End If

            miAutoCycle.Checked = Not (miAutoCycle.Checked)
            ' While cycling automatically the manual Previous/Next buttons are disabled.
            BtnPrevious.Enabled = Not (miAutoCycle.Checked)
            btnNext.Enabled = Not (miAutoCycle.Checked)
            tCycle.Enabled = miAutoCycle.Checked

        Catch ex As System.Exception
            MsgBox("Value most be between  0.25 and 5 sec.", MsgBoxStyle.Information, "Input error")
        End Try

    End Sub

    ''' <summary>
    ''' Each tick renders the current view into a new bitmap, then Highlite draws the next well on
    ''' top and advances iTick.
    ''' </summary>
    Private Sub tCycle_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tCycle.Tick
        Dim g As Graphics
        Dim shown As Image = pbMeltCurve.Image

        btm = New Bitmap(994, 633, Imaging.PixelFormat.Format32bppArgb)
        g = Graphics.FromImage(btm)

        Select Case What_to_draw
            Case Function_To_Do.Draw
                Draw(g, btm)
                pbMeltCurve.Image = btm
                ' After the first tick in Draw mode the view switches to Analysis, so focus also
                ' moves to btnAdjust only once.
                What_to_draw = Function_To_Do.Analysis
                btnAdjust.Focus()
                Highlite(g)

            Case Function_To_Do.Stats
                Create_Set(GetSetIndex, False, g, btm)
                Highlite(g)

            Case Function_To_Do.Analysis
                Draw(g, btm)
                pbMeltCurve.Image = btm
                Highlite(g)

        End Select

        pbMeltCurve.Image = btm
        g.Dispose()
        ' The image shown at the last tick is disposed once it is replaced.
        If shown IsNot Nothing AndAlso shown IsNot btm Then shown.Dispose()

    End Sub

    ''' <summary>
    ''' Overlays one well of the selected set as a thick black curve and writes its name, advancing
    ''' iTick to the next well and wrapping at the end of the list.
    ''' </summary>
    Private Sub Highlite(ByVal g As Graphics)
        Dim sb As Brush
        Dim pwT As Pen
        Dim i, j As Integer
        Dim ft As Font
        Dim sngMinX, sngMaxX As Single
        Dim j2 As String
        Dim sSetIndex As Integer = GetSetIndex()
        Dim sWells() As String
        Dim sSetCutOff() As Single
        Dim sHighlite(), sHighlite2() As Single
        Dim sStr, wells As String

        If sSetIndex = -1 Then Exit Sub 'if no set is selected do not draw

        sngMinX = Temperature(1) 'Make the X scale start at 0 to make the math easier
        ' Width of the plotted temperature span; e.g. 55 to 95 degrees gives 40, i.e. 994 / 40 =
        ' 24.85 pixels per degree.
        sngMaxX = Temperature(Temperature.GetUpperBound(0) - 10)
        sngMaxX = sngMaxX - sngMinX

        wells = SetsWells(sSetIndex)
        ' The set's well list is stored with a delimiter at each end, so the first and last
        ' characters are stripped before splitting on ':'; the entries are 1-based well numbers.
        sStr = wells.Substring(1, wells.Length - 2)

        Dim sC() As Char = {":"c}
        sWells = sStr.Split(sC)

        sSetCutOff = Get_Cutoff_Set(sSetIndex)

        ReDim sHighlite(sWells.GetUpperBound(0)), sHighlite2(sWells.GetUpperBound(0))
        i = 0
        For Each j2 In sWells
            sHighlite(i) = sTF(6, 0, CInt(j2) - 1) 'set a holding pattern
            sHighlite2(i) = sTF(6, 1, CInt(j2) - 1) 'set a holding pattern
            i += 1
        Next j2

        ' StatsMAD runs over the set's index-6 x and y values from sTF before drawing; the
        ' horizontal shift below uses sngAveX.
        StatsMAD(sHighlite, sHighlite2, 0, 0, 0, False, sSetIndex)
        pwT = New Pen(Color.Black, 2)

        ' Wrap rules, for three wells (upper bound 2): iTick = 2 becomes -1 and then 0, restarting
        ' at the first well; -2 or -3 (left by BtnPrevious at 0 or -1) becomes 1 and then 2, the
        ' last well.
        If iTick > sWells.GetUpperBound(0) - 1 Then iTick = -1
        If iTick = -2 Or iTick = -3 Then iTick = sWells.GetUpperBound(0) - 1

        iTick += 1
        i = CInt(sWells(iTick)) - 1

        For j = 0 To MeltData.GetUpperBound(0) - 10
            ' Each well is shifted horizontally by (its sTF(6, 0) value - sngAveX) so the curves
            ' of the set line up; the loop stops ten readings before the end and reads j + 1.
            g.DrawLine(pwT, 994 / sngMaxX * (Temperature(j) - sngMinX - (sTF(6, 0, i) - sngAveX)), 633 - (MeltData(j, i) * sngScale), 994 / sngMaxX * (Temperature(j + 1) - sngMinX - (sTF(6, 0, i) - sngAveX)), 633 - (MeltData(j + 1, i) * sngScale))
        Next j

        ft = New Font("Arial", 10, GraphicsUnit.Point)
        sb = Brushes.Black
        g.DrawString("Well name: " & SetsWellName(CInt(sWells(iTick)) - 1), ft, sb, 450, 10)
        pwT.Dispose()
        ft.Dispose()

    End Sub

    Private Sub BtnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrevious.Click
        Dim g As Graphics
        Dim iPictureHeight As Integer = 633
        Dim iPictureWidth As Integer = 994

        btm = New Bitmap(iPictureWidth, iPictureHeight, Imaging.PixelFormat.Format32bppArgb)
        g = Graphics.FromImage(btm)
        ' Highlite adds one back, so the net effect is stepping back one well.
        iTick -= 2 'if set to drawing state will still go -1

        Select Case What_to_draw
            Case Function_To_Do.Draw
                Draw(g, btm)
                pbMeltCurve.Image = btm
                What_to_draw = Function_To_Do.Analysis
                btnAdjust.Focus()
                Highlite(g)
            Case Function_To_Do.Stats
                Create_Set(GetSetIndex, False, g, btm)
                Highlite(g)
            Case Function_To_Do.Analysis
                Draw(g, btm)
                pbMeltCurve.Image = btm
                Highlite(g)
        End Select

        pbMeltCurve.Image = btm
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Highlite advances iTick by one, so this shows the next well of the set.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Dim g As Graphics
        Dim iPictureHeight As Integer = 633
        Dim iPictureWidth As Integer = 994

        btm = New Bitmap(iPictureWidth, iPictureHeight, Imaging.PixelFormat.Format32bppArgb)
        g = Graphics.FromImage(btm)

        Select Case What_to_draw
            Case Function_To_Do.Draw
                Draw(g, btm)
                pbMeltCurve.Image = btm
                What_to_draw = Function_To_Do.Analysis
                btnAdjust.Focus()
                Highlite(g)
            Case Function_To_Do.Stats
                Create_Set(GetSetIndex, False, g, btm)
                Highlite(g)
            Case Function_To_Do.Analysis
                Draw(g, btm)
                pbMeltCurve.Image = btm
                Highlite(g)
        End Select

        pbMeltCurve.Image = btm
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Returns to manual stepping: stops the timer and re-enables Previous/Next.
    ''' </summary>
    Private Sub miCycleManual_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miCycleManual.Click
        miAutoCycle.Checked = False
        BtnPrevious.Enabled = True
        btnNext.Enabled = True
        tCycle.Enabled = False
    End Sub

    ''' <summary>
    ''' Sets iTick to -1 so the next Highlite shows the first well; while the timer runs only the
    ''' index is reset and the next tick draws it.
    ''' </summary>
    Private Sub miReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miReset.Click
        Dim g As Graphics

        iTick = -1

        If tCycle.Enabled = True Then Exit Sub

        btm = New Bitmap(994, 633, Imaging.PixelFormat.Format32bppArgb)
        g = Graphics.FromImage(btm)

        Select Case What_to_draw
            Case Function_To_Do.Draw
                Draw(g, btm)
                pbMeltCurve.Image = btm
                What_to_draw = Function_To_Do.Analysis
                btnAdjust.Focus()
                Highlite(g)
            Case Function_To_Do.Stats
                Create_Set(GetSetIndex, False, g, btm)
                Highlite(g)
            Case Function_To_Do.Analysis
                Draw(g, btm)
                pbMeltCurve.Image = btm
                Highlite(g)
        End Select

        pbMeltCurve.Image = btm
        g.Dispose()

    End Sub


#End Region

#Region "Determaining the start of the peak or the shoulder"
    ''' <summary>
    ''' Finds up to six shoulder points per well of the set, one per window between consecutive
    ''' edges in sTF, and marks them with small crosses; it then summarises each slot across the set
    ''' as a box, drawn when btext is False or stored in ssSXmpYmp when btext is True.
    ''' </summary>
    Private Sub Shoulders_Sets(ByVal setindex As Integer, ByVal g As Graphics, ByVal btm As Bitmap, ByVal btext As Boolean)
        Dim temp1, temp2 As Single
        Dim i, j, i2, i3, l As Integer
        Dim sngHigh As Single
        Dim sngMinX, sngMaxX As Single
        Dim sStr As String

        Dim sMin As Single
        Dim Cutoffs() As Single
        Dim PeakX(), PeakY() As Single
        Dim sXx(), sYy() As Single

        Dim sWells() As String
        Dim j2 As String
        Dim sngTempRange As Single
        Dim j3 As String

        Dim iSet As Integer

        ' The scale reads Temperature(upper bound - 10), so fewer than 11 readings cannot be
        ' plotted.
        If setindex = -1 Or Temperature.Length < 11 Then Exit Sub

        sngMinX = Temperature(1) 'Make the X scale start at 0 to make the math easier
        sngMaxX = Temperature(Temperature.GetUpperBound(0) - 10)
        sngMaxX = sngMaxX - sngMinX

        sStr = SetsWells(setindex)

        Dim sC() As Char = {":"c}
        sWells = sStr.Substring(1, sStr.Length - 2).Split(sC)

        Dim pS(5) As Pen
        pS(0) = New Pen(Color.DarkGreen)
        pS(1) = New Pen(Color.DarkBlue)
        pS(2) = New Pen(Color.DarkOrange)
        pS(3) = New Pen(Color.DarkViolet)
        pS(4) = New Pen(Color.DarkRed)
        pS(5) = New Pen(Color.Magenta)

        ' Twice the average spacing between readings; e.g. a 40 degree span over 401 readings
        ' gives about 0.2 degrees.
        sngTempRange = (sngMaxX / Temperature.Length) * 2
        Cutoffs = Get_Cutoff_Set(setindex)

        ReDim PeakX((sWells.GetUpperBound(0))), PeakY((sWells.GetUpperBound(0)))
        i = 0
        For Each j2 In sWells
            PeakX(i) = sTF(6, 0, CInt(j2) - 1)
            PeakY(i) = sTF(6, 1, CInt(j2) - 1)
            i += 1
        Next j2
        StatsMAD(PeakX, PeakY, 0, 0, 0, False, setindex)

        iSet = 0
        Dim pBlack As New Pen(Color.Black, 1)
        For Each j3 In sWells
            i2 = CInt(j3) - 1
            iSet = 0
            i = 0
            ' Window i runs from edge sTF(i, 0) to sTF(i + 1, 0), and iSet advances with i, so
            ' slot iSet always equals i and uses pen pS(i); the last window, i = 5, is bounded by
            ' index 6. A window is skipped when either edge has a negative y value.
            Do
                sngHigh = 0

                ' Zero means no shoulder found in this slot; later checks test ssX, ssY against 0
                ' or ssY >= 1.
                ssX(i2, iSet) = 0
                ssY(i2, iSet) = 0

                If sTF(i, 1, i2) >= 0 And sTF(i + 1, 1, i2) >= 0 Then

                    For j = 7 To MeltData.GetUpperBound(0) - 10 'MeltData.GetUpperBound(0) - 10 because I need to go past the MaxTemp in order to draw mulitple lines in the graph
                        ' A point counts only if it lies above the cutoff temperature Cutoffs(0)
                        ' and the cutoff height Cutoffs(1). It must also fall inside the window
                        ' between edges i and i+1 of this well in sTF.
                        If Temperature(j - 4) > Cutoffs(0) And MeltData(j - 4, i2) > Cutoffs(1) And Temperature(j - 4) > sTF(i, 0, i2) And Temperature(j) < sTF(i + 1, 0, i2) Then
                            ' Temperature change over fluorescence change across seven readings,
                            ' i.e. the inverse slope; the largest value marks the flattest
                            ' stretch, which is taken as the shoulder.
                            temp1 = Abs((Temperature(j) - Temperature(j - 7)) / (MeltData(j, i2) - MeltData(j - 7, i2)))
                            If temp1 > sngHigh Then
                                sngHigh = temp1
                                'if the differenctial is the highest it could be then if loop
                                If Temperature(j - 5) - sngTempRange > sTF(i, 0, i2) Then
                                    'if the data point is not with the melt temp +/- the range of x then if loop
                                    ssY(i2, iSet) = MeltData(j - 4, i2)
                                    ' A point is stored only if it lies at least sngTempRange past
                                    ' the window's left edge, so sngHigh can rise without a
                                    ' shoulder being recorded.
                                    ssX(i2, iSet) = Temperature(j - 4)

                                End If
                            End If
                        End If
                    Next j

                    If btext = False And Not (ssX(i2, iSet) = 0) And Not (ssY(i2, iSet) = 0) Then
                        ' Horizontal and vertical strokes of a 4-pixel cross at the shoulder,
                        ' shifted by the same per-well alignment Highlite uses.
                        g.DrawLine(pS(iSet), ((994 / sngMaxX) * (ssX(i2, iSet) - sngMinX - (sTF(6, 0, i2) - sngAveX))) - 2, 633 - ssY(i2, iSet) * sngScale, ((994 / sngMaxX) * (ssX(i2, iSet) - sngMinX - (sTF(6, 0, i2) - sngAveX))) + 2, 633 - ssY(i2, iSet) * sngScale)
                        g.DrawLine(pS(iSet), ((994 / sngMaxX) * (ssX(i2, iSet) - sngMinX - (sTF(6, 0, i2) - sngAveX))), 633 - (ssY(i2, iSet) * sngScale) - 2, ((994 / sngMaxX) * (ssX(i2, iSet) - sngMinX - (sTF(6, 0, i2) - sngAveX))), 633 - (ssY(i2, iSet) * sngScale) + 2)
                    End If
                End If
                iSet += 1
                i += 1
            Loop Until i = 6
        Next j3

        sMin = sngAveX

        ' Slots that are drawn rather than stored stay 0 in ssSXmpYmp.
        Array.Clear(ssSXmpYmp, 0, ssSXmpYmp.Length)

        For iSet = 0 To 5
            i3 = 0

            ' Reset to one zero element, so a slot where no well qualifies still passes a
            ' one-element array to StatsMAD.
            ReDim sXx(0), sYy(0)

            ' A control string longer than one character means control wells are listed; otherwise
            ' the whole set is summarised without control averages.
            If SetsControls(setindex).Length <> 1 Then
                Dim iC As Integer = 0
                Dim sAve, sAveY As Single
                Dim sWells3() As String
                sAve = 0
                sAveY = 0

                Dim sC3() As Char = {":"c}
                sWells3 = SetsControls(setindex).Split(sC3)

                ' Example: ":4:9:" splits into {"", "4", "9", ""} with upper bound 3, so i runs 1
                ' to 2 and the averages below divide by 2, the number of controls.
                For i = 1 To sWells3.GetUpperBound(0) - 1 '-1 because when an : is at end of file it will count it twice 1 for : when you add it and 1 more because of the split
                    i2 = CInt(sWells3(i)) - 1
                    ' Control shoulder x is aligned by subtracting (its sTF(6, 0) - sMin), the
                    ' same shift applied to the set's wells below.
                    sAve += ssX(i2, iSet) - (sTF(6, 0, i2) - sMin)
                    sAveY += ssY(i2, iSet)
                    If ssY(i2, iSet) <> 0 Then
                        iC += 1
                    End If
                Next i

                sAve = sAve / (sWells3.GetUpperBound(0) - 1)
                sAveY = sAveY / (sWells3.GetUpperBound(0) - 1)


                ' Holds only when every control well has a shoulder in this slot, since iC counts
                ' controls with nonzero ssY.
                If iC + 1 = sWells3.GetUpperBound(0) Then
                    l = 0
                    ' i2 is an Integer, so each well-number string in sWells is converted
                    ' implicitly.
                    For Each i2 In sWells
                        i3 = i2 - 1
                        If ssY(i3, iSet) >= 1 Then
                            ReDim Preserve sXx(l), sYy(l)
                            sXx(l) = ssX(i3, iSet) - (sTF(6, 0, i3) - sMin)
                            sYy(l) = ssY(i3, iSet)
                            l += 1
                        End If
                    Next i2

                    StatsMAD(sXx, sYy, 0, sAve, sAveY, True, setindex)

                    temp1 = sXp - sXm
                    temp2 = sYp - sYm

                    If btext = False Then
                        ' Box spans sXm to sXp horizontally and sYm to sYp vertically, in the same
                        ' pixel mapping as the curves, with one extra pixel in each size.
                        g.DrawRectangle(pBlack, (994 / sngMaxX) * (sXm - sngMinX), 633 - (sYp * sngScale), (994 / sngMaxX * (temp1)) + 1, (temp2 * sngScale) + 1)
                    Else
                        ssSXmpYmp(0, iSet) = sXm
                        ssSXmpYmp(1, iSet) = sXp
                        ssSXmpYmp(2, iSet) = sYm
                        ssSXmpYmp(3, iSet) = sYp
                    End If
                Else
                    ' Marker values for partial or absent control shoulders are written into
                    ' ssSXmpYmp whether or not btext is set.
                    If iC = 0 Then 'draw line from threshold MIN to MAX if not replaced already for I2 and I3 which are assigned the left X and MAX Y
                        ssSXmpYmp(0, iSet) = -1 'make sure there are no values in the (x,y) the if loop in the Object Paint 'Handles line that draws the x,y marks
                        ssSXmpYmp(1, iSet) = 1
                        ssSXmpYmp(2, iSet) = -1
                        ssSXmpYmp(3, iSet) = 1

                    Else
                        'draw vertical line from low to high or solid horizontal line

                        ssSXmpYmp(0, iSet) = -100 'this symbolizes that it is a vertical line
                        ssSXmpYmp(1, iSet) = 1
                        ssSXmpYmp(2, iSet) = -1
                        ssSXmpYmp(3, iSet) = 1 'end of if else loop

                    End If
                End If
            Else
                l = 0

                For Each i2 In sWells
                    i3 = i2 - 1
                    If ssY(i3, iSet) >= 1 Then
                        ReDim Preserve sXx(l), sYy(l)
                        sXx(l) = ssX(i3, iSet) - (sTF(6, 0, i3) - sMin)
                        sYy(l) = ssY(i3, iSet)
                        l += 1
                    End If
                Next i2

                StatsMAD(sXx, sYy, 0, 0, 0, False, setindex)

                temp1 = sXp - sXm
                temp2 = sYp - sYm

                If btext = False Then
                    g.DrawRectangle(pBlack, (994 / sngMaxX) * (sXm - sngMinX), 633 - (sYp * sngScale), (994 / sngMaxX * (temp1)) + 1, (temp2 * sngScale) + 1)
                Else
                    ssSXmpYmp(0, iSet) = sXm
                    ssSXmpYmp(1, iSet) = sXp
                    ssSXmpYmp(2, iSet) = sYm
                    ssSXmpYmp(3, iSet) = sYp
                End If

            End If
        Next iSet

        For Each p As Pen In pS
            p.Dispose()
        Next
        pBlack.Dispose()
    End Sub

#End Region

#Region "Show shoulders"
    ''' <summary>
    ''' Toggles shoulder display; the shoulder and peak-shoulder menu items are usable only while it
    ''' is on, and the picture is rebuilt immediately only in Stats mode. The g used here is not
    ''' declared in this method.
    ''' </summary>
    Private Sub miShowShoulder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miShowShoulder.Click
        miShowShoulder.Checked = Not (miShowShoulder.Checked)
        blnShoulder = miShowShoulder.Checked
        miShoulders.Enabled = miShowShoulder.Checked
        miPeaksShoulders.Enabled = miShowShoulder.Checked 'Allow the peak's shoulders to be selected

        If What_to_draw = Function_To_Do.Stats Then
            btm = New Bitmap(994, 633, Imaging.PixelFormat.Format32bppArgb)
            g = Graphics.FromImage(btm)
            Create_Set(GetSetIndex, False, g, btm)
            pbMeltCurve.Image = btm
        End If
    End Sub

#End Region

#Region "Create Hybrod Set from melt curve by reviewing data constants"
    ''' <summary>
    ''' Builds a set around the highlighted well: ControlID is its position in the current set's
    ''' well list (iTick), not a well number, and nothing happens while no well is highlighted.
    ''' </summary>
    Private Sub miCreateSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCreateSet.Click
        Dim sngRangeTemp As Single
        Dim sngRangeVert As Single
        Dim ControlID, iSet As Integer

        If iTick = -1 Then Exit Sub 'if nothing is selected do not perform selection

        ControlID = iTick
        iSet = GetSetIndex() 'count from one up. You want to fit in a new well into the the cutoff, not the set that it might already belong to

        Try
            ' Each range gets two tries; a second non-numeric answer falls back to the default,
            ' and Abs turns a negative entry positive.
            sngRangeTemp = Abs(CSng(InputBox("Enter the maximum temperature range." & vbCrLf & "i.e. 0.12 for control value +/- 0.12 degress.", "Temperature range", "0.12")))
        Catch ex As Exception
            Try
                sngRangeTemp = Abs(CSng(InputBox("The value most be a number if you make a mistake this time the defualt value will be used." & vbCrLf & "Enter the maximum temperature range." & vbCrLf & "i.e. 0.12 for control value +/- 0.12 degress.", "Temperature range input error", "0.12")))
            Catch ex2 As Exception
                sngRangeTemp = 0.12
            End Try
        End Try

        Try
            sngRangeVert = Abs(CSng(InputBox("Enter the maximum vertical range (dF/dT)." & vbCrLf & "i.e. 2 for control value +/- 2 units.", "Temperature range", "2")))
        Catch ex As Exception
            Try
                sngRangeVert = Abs(CSng(InputBox("The value most be a number, if you make a mistake this time the defualt value will be used." & vbCrLf & "Enter the maximum vertical range (dF/dT)." & vbCrLf & "i.e. 2 for control value +/- 2 units.", "Temperature range", "2")))
            Catch ex2 As Exception
                sngRangeVert = 2
            End Try
        End Try

        ' Example: a range of 2 becomes 2 * 570 / 100 = 11.4 pixels, matching the axis where 57
        ' pixels equal 10 units.
        sngRangeVert = sngRangeVert * 570 / 100 'put on the same scale as the drawing (better to do it here once than every time in the loop)

        ProduceSet(iSet, ControlID, sngRangeTemp, sngRangeVert)

    End Sub

#End Region

#Region "Peaks and Shoulders are selected show only the peak or the shoulder or both"

    ''' <summary>
    ''' Each of these three handlers sets exactly one of bSelectPeaks, bSelectShoulders,
    ''' bSelectPeaksShoulders, clears the other two, and sets bSelectJob.
    ''' </summary>
    Private Sub miPeaks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miPeaks.Click
        bSelectPeaksShoulders = False
        bSelectShoulders = False

        bSelectPeaks = True
        bSelectJob = True

    End Sub

    Private Sub miShoulders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miShoulders.Click
        bSelectPeaksShoulders = False
        bSelectShoulders = True

        bSelectPeaks = False
        bSelectJob = True

    End Sub

    Private Sub miPeaksShoulders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miPeaksShoulders.Click
        bSelectPeaksShoulders = True
        bSelectShoulders = False

        bSelectPeaks = False
        bSelectJob = True

    End Sub

#End Region

End Class
