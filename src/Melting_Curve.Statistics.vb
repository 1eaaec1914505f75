' Compares the melting-curve peak and trough positions of the wells in one set across seven
' temperature slots. Create_Set shifts every well so that its slot-6 position lands on a common
' centre. It then works through the slots from 6 down to 0, building an acceptance box for each
' one from StatsMAD, from STDEV-based limits or from the control deviations. With bText it returns
' a tab-separated report and rewrites tempPlate; otherwise it draws the points and boxes on g.
' StatsMAD passes its results through shared fields (sngAveX, sngAveY, sXm, sXp, sYm, sYp), so
' those fields must be read only after it has run.
Partial Public Class Melting_Curve
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns the report text when bText is True, and Nothing when drawing or when the guard exits
    ''' early. Besides its return value it changes shared state: tempPlate, the s* bounds, and
    ''' sngAveX/sngAveY, which StatsMAD overwrites on every slot.
    ''' </summary>
    Private Function Create_Set(ByVal setindex As Integer, ByVal bText As Boolean, ByVal g As Graphics, ByVal btm As Bitmap) As String
        Dim strWells As String
        Dim Cutoffs() As Single
        Dim intBest As Integer
        Dim strText As String
        Dim f() As Single
        Dim d() As Single
        Dim Use_Median As Boolean

        Dim i As Integer
        Dim j As Integer
        Dim DeviationX As Single
        Dim DeviationY As Single

        Dim WellList() As String
        Dim ControlX As Single
        Dim ControlY As Single
        Dim RefBrightness As Single
        ' Holds one entry per position in WellList. Each entry keeps the largest distance, in
        ' standard deviations, that the well reached on either axis over slots 5 to 0; the report
        ' rounds and prints it.
        Dim Deviations(95) As Single
        Dim BrightnessRatio() As Single
        Dim CrudScore() As Integer
        Dim Tm() As Single
        Dim dfdT() As Single
        Dim strControl() As String
        Dim refPen() As Pen
        Dim Graticule As Pen
        Dim Cent As Pen
        Dim XO As Single
        Dim sngCentre As Single
        Dim sngPointX As Single
        Dim sngPointY As Single
        Dim ReportRows() As String

        Dim NewCount() As Integer
        Dim Highest As Integer
        Dim HighestIndex As Integer

        ' The plot is 994 by 633 pixels. Each point maps to X_limit / Xrange * (T - XO) across and
        ' Y_limit - value * sngScale down, so larger dF/dT values are drawn higher.
        Dim X_limit As Integer = 994
        Dim Y_limit As Integer
        Dim Xrange As Single

        Dim strTitle As String
        Dim strToken As String
        Dim strItem As String
        Dim iSlot As Integer
        Dim intControl As Integer
        Dim intOutCount As Integer

        Dim sngDevX As Single
        Dim sngDevY As Single


        Dim strHeader As String


        Dim strPass As String
        Dim ErrorText As String
        Dim bKeep As Boolean
        Dim sngRange As Single
        Dim sngRange2 As Single

        ' Needing at least 11 temperatures keeps both Temperature(1) and Temperature(upper - 10)
        ' inside the array.
        If setindex = -1 Or Temperature.Length < 11 Then Exit Function

        strWells = SetsWells(setindex)

        'Initial variables 
        Y_limit = 633
        ' XO is the temperature at the left edge of the plot and Xrange is the span it covers. For
        ' example, with 25 and 95 the span is 70, so a point at 60 lands at 994 / 70 * 35 = 497
        ' px.
        XO = Temperature(1)
        Xrange = Temperature(Temperature.GetUpperBound(0) - 10)
        Xrange = Xrange - XO


        'Calculate the Pearson factors
        If setindex = -1 Then Exit Function
        Cutoffs = Get_Cutoff_Set(setindex)

        'Determine pen colors
        ReDim refPen(6)
        refPen(0) = New Pen(Color.Green)
        refPen(1) = New Pen(Color.Blue)
        refPen(2) = New Pen(Color.DarkOrange)
        refPen(3) = New Pen(Color.DarkViolet)
        refPen(4) = New Pen(Color.DarkRed)
        refPen(5) = New Pen(Color.Magenta)
        refPen(6) = New Pen(Color.Indigo)

        Graticule = New Pen(Color.Black)
        Cent = New Pen(Color.Red)

        'Build information input list

        WellList = SetsWells(setindex).Substring(1, SetsWells(setindex).Length - 2).Split(":"c)
        ' SetsWells entries are wrapped in colons, as in ":3:7:12:". Dropping the first and last
        ' characters leaves "3:7:12", so WellList holds 1-based well numbers, which is why every
        ' lookup subtracts 1.
        HighestIndex = WellList.GetUpperBound(0)  'This is used to determine the highest indexed primer avalible. This is normally 31 but could be modified.
        ReDim Tm(HighestIndex)
        ReDim f(HighestIndex)
        ReDim dfdT(HighestIndex)
        ReDim d(HighestIndex)
        ' Rows 0 to HighestIndex hold one well each, the next row is the column header and the
        ' last row is the set summary. BrightnessRatio has one spare slot at the end for the mean
        ' ratio of the controls.
        ReDim ReportRows(HighestIndex + 2)   'Titles passed to the Text files for writing
        ReDim BrightnessRatio(HighestIndex + 1)
        ReDim CrudScore(HighestIndex + 1)
        Use_Median = False
        Dim BlankWell As Integer = -1
        ErrorText = ""
        ' Indexed by peak count from 0 to 7. The mode search below only looks at counts 1 to 7.
        ReDim NewCount(7)
        'Look for a Blank
        If SetsBlank(setindex).Length <> 1 Then
            ' A blank entry such as ":5:" becomes well 5, and its brightness becomes the reference
            ' for every ratio.
            BlankWell = CInt(SetsBlank(setindex).Replace(":", ""))
            RefBrightness = SetBrightness(BlankWell - 1)
            ' Relabels the blank well's ";name;" entry in the plate text so that it reads as this
            ' set's blank.
            If bText = True Then tempPlate = tempPlate.Replace(";" & SetsWellName(BlankWell - 1) & ";", "Set " & (setindex + 1).ToString & "Blank")
        Else
            RefBrightness = FaintestBrightness
        End If

        If blnShoulder = True Then
            Shoulders_Sets(setindex, g, btm, bText)
        ElseIf bText = True Then
            Shoulders_Sets(setindex, g, btm, bText)
        End If
        ' Starts the header row with a tab so that its titles line up after the well-name column.
        ReportRows(ReportRows.GetUpperBound(0) - 1) = ReportRows(ReportRows.GetUpperBound(0) - 1) & vbTab

        'Check for Controls
        If SetsControls(setindex).Length <> 1 Then
            ' Splitting ":3:7:" gives empty first and last elements. The controls therefore sit at
            ' indices 1 to upper - 1, and there are upper - 1 of them, so an upper bound of 2
            ' means one control.
            strControl = SetsControls(setindex).Split(":"c)
            'Which of the peaks is the "odd ball."
            If bText = True Then
                If strControl.GetUpperBound(0) = 2 Then
                    ReportRows(ReportRows.GetUpperBound(0)) = ReportRows(ReportRows.GetUpperBound(0)) & "Control "
                Else
                    ReportRows(ReportRows.GetUpperBound(0)) = ReportRows(ReportRows.GetUpperBound(0)) & "Controls "
                End If
                For i = 1 To strControl.GetUpperBound(0) - 1
                    ReportRows(ReportRows.GetUpperBound(0)) = ReportRows(ReportRows.GetUpperBound(0)) & SetsWellName(CInt(strControl(i)) - 1) & ", "
                Next i
                ' Removes the trailing ", " left by the loop and closes the cell with a tab.
                ReportRows(ReportRows.GetUpperBound(0)) = ReportRows(ReportRows.GetUpperBound(0)).Substring(0, ReportRows(ReportRows.GetUpperBound(0)).Length - 2) & vbTab
            End If
            ' The first control's peak count becomes the one to match. A different count in a
            ' later control only sets ErrorText, which is printed in the report title.
            intBest = PeakCount(CInt(strControl(1)) - 1)
            If strControl.GetUpperBound(0) > 2 Then
                For i = 2 To strControl.GetUpperBound(0) - 1
                    If intBest <> PeakCount(CInt(strControl(i)) - 1) Then
                        ErrorText = "The controls contain at least two different types of curves."
                        Exit For
                    End If
                Next i
            End If
            ' The fixed deviations of the set. When either is nonzero, they replace the StatsMAD
            ' limits with a box around the mean control position.
            DeviationX = SetsDeviation(setindex, 0)
            DeviationY = SetsDeviation(setindex, 1)
            ' When True, StatsMAD centres on the ControlX/ControlY values passed to it instead of
            ' taking the median.
            Use_Median = True
        ElseIf bText Then
            For Each Temp As String In WellList
                ' Counts the wells for each peak count. For example, three wells with 1 peak and
                ' five with 2 peaks make intBest 2. Because the test is a strict greater-than, a
                ' tie goes to the lower count.
                NewCount(PeakCount(CInt(Temp) - 1)) += 1
            Next
            '
            ' Find the most common number of peaks and use this as the primary pick
            '
            For i = 1 To 7
                If NewCount(i) > Highest Then
                    Highest = NewCount(i)
                    intBest = i 'This is the most common peak number
                End If
            Next i
            ' Labels the summary row when no controls exist and the centre comes from the wells
            ' themselves.
            ReportRows(ReportRows.GetUpperBound(0)) = ReportRows(ReportRows.GetUpperBound(0)) & "Median" & vbTab
        Else
            For Each Temp As String In WellList
                NewCount(PeakCount(CInt(Temp) - 1)) = NewCount(PeakCount(CInt(Temp) - 1)) + 1
            Next
            '
            ' Find the most common number of peaks and use this as the primary pick
            '
            For i = 1 To 7
                If NewCount(i) > Highest Then
                    Highest = NewCount(i)
                    intBest = i 'This is the most common peak number
                End If
            Next i
        End If

        '
        ' Build Lists of peak shapes and shades as appropriate.
        '
        i = 0
        For Each Temp As String In WellList
            ReportRows(i) = ReportRows(i) & SetsWellName(CInt(Temp) - 1)
            CrudScore(i) = intCrudScore(CInt(Temp) - 1)
            Try
                ' Any exception while reading or dividing the brightness stores 1E+10 instead, so
                ' the report row can still be built.
                BrightnessRatio(i) = SetBrightness(CInt(Temp) - 1) / RefBrightness
            Catch ex As Exception
                BrightnessRatio(i) = 1.0E+10F
            End Try
            i = i + 1
        Next
        '
        ' Build array of peak positions
        '
        Array.Clear(Tm, 0, Tm.Length)
        Array.Clear(dfdT, 0, dfdT.Length)
        i = 0
        For Each Temp As String In WellList
            ' Slot 6 supplies the position used to align every well.
            Tm(i) = sTF(6, 0, CInt(Temp) - 1)
            dfdT(i) = sTF(6, 1, CInt(Temp) - 1)
            i = i + 1
        Next

        ' Runs over the slot-6 positions of all wells, with ControlX/ControlY still 0 and median
        ' mode. Whatever sngAveX holds afterwards becomes sngCentre, the common alignment point.
        StatsMAD(Tm, dfdT, 0, ControlX, ControlY, False, setindex)
        sngCentre = sngAveX
        'Add contol data to text if necessary
        If SetsControls(setindex).Length <> 1 Then
            strControl = SetsControls(setindex).Split(":"c)
            For i = 1 To strControl.GetUpperBound(0) - 1
                intControl = CInt(strControl(i))
                ' Sums the brightness ratios of the controls into the spare last slot. The next
                ' step divides by the number of controls, so ratios of 0.9 and 1.1 give 1.0.
                BrightnessRatio(BrightnessRatio.GetUpperBound(0)) = BrightnessRatio(BrightnessRatio.GetUpperBound(0)) + SetBrightness(intControl - 1) / RefBrightness
            Next i
            BrightnessRatio(BrightnessRatio.GetUpperBound(0)) = BrightnessRatio(BrightnessRatio.GetUpperBound(0)) / (strControl.GetUpperBound(0) - 1)
        End If

        'Run through the process of drawing each curve, one for each temp
        For iSlot = 6 To 0 Step -1

            'Prepare Average X and Y values
            Array.Clear(Tm, 0, WellList.Length)
            ' The slots run from 6 down to 0. A well dropped from strWells at one slot therefore
            ' no longer feeds f and d in any lower slot.
            Array.Clear(dfdT, 0, WellList.Length)
            ' f and d start with a single element. Each accepted well grows them by one, which
            ' leaves one spare trailing element that is trimmed after the loop.
            ReDim f(0)
            ReDim d(0)
            i = 0
            For Each Temp As String In WellList
                ' Only wells whose peak count equals intBest fill Tm and dfdT. Here i counts only
                ' those wells, unlike in the later loops, where it counts every well.
                If PeakCount(CInt(Temp) - 1) = intBest Then
                    If strWells.IndexOf(":" & Temp & ":") <> -1 Then     'If this patten is present at any point, return this as the starting char.

                        ' Shifts the slot value by the well's own slot-6 offset from the centre.
                        ' For example, a slot-6 value of 80.5 with a centre of 80.0 moves a slot
                        ' value of 76.3 to 75.8.
                        Tm(i) = sTF(iSlot, 0, CInt(Temp) - 1) - (sTF(6, 0, CInt(Temp) - 1) - sngCentre)
                        dfdT(i) = sTF(iSlot, 1, CInt(Temp) - 1)
                        If bText = False Then g.DrawEllipse(refPen(iSlot), X_limit / Xrange * (Tm(i) - XO), Y_limit - dfdT(i) * sngScale, 2, 2)
                        ' Grows the array by one and writes the new value into the second-to-last
                        ' position, which keeps the spare element at the end.
                        ReDim Preserve f(0 To f.Length)
                        ReDim Preserve d(0 To d.Length)
                        f(f.GetUpperBound(0) - 1) = Tm(i)
                        d(d.GetUpperBound(0) - 1) = dfdT(i)
                    Else
                        Tm(i) = sTF(iSlot, 0, CInt(Temp) - 1) - (sTF(6, 0, CInt(Temp) - 1) - sngCentre)
                        dfdT(i) = sTF(iSlot, 1, CInt(Temp) - 1)
                        If bText = False Then g.DrawEllipse(refPen(iSlot), X_limit / Xrange * (Tm(i) - XO), Y_limit - dfdT(i) * sngScale, 2, 2)
                    End If
                    i = i + 1
                Else
                    If bText = False Then
                        ' Wells with a different peak count are still drawn but never feed the
                        ' statistics.
                        sngPointX = sTF(iSlot, 0, CInt(Temp) - 1) - (sTF(6, 0, CInt(Temp) - 1) - sngCentre)
                        sngPointY = sTF(iSlot, 1, CInt(Temp) - 1)
                        g.DrawEllipse(refPen(iSlot), X_limit / Xrange * (sngPointX - XO), Y_limit - sngPointY * sngScale, 2, 2)
                    End If
                End If
            Next
            'Remove trailing zero
            ReDim Preserve f(0 To f.Length - 2)
            ' Removes the spare element. If no well was collected, f and d end up empty.
            ReDim Preserve d(0 To d.Length - 2)
            'This is a control set. Get average deviations.
            If SetsControls(setindex).Length <> 1 Then
                strControl = SetsControls(setindex).Split(":"c)
                For i = 1 To strControl.GetUpperBound(0) - 1
                    intControl = CInt(strControl(i))
                    ' ControlX and ControlY become the mean aligned position and mean height of the
                    ' controls at this entry. They are reset below so entries do not add up.
                    ControlX = ControlX + (sTF(iSlot, 0, intControl - 1) - (sTF(6, 0, intControl - 1) - sngCentre))
                    ControlY = ControlY + sTF(iSlot, 1, intControl - 1)
                Next i
                'Get average
                ControlX = ControlX / (strControl.GetUpperBound(0) - 1)
                ControlY = ControlY / (strControl.GetUpperBound(0) - 1)
            End If
            'Find the deviation
            If DeviationX = 0 And DeviationY = 0 Then 'prepare hight
                ' Sets sXm, sXp, sYm and sYp to the centre plus or minus the capped mean absolute
                ' deviation times XYfactor. With controls present, the centre is the mean control
                ' position.
                StatsMAD(f, d, 0, ControlX, ControlY, Use_Median, setindex)

                If STDEV = True Then
                    ' Replaces the limits with avX or avY plus or minus 3 sd only when that sd is
                    ' finite. If the sd is NaN or Infinity, the StatsMAD limits stay in place.
                    If sdX.ToString <> "NaN" AndAlso sdX.ToString <> "Infinity" Then
                        sXm = avX - 3 * sdX
                        sXp = avX + 3 * sdX
                    End If
                    If sdY.ToString <> "NaN" AndAlso sdY.ToString <> "Infinity" Then
                        sYm = avY - 3 * sdY
                        sYp = avY + 3 * sdY
                    End If
                End If
            Else
                ' With fixed deviations, the box is centred on the mean control position at this
                ' slot.
                sngAveX = ControlX
                sngAveY = ControlY
                ' A control mean left of XO falls off the plot. In that case the box is built
                ' around 0, and DeviationX is used for both axes.
                If sngAveX < XO Then
                    sXm = -DeviationX
                    sXp = DeviationX
                    sYp = DeviationX
                    sYm = -DeviationX
                Else
                    sXm = ControlX - DeviationX
                    sXp = ControlX + DeviationX
                    sYm = ControlY - DeviationY
                    sYp = ControlY + DeviationY
                End If
            End If
            ' A box of zero height is widened to 4 units so that it still shows and can contain
            ' points.
            If sYp = sYm Then
                sYp = sYp + 2
                sYm = sYm - 2
            End If
            ' Keeps the division in the sngDevY calculation below finite when the spread in Y is
            ' zero.
            If sdY = 0 Then sdY = 0.66

            '*******************************************************************************
            'This section was inserted to exclude samples that contribute to 
            'misleading or compromised results
            '*******************************************************************************
            'Reset ControlX and ControlY
            ControlX = 0
            ' Prevents control sums from carrying over from this slot into the next one.
            ControlY = 0
            'Check outliers if this is NOT the blank calculation
            i = 0
            ' Slot 6 only aligns the wells; it is never screened or reported.
            If Not iSlot = 6 Then
                ' strText keeps the wells accepted so far, and strWells is rebuilt from ":" with
                ' only the wells that pass here. A well must pass this slot and every earlier one.
                strText = strWells
                strWells = ":"

                For Each Temp As String In WellList
                    bKeep = True
                    If PeakCount(CInt(Temp) - 1) <> intBest Then
                        bKeep = False
                    ElseIf SetsAnalyse(setindex, iSlot) = True Then
                        ' A zero position is left unshifted, so a missing peak stays at 0 rather
                        ' than moving to the offset.
                        If sTF(iSlot, 0, CInt(Temp) - 1) = 0 Then
                            Tm(i) = 0
                        Else
                            Tm(i) = sTF(iSlot, 0, CInt(Temp) - 1) - (sTF(6, 0, CInt(Temp) - 1) - sngCentre)
                        End If
                        dfdT(i) = sTF(iSlot, 1, CInt(Temp) - 1)
                        If Not Tm(i) >= sXm OrElse Not Tm(i) <= sXp Then bKeep = False

                        If Not (dfdT(i) >= sYm And dfdT(i) <= sYp) Then bKeep = False
                        ' Distance from the mean in standard deviations. For example, with Tm =
                        ' 80.6, avX = 80.2 and sdX = 0.2, the distance is 2.0.
                        sngDevX = Math.Abs(Tm(i) - avX) / sdX
                        sngDevY = Math.Abs(dfdT(i) - avY) / sdY

                        ' Here i counts every well, so Deviations(i) lines up with ReportRows(i)
                        ' and WellList(i).
                        If sngDevX > Deviations(i) Then Deviations(i) = sngDevX
                        If sngDevY > Deviations(i) Then Deviations(i) = sngDevY
                    Else
                        bKeep = False
                    End If
                    If bKeep = True Then
                        If strText.IndexOf(":" & Temp & ":") <> -1 Then
                            strWells = strWells & Temp & ":"
                        End If
                    End If
                    i = i + 1
                Next
                i = 0
                ' With Exclude off, all wells are put back, and the screening above only updates
                ' Deviations.
                If Exclude = False Then strWells = SetsWells(setindex)
            End If

            '*******************************************************************************
            i = 0
            ' Adds four cells per reported slot to each well row: aligned position, X status,
            ' height and Y status.
            If bText And Not (iSlot = 6) Then

                For Each Temp As String In WellList
                    If PeakCount(CInt(Temp) - 1) <> intBest Then
                        If sTF(iSlot, 0, CInt(Temp) - 1) = 0 Then
                            Tm(i) = 0
                        Else
                            Tm(i) = sTF(iSlot, 0, CInt(Temp) - 1) - (sTF(6, 0, CInt(Temp) - 1) - sngCentre)
                        End If
                        dfdT(i) = sTF(iSlot, 1, CInt(Temp) - 1)
                        ' "Ignoreda" marks a different peak count, while "Ignored" marks a slot
                        ' that is not analysed. The final pass searches for "Ignoreda", so the two
                        ' markers must stay distinct.
                        strPass = "Ignoreda"
                        strHeader = "Ignoreda"
                    ElseIf SetsAnalyse(setindex, iSlot) = True Then
                        If sTF(iSlot, 0, CInt(Temp) - 1) = 0 Then
                            Tm(i) = 0
                        Else
                            Tm(i) = sTF(iSlot, 0, CInt(Temp) - 1) - (sTF(6, 0, CInt(Temp) - 1) - sngCentre)
                        End If
                        dfdT(i) = sTF(iSlot, 1, CInt(Temp) - 1)

                        ' strHeader holds the temperature verdict and strPass holds the dF/dT
                        ' verdict.
                        If Tm(i) >= sXm And Tm(i) <= sXp Then
                            strHeader = "In"
                        Else
                            strHeader = "Out"
                        End If
                        If dfdT(i) >= sYm And dfdT(i) <= sYp Then
                            strPass = "In"
                        Else
                            strPass = "Out"
                        End If
                    Else
                        If sTF(iSlot, 0, CInt(Temp) - 1) = 0 Then
                            Tm(i) = 0
                        Else
                            Tm(i) = sTF(iSlot, 0, CInt(Temp) - 1) - (sTF(6, 0, CInt(Temp) - 1) - sngCentre)
                        End If
                        dfdT(i) = sTF(iSlot, 1, CInt(Temp) - 1)
                        strPass = "Ignored"
                        strHeader = "Ignored"
                    End If
                    ReportRows(i) = ReportRows(i) & vbTab & Tm(i).ToString & vbTab & strHeader & vbTab & dfdT(i).ToString & vbTab & strPass
                    i = i + 1
                Next
                ' Adds titles for this slot. The summary row then gets the centre and the
                ' half-width, rounded to 0.01 of the full width. For example, a width of 0.834
                ' gives CInt(83.4) / 200 = 0.415.
                ReportRows(ReportRows.GetUpperBound(0) - 1) = ReportRows(ReportRows.GetUpperBound(0) - 1) & "Temperature " & vbTab & " Range " & vbTab & "dF/dT" & vbTab & " Range " & vbTab

                'New version, Tm
                ReportRows(ReportRows.GetUpperBound(0)) = ReportRows(ReportRows.GetUpperBound(0)) & sngAveX & vbTab & "+/-" & (CInt((sXp - sXm) * 100) / 200).ToString & vbTab & sngAveY & vbTab & "+/-" & (CInt((sYp - sYm) * 100) / 200).ToString & vbTab

            End If

            'Draw set.
            '
            sngRange = X_limit / Xrange * (sXp - sXm)

            ' sngRange is already in pixels. sngRange2 is still in dF/dT units and is scaled by
            ' sngScale when drawn.
            sngRange2 = (sYp - sYm)

            If bText = False Then
                ' A box no more than 2 units high is drawn in black instead of the slot colour.
                If sngRange2 > 2 Then
                    g.DrawRectangle(refPen(iSlot), X_limit / Xrange * (sXm - XO), Y_limit - sYp * sngScale, sngRange + 1, sngRange2 * sngScale + 1)      'creates boxes
                Else
                    g.DrawRectangle(Graticule, X_limit / Xrange * (sXm - XO), Y_limit - sYp * sngScale, sngRange + 1, sngRange2 * sngScale + 1)      'creates boxes
                End If

                ' Draws the centre of the box as a red 3-pixel dot, offset by 1 so that it sits on
                ' the point.
                g.DrawEllipse(Cent, X_limit / Xrange * (sngAveX - XO) - 1, Y_limit - sngAveY * sngScale - 1, 3, 3)


            End If

        Next iSlot
        ' The pens are only used inside the slot loop, so they can be released here.
        For Each p As Pen In refPen
            p.Dispose()
        Next
        Graticule.Dispose()
        Cent.Dispose()
        If bText = True Then


            'Add text
            strItem = vbTab & vbTab & vbTab & vbTab
            ' Rounds each deviation to two decimals for the text. All 96 entries are rounded,
            ' including ones beyond the well count.
            For i = 0 To 95
                Deviations(i) = Math.Round(Deviations(i), 2)
            Next i

            strHeader = ""
            ' strText is reused here as the title line: set number, set name and any control
            ' mismatch message.
            strText = "Set" & (setindex + 1).ToString & vbTab & SetsName(setindex) & vbTab & ErrorText & vbCrLf
            ' strHeader is empty at this point, so the column titles are separated only by the tab
            ' runs in strItem.
            strTitle = strText & vbTab & strHeader & "Primary peak" & strItem & strHeader & "Trough" & strItem & strHeader & "Secondary peak" & strItem & strHeader & "Trough" & _
            strItem & strHeader & "Tertiary peak" & strItem & strHeader & "trough" & strItem & "Overall score" & vbCrLf


            ' With no blank, BlankWell stays -1 and the ratio column is against the faintest well.
            If BlankWell = -1 Then
                ' The summary row ends with the mean control ratio. That value stays 0 when the
                ' set has no controls.
                strTitle = strTitle & ReportRows(ReportRows.GetUpperBound(0) - 1) & "Overall." & vbTab & " Sample / faintest well" & vbTab & " Sample abs brightness" & vbTab & "Maximum deviation" & vbCrLf & ReportRows(ReportRows.GetUpperBound(0)) & vbTab & BrightnessRatio(BrightnessRatio.GetUpperBound(0)).ToString & vbCrLf
            Else
                strTitle = strTitle & ReportRows(ReportRows.GetUpperBound(0) - 1) & "Overall." & vbTab & " Sample / blank" & vbTab & " Sample abs brightness" & vbTab & "Curve quality" & vbCrLf & ReportRows(ReportRows.GetUpperBound(0)) & vbTab & BrightnessRatio(BrightnessRatio.GetUpperBound(0)).ToString & vbCrLf
            End If



            ' Covers only the well rows, skipping the header and summary rows.
            For j = 0 To ReportRows.GetUpperBound(0) - 2
                ' Builds ";NAME;" from the text before the first tab, which is the well name, in
                ' upper case. This matches the form of the tempPlate entries.
                strToken = ";" & ReportRows(j).Substring(0, ReportRows(j).IndexOf(ControlChars.Tab)).ToUpper & ";"
                If ReportRows(j) <> "" Then


                    ' Closes each row with a verdict, the brightness ratio rounded to 0.01, the
                    ' absolute brightness, CrudScore and the well name. It also writes the same
                    ' verdict into tempPlate.
                    If ReportRows(j).IndexOf("Ignoreda") <> -1 Then
                        'Replace string
                        ReportRows(j) = ReportRows(j) & vbTab & "Different peak count." & vbTab & CSng(CInt(BrightnessRatio(j) * 100) / 100).ToString & vbTab & CInt(SetBrightness(CInt(WellList(j)) - 1)).ToString & vbTab & CrudScore(j).ToString & vbTab & strToken.Replace(";", "") & vbCrLf

                        ReportRows(j) = ReportRows(j).Replace("Ignoreda", "DPC")
                        tempPlate = tempPlate.Replace(strToken, "DPC")
                    Else
                        If ReportRows(j).IndexOf("Out") = -1 Then
                            ReportRows(j) = ReportRows(j) & vbTab & "Same (" & Deviations(j).ToString & " sd)" & vbTab & CSng(CInt(BrightnessRatio(j) * 100) / 100).ToString & vbTab & CInt(SetBrightness(CInt(WellList(j)) - 1)).ToString & vbTab & CrudScore(j).ToString & vbTab & strToken.Replace(";", "") & vbCrLf
                            tempPlate = tempPlate.Replace(strToken, "Same")
                        Else
                            ' Counts occurrences of "Out" from the drop in length. Two occurrences
                            ' remove 6 characters, giving 2. A slot that is out on both axes
                            ' counts twice.
                            intOutCount = CInt((ReportRows(j).Length - ReportRows(j).Replace("Out", "").Length) / 3)
                            ReportRows(j) = ReportRows(j) & vbTab & "Different at " & intOutCount.ToString & " points (" & Deviations(j).ToString & " sd)" & vbTab & CSng(CInt(BrightnessRatio(j) * 100) / 100).ToString & vbTab & CInt(SetBrightness(CInt(WellList(j)) - 1)).ToString & vbTab & CrudScore(j).ToString & vbTab & strToken.Replace(";", "") & vbCrLf
                            tempPlate = tempPlate.Replace(strToken, intOutCount.ToString & " (" & Deviations(j).ToString & " sd)")
                        End If
                    End If

                    strTitle = strTitle & ReportRows(j)
                End If
            Next j

            Return strTitle

        Else


            'Draw destination and ref bars
            X_Y_Scale(g, Xrange, XO)

            Dim pRed As Pen
            pRed = New Pen(Color.Red, 1)
            ' These red lines mark the cutoff height Cutoffs(1) and temperature Cutoffs(0) from
            ' Get_Cutoff_Set.
            g.DrawLine(pRed, 0, Y_limit - Cutoffs(1) * sngScale, X_limit, Y_limit - Cutoffs(1) * sngScale)
            g.DrawLine(pRed, X_limit / Xrange * (Cutoffs(0) - XO), Y_limit, X_limit / Xrange * (Cutoffs(0) - XO), 0)
            pRed.Dispose()

        End If
        ' The drawing path always returns Nothing; callers use g and btm instead.
        Return Nothing

    End Function

    ''' <summary>
    ''' Sets sXm, sXp, sYm and sYp to the centre plus or minus a capped mean absolute deviation
    ''' times XYfactor. It then passes the points inside that box to SDandAve and repeats once if
    ''' any point fell outside. Values of 0 or below are treated as missing.
    ''' </summary>
    Private Sub StatsMAD(ByVal X() As Single, ByVal Y() As Single, ByVal count As Integer, ByVal Xc As Single, ByVal Yc As Single, ByVal Use_Median As Boolean, ByVal setindex As Integer)
        'Function to find the median and standard deviation of 2 arrays.

        Dim intMax As Integer = X.GetUpperBound(0)
        Dim sngAbsDevX As Single
        Dim sngAbsDevY As Single
        ' intCx and intCy start at the element count and lose one for each value of 0 or below, so
        ' they end as the number of usable values.
        Dim intCx As Integer = intMax + 1
        Dim intCy As Integer = intMax + 1
        Dim i As Integer
        ' count is passed by value, so each call only sees its own copy. A first call made with 0
        ' recurses at most once.
        count = count + 1

        'Clear store variables
        sX = 0
        sXp = 0
        sXm = 0
        sY = 0
        sYp = 0
        sYm = 0
        sngAveX = 0
        sngAveY = 0

        ' These sums are replaced below by the median or the given centre. They only stay in place
        ' when there are no usable values, in which case they are 0.
        For i = 0 To intMax
            If X(i) > 0 Then
                sngAveX = sngAveX + X(i)
            Else
                intCx = intCx - 1
            End If
            If Y(i) > 0 Then
                sngAveY = sngAveY + Y(i)
            Else
                intCy = intCy - 1
            End If
        Next
        'Derive Average using either the median or the given values.
        If Not Use_Median Then
            If intCx > 0 Then sngAveX = Median(X)
            If intCy > 0 Then sngAveY = Median(Y)
        Else
            ' Control mode centres the box on the given Xc and Yc.
            sngAveX = Xc
            sngAveY = Yc
        End If

        For i = 0 To intMax
            If intCx > 0 And X(i) > 0 Then sngAbsDevX = sngAbsDevX + Math.Abs(sngAveX - X(i))
            If intCy > 0 And Y(i) > 0 Then sngAbsDevY = sngAbsDevY + Math.Abs(sngAveY - Y(i))
        Next

        'Derive the MAD
        If intCx > 0 Then
            ' Mean absolute deviation over usable values. For example, 80.1, 80.3 and 80.2 have a
            ' median of 80.2 and deviations totalling 0.2, so sX is about 0.067; with a factor of
            ' 3 the box is 80.0 to 80.4.
            sX = sngAbsDevX / intCx
            If sX > 0.2 Then sX = 0.2
            sXp = sngAveX + sX * XYfactor(setindex, 0)
            sXm = sngAveX - sX * XYfactor(setindex, 0)
        End If
        If intCy > 0 Then
            sY = sngAbsDevY / intCy
            'This was huge
            If sY > 10 Then sY = 10
            ' The Y spread is capped at 10 before scaling, just as X is capped at 0.2.
            sYp = sngAveY + sY * XYfactor(setindex, 1)
            sYm = sngAveY - sY * XYfactor(setindex, 1)
        End If

        '**********************************************************************
        'This repopulates the array with values that lie with in the limits
        '**********************************************************************
        Dim Xs() As Single
        Dim Ys() As Single
        Dim intPos As Integer
        'Clear arrays
        ReDim Xs(0)
        ReDim Ys(0)
        For i = 0 To intMax
            If X(i) >= sXm And X(i) <= sXp And Y(i) >= sYm And Y(i) <= sYp Then
                ' Keeps only pairs that fall inside both limits. If nothing passes, Xs and Ys keep
                ' a single 0 element.
                ReDim Preserve Xs(0 To intPos)
                ReDim Preserve Ys(0 To intPos)
                Xs(intPos) = X(i)
                Ys(intPos) = Y(i)
                intPos = intPos + 1
            End If
        Next

        'Recalculate Average
        SDandAve(Xs, Ys)

        'If there have been changes recalculate Average and SD.
        If count < 2 Then
            ' Repeats on the reduced arrays when the number of points changed, so the final limits
            ' and averages come from the inner points.
            If X.GetUpperBound(0) <> Xs.GetUpperBound(0) Then
                StatsMAD(Xs, Ys, count, Xc, Yc, Use_Median, setindex)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the lower-middle nonzero value.
    ''' </summary>
    Private Function Median(ByVal X() As Single) As Single
        'Finds the middle of the array.
        Dim i As Integer
        Dim j As Integer
        Dim temp(0) As Single
        Dim middle As Integer


        ' Zeros count as missing and are skipped.
        For i = 0 To X.GetUpperBound(0)
            If Not X(i) = 0 Then
                ReDim Preserve temp(0 To j)
                temp(j) = X(i)
                j = j + 1
            End If
        Next

        ' temp starts with one element, so this test does not fire. With no nonzero values, the
        ' single 0 is returned.
        If temp.Length = 0 Then Return temp(0)

        Array.Sort(temp)
        ' With an even count this picks the lower middle. For example, 1, 2, 3, 4 gives index 3 \
        ' 2 = 1, which is the value 2.
        middle = temp.GetUpperBound(0) \ 2
        Return temp(middle)
    End Function
End Class
