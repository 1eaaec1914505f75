' Builds new well sets from the set chosen in cboSets by testing each of its wells against a
' window in temperature and dF/dT. CreatePeakSet, ShoulderSet and PeakShoulderSet draw that window
' around a point (tempC, dfdtC) and ask the user for confirmation. They then collect the wells
' whose peaks (sTF) or shoulders (ssX/ssY) fall inside it. ProduceSet instead keeps wells whose
' peaks match a chosen control well across five peak slots. Each route hands a colon-joined list
' of 1-based well numbers to new_set, which moves those wells into the first empty of the 96 sets.
' The menu handlers at the end store the X and Y stringency factors of the current set.
Imports System.Math
Partial Public Class Melting_Curve
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the window around the clicked point and, if the user answers Yes, makes a set from the
    ''' current set's wells that have any of peak slots 0 to 5 inside the window. A zero Xrange or
    ''' Yrange makes the method ask for that value; a non-zero one is used as given.
    ''' </summary>
    Private Sub CreatePeakSet(ByVal tempC As Single, ByVal dfdtC As Single, ByVal Xrange As Single, ByVal Yrange As Single, ByVal g As Graphics, ByVal btm As Bitmap)
        Dim Y1 As Single, Y2 As Single
        Dim Sc As Integer, R As Integer, i As Integer, all As Integer
        Dim PenV As Pen
        Dim X As Single
        Dim strVal As String, WellList() As String, iLast As Integer
        Dim SetIndex As Integer
        Dim X1 As Single, X2 As Single, TFirst As Single
        ' Temperature needs at least 11 entries because the span is read from index upper bound
        ' minus 10, and the first temperature from index 1.
        SetIndex = GetSetIndex() : If SetIndex = -1 Or Temperature.Length < 11 Then Exit Sub

        ' SetsWells holds entries like ":4:9:12:"; dropping the first and last character and
        ' splitting on ":" gives {"4","9","12"}.
        Dim Wells As String = SetsWells(SetIndex).Substring(1, SetsWells(SetIndex).Length - 2)
        Dim TSpan As Single
        Dim Xn As Single, Yn As Single
        WellList = Wells.Split(":"c) : strVal = ""
        PenV = New Pen(Color.Red, 1)

        ' Sc and R are the picture's width and height in pixels for mapping values to screen
        ' points; R is reused later as a zero-based well row.
        Sc = 994 'Picture 1 X value
        R = 633 'Picture 1 Y value
        TFirst = Temperature(1)
        TSpan = Temperature(Temperature.GetUpperBound(0) - 10)

        ' A failed CSng, including the empty string a cancelled InputBox returns, gives one more
        ' prompt; a second failure falls back to 0.12. Abs turns a negative entry into its size.
        If Xrange = 0 Then
            Try
                Xrange = Abs(CSng(InputBox("Enter the maximum temperature range." & vbCrLf & "i.e. 0.12 for control value +/- 0.12 degress.", "Temperature range", "0.12")))
            Catch ex As Exception
                Try
                    Xrange = Abs(CSng(InputBox("The value most be a number if you make a mistake this time the defualt value will be used." & vbCrLf & "Enter the maximum temperature range." & vbCrLf & "i.e. 0.12 for control value +/- 0.12 degress.", "Temperature range input error", "0.12")))
                Catch ey As Exception
                    Xrange = 0.12
                End Try
            End Try
        End If

        If Yrange = 0 Then
            Try
                Yrange = Abs(CSng(InputBox("Enter the maximum vertical range (dF/dT)." & vbCrLf & "i.e. 2 for control value +/- 2 units.", "Temperature range", "2")))
            Catch ex As Exception
                Try
                    Yrange = Abs(CSng(InputBox("The value most be a number, if you make a mistake this time the defualt value will be used." & vbCrLf & "Enter the maximum vertical range (dF/dT)." & vbCrLf & "i.e. 2 for control value +/- 2 units.", "Temperature range", "2")))
                Catch ey As Exception
                    Yrange = 2
                End Try
            End Try
            ' Only a typed value is scaled, by 570/100 = 5.7, so an entry of 2 becomes a
            ' half-height of 11.4 dF/dT units; a Yrange passed in is used unscaled.
            Yrange = (Yrange * 570) / 100
        End If

        ' The window runs from dfdtC - Yrange to dfdtC + Yrange and from tempC - Xrange to tempC +
        ' Xrange; the later tests exclude the edges themselves.
        Y1 = dfdtC - Yrange
        Y2 = dfdtC + Yrange
        X1 = tempC - Xrange
        X2 = tempC + Xrange

        TSpan -= TFirst

        ' Temperatures map to pixels at Sc / TSpan per degree from TFirst. With a 30-degree span
        ' and Xrange 0.12, the box is 994 / 30 * 0.24, about 8 pixels wide. The top edge is R
        ' minus Y2 scaled by sngScale.
        g.DrawRectangle(PenV, Sc / TSpan * (X1 - TFirst), R - (Y2 * sngScale), Sc / TSpan * Xrange * 2, Yrange * sngScale * 2)
        PenV.Dispose()
        pbMeltCurve.Image = btm

        ' Cancel leaves the selection flags as they are. Yes ends selection mode and builds the
        ' set. No keeps both flags on so the user can pick again, and builds nothing.
        Select Case MsgBox("Do you want to produce a set containing these peaks?", MsgBoxStyle.YesNoCancel, "Curve select")
            Case MsgBoxResult.Cancel
                Exit Sub
            Case MsgBoxResult.Yes
                bSelectPeaks = False : bSelectJob = False
            Case MsgBoxResult.No
                bSelectPeaks = True : bSelectJob = True
                Exit Sub
        End Select

        iLast = WellList.GetUpperBound(0)

        Dim Well As String, Xmad() As Single, Ymad() As Single

        ReDim Xmad(iLast), Ymad(iLast)

        all = 0
        For Each Well In WellList
            ' Slot 6 of each well's sTF entry serves as its reference point; the well text is
            ' 1-based, so 1 is taken off to get the row.
            Xmad(all) = sTF(6, 0, CInt(Well) - 1)
            Ymad(all) = sTF(6, 1, CInt(Well) - 1)
            all += 1
        Next

        ' The alignment temperature X is read from sngAveX after StatsMAD has run over the slot-6
        ' values of all wells.
        StatsMAD(Xmad, Ymad, 0, Nothing, Nothing, False, SetIndex)
        X = sngAveX

        For Each Well In WellList
            R = CInt(Well) - 1
            i = 0
            Do
                ' Each peak is shifted by how far the well's slot-6 temperature lies from X. For
                ' example, a peak at 80.3 in a well whose slot 6 is 80.5, with X at 80.4, is
                ' tested at 80.2.
                Xn = sTF(i, 0, R) - (sTF(6, 0, R) - X)
                Yn = sTF(i, 1, R)
                ' The first slot from 0 to 5 that lies inside both bounds adds the well once, and
                ' Exit Do skips that well's remaining slots.
                If Xn > X1 And Xn < X2 Then
                    If Yn > Y1 And Yn < Y2 Then
                        strVal = strVal & Well & ":"
                        Exit Do
                    End If
                End If
                i += 1
            Loop Until i > 5
        Next

        ' "-1" tells new_set that the set has no control well, so no control or deviation is
        ' stored.
        new_set(strVal, "-1", Xrange, Yrange)
    End Sub

    ''' <summary>
    ''' Follows the same steps as CreatePeakSet, but tests shoulder points from ssX/ssY at their
    ''' stored positions, with no alignment. If both dF/dT prompts fail, the fallback is 10, which
    ''' scales to 57.
    ''' </summary>
    Private Sub ShoulderSet(ByVal tempC As Single, ByVal dfdtC As Single, ByVal Xrange As Single, ByVal Yrange As Single, ByVal g As Graphics, ByVal btm As Bitmap)
        Dim Y1 As Single, Y2 As Single
        Dim Sc As Integer, R As Integer, i As Integer
        Dim PenV As Pen
        Dim strVal As String, WellList() As String
        Dim SetIndex As Integer
        Dim X1 As Single, X2 As Single, TFirst As Single

        SetIndex = GetSetIndex() : If SetIndex = -1 Or Temperature.Length < 11 Then Exit Sub
        Dim Wells As String = SetsWells(SetIndex).Substring(1, SetsWells(SetIndex).Length - 2)
        Dim TSpan As Single
        Dim Xn As Single, Yn As Single
        WellList = Wells.Split(":"c) : strVal = ""
        PenV = New Pen(Color.Red, 1)

        Sc = 994 'Picture 1 X value
        R = 633 'Picture 1 Y value
        TFirst = Temperature(1)
        TSpan = Temperature(Temperature.GetUpperBound(0) - 10)

        If Xrange = 0 Then
            Try
                Xrange = Abs(CSng(InputBox("Enter the maximum temperature range." & vbCrLf & "i.e. 0.12 for control value +/- 0.12 degress.", "Temperature range", "0.12")))
            Catch ex As Exception
                Try
                    Xrange = Abs(CSng(InputBox("The value most be a number if you make a mistake this time the defualt value will be used." & vbCrLf & "Enter the maximum temperature range." & vbCrLf & "i.e. 0.12 for control value +/- 0.12 degress.", "Temperature range input error", "0.12")))
                Catch ey As Exception
                    Xrange = 0.12
                End Try
            End Try
        End If

        If Yrange = 0 Then
            Try
                Yrange = Abs(CSng(InputBox("Enter the maximum vertical range (dF/dT)." & vbCrLf & "i.e. 2 for control value +/- 120 units.", "Temperature range", "2")))
            Catch ex As Exception
                Try
                    Yrange = Abs(CSng(InputBox("The value most be a number, if you make a mistake this time the defualt value will be used." & vbCrLf & "Enter the maximum vertical range (dF/dT)." & vbCrLf & "i.e. 2 for control value +/- 2 units.", "Temperature range", "2")))
                Catch ey As Exception
                    Yrange = 10
                End Try
            End Try
            Yrange = (Yrange * 570) / 100
        End If

        Y1 = dfdtC - Yrange
        Y2 = dfdtC + Yrange
        X1 = tempC - Xrange
        X2 = tempC + Xrange

        TSpan -= TFirst

        g.DrawRectangle(PenV, Sc / TSpan * (X1 - TFirst), R - (Y2 * sngScale), Sc / TSpan * Xrange * 2, Yrange * sngScale * 2)
        PenV.Dispose()
        pbMeltCurve.Image = btm

        Select Case MsgBox("Do you want to produce a set containing these peaks?", MsgBoxStyle.YesNoCancel, "Curve select")
            Case MsgBoxResult.Cancel
                Exit Sub
            Case MsgBoxResult.Yes
                ' The Yes and No branches set the shoulder flag here in place of the peak flag.
                bSelectShoulders = False : bSelectJob = False
            Case MsgBoxResult.No
                bSelectShoulders = True : bSelectJob = True
                Exit Sub
        End Select

        Dim Well As String

        For Each Well In WellList
            R = CInt(Well) - 1
            i = 0
            Do
                ' Shoulder slots 0 to 5 of the row are compared as stored; unlike peaks, they are
                ' not shifted toward X.
                Xn = ssX(R, i)
                Yn = ssY(R, i)
                If Xn > X1 And Xn < X2 Then
                    If Yn > Y1 And Yn < Y2 Then
                        strVal = strVal & Well & ":"
                        Exit Do
                    End If
                End If
                i += 1
            Loop Until i > 5
        Next

        new_set(strVal, "-1", Xrange, Yrange)
    End Sub

    ''' <summary>
    ''' Merges the peak test of CreatePeakSet and the shoulder test of ShoulderSet over the same
    ''' window. A well that passes either test goes into the new set once.
    ''' </summary>
    Private Sub PeakShoulderSet(ByVal tempC As Single, ByVal dfdtC As Single, ByVal Xrange As Single, ByVal Yrange As Single, ByVal g As Graphics, ByVal btm As Bitmap)
        Dim Y1 As Single, Y2 As Single
        Dim Sc As Integer, R As Integer, i As Integer, all As Integer
        Dim PenV As Pen
        Dim X As Single
        Dim strVal As String, WellList() As String, iLast As Integer
        Dim SetIndex As Integer
        Dim X1 As Single, X2 As Single, TFirst As Single
        SetIndex = GetSetIndex() : If SetIndex = -1 Or Temperature.Length < 11 Then Exit Sub

        Dim Wells As String = SetsWells(SetIndex).Substring(1, SetsWells(SetIndex).Length - 2)
        Dim TSpan As Single
        Dim Xn As Single, Yn As Single
        WellList = Wells.Split(":"c) : strVal = ""
        PenV = New Pen(Color.Red, 1)

        Sc = 994 'Picture 1 X value
        R = 633 'Picture 1 Y value
        TFirst = Temperature(1)
        TSpan = Temperature(Temperature.GetUpperBound(0) - 10)

        If Xrange = 0 Then
            Try
                Xrange = Abs(CSng(InputBox("Enter the maximum temperature range." & vbCrLf & "i.e. 0.12 for control value +/- 0.12 degress.", "Temperature range", "0.12")))
            Catch ex As Exception
                Try
                    Xrange = Abs(CSng(InputBox("The value most be a number if you make a mistake this time the defualt value will be used." & vbCrLf & "Enter the maximum temperature range." & vbCrLf & "i.e. 0.12 for control value +/- 0.12 degress.", "Temperature range input error", "0.12")))
                Catch ey As Exception
                    Xrange = 0.12
                End Try
            End Try
        End If

        If Yrange = 0 Then
            Try
                ' The first prompt here offers 10 as its default, while the retry prompt offers 2.
                ' Either value is scaled by 5.7 afterwards.
                Yrange = Abs(CSng(InputBox("Enter the maximum vertical range (dF/dT)." & vbCrLf & "i.e. 2 for control value +/- 2 units.", "Temperature range", "10")))
            Catch ex As Exception
                Try
                    Yrange = Abs(CSng(InputBox("The value most be a number, if you make a mistake this time the defualt value will be used." & vbCrLf & "Enter the maximum vertical range (dF/dT)." & vbCrLf & "i.e. 2 for control value +/- 2 units.", "Temperature range", "2")))
                Catch ey As Exception
                    Yrange = 10
                End Try
            End Try
            Yrange = (Yrange * 570) / 100
        End If

        Y1 = dfdtC - Yrange
        Y2 = dfdtC + Yrange
        X1 = tempC - Xrange
        X2 = tempC + Xrange

        TSpan -= TFirst

        g.DrawRectangle(PenV, Sc / TSpan * (X1 - TFirst), R - (Y2 * sngScale), Sc / TSpan * Xrange * 2, Yrange * sngScale * 2)
        PenV.Dispose()
        pbMeltCurve.Image = btm

        Select Case MsgBox("Do you want to produce a set containing these peaks?", MsgBoxStyle.YesNoCancel, "Curve select")
            Case MsgBoxResult.Cancel
                Exit Sub
            Case MsgBoxResult.Yes
                bSelectPeaksShoulders = False : bSelectJob = False
            Case MsgBoxResult.No
                bSelectPeaksShoulders = True : bSelectJob = True
                Exit Sub
        End Select

        iLast = WellList.GetUpperBound(0)

        Dim Well As String, Xmad() As Single, Ymad() As Single

        ReDim Xmad(iLast), Ymad(iLast)

        all = 0
        For Each Well In WellList
            Xmad(all) = sTF(6, 0, CInt(Well) - 1)
            Ymad(all) = sTF(6, 1, CInt(Well) - 1)
            all += 1
        Next

        StatsMAD(Xmad, Ymad, 0, Nothing, Nothing, False, SetIndex)
        X = sngAveX

        For Each Well In WellList
            R = CInt(Well) - 1
            i = 0
            Do
                ' Peaks are aligned to X exactly as in CreatePeakSet before the window test.
                Xn = sTF(i, 0, R) - (sTF(6, 0, R) - X)
                Yn = sTF(i, 1, R)
                If Xn > X1 And Xn < X2 Then
                    If Yn > Y1 And Yn < Y2 Then
                        strVal = strVal & Well & ":"
                        Exit Do
                    End If
                End If
                i += 1
            Loop Until i > 5
        Next

        ' Runs the shoulder test after the peak test. A well that passes both is left in strVal
        ' once, at the end of the list.
        For Each Well In WellList
            R = CInt(Well) - 1
            i = 0
            Do
                Xn = ssX(R, i)
                Yn = ssY(R, i)
                If Xn > X1 And Xn < X2 Then
                    If Yn > Y1 And Yn < Y2 Then
                        ' Drops the well's entry left by the peak loop before the well is added
                        ' again here; the leading colon lets the first entry match too.
                        strVal = (":" & strVal).Replace(":" & Well & ":", ":").Substring(1)
                        strVal = strVal & Well & ":"
                        Exit Do
                    End If
                End If
                i += 1
            Loop Until i > 5
        Next

        new_set(strVal, "-1", Xrange, Yrange)
    End Sub

    ''' <summary>
    ''' Builds a set of wells whose aligned peaks in slots 4 down to 0 all match the control well's.
    ''' ControlID is the control's position within the set's well list, not its well number. When
    ''' both ranges are zero, the bands come from StatsMAD; otherwise they are fixed bands around
    ''' the control's peaks.
    ''' </summary>
    Private Sub ProduceSet(ByVal SetIndex As Integer, ByVal ControlID As Integer, ByVal Xrange As Single, ByVal Yrange As Single)
        If SetIndex = -1 Or Temperature.Length < 11 Then Exit Sub
        Dim ConID As Integer, Pos As Integer, all As Integer
        Dim strVal As String, WellList() As String, Target As Integer
        Dim TFirst As Single, TSpan As Single
        Dim dXn() As Single, Xn As Single, dYn() As Single, Yn As Single, X As Single

        Dim Well As String
        Dim InX As String, InY As String

        TFirst = Temperature(1)
        TSpan = Temperature(Temperature.GetUpperBound(0) - 10)
        TSpan -= TFirst

        Dim Wells As String = SetsWells(SetIndex).Substring(1, SetsWells(SetIndex).Length - 2)
        Dim Output() As String
        WellList = Wells.Split(":"c)
        Pos = WellList.GetUpperBound(0)
        ' For a set ":5:8:11:" and a ControlID of 1, ConID becomes well 8.
        ConID = CInt(WellList(ControlID))
        ReDim dXn(Pos), dYn(Pos), Output(Pos)

        all = 0
        For Each Well In WellList
            ' Each result line starts with the well's name and a tab. The slot results are
            ' appended after it, and the final test only searches for "Out".
            Output(all) &= SetsWellName(CInt(Well) - 1) & vbTab
            all += 1
        Next

        Array.Clear(dXn, 0, dXn.Length) : Array.Clear(dYn, 0, dYn.Length)

        all = 0
        For Each Well In WellList
            dXn(all) = sTF(6, 0, CInt(Well) - 1)
            dYn(all) = sTF(6, 1, CInt(Well) - 1)
            all += 1
        Next

        StatsMAD(dXn, dYn, 0, Xn, Yn, False, SetIndex)
        ' Target counts from 4 down to 0, so five peak slots are checked; slot 6 is used only as
        ' the alignment reference.
        X = sngAveX : Target = 4

        Do
            Array.Clear(dXn, 0, dXn.Length) : Array.Clear(dYn, 0, dYn.Length)
            all = 0
            For Each Well In WellList
                ' Peaks are shifted toward X in the same way as in CreatePeakSet.
                dXn(all) = sTF(Target, 0, CInt(Well) - 1) - (sTF(6, 0, CInt(Well) - 1) - X)
                dYn(all) = sTF(Target, 1, CInt(Well) - 1)
                all += 1
            Next

            ' Xn and Yn are reset to 0 at the end of each pass, so from the second pass on they
            ' hold just the control's aligned peak for this slot.
            Xn += (sTF(Target, 0, ConID - 1) - (sTF(6, 0, ConID - 1) - X))
            Yn += sTF(Target, 1, CInt(ConID) - 1)

            ' With both ranges zero, the band limits sXm, sXp, sYm and sYp are left to StatsMAD,
            ' which works from this slot's values across all wells. Otherwise the band is centred
            ' on the control's peak.
            If Xrange = 0 And Yrange = 0 Then
                StatsMAD(dXn, dYn, 0, Xn, Yn, False, SetIndex)
            Else
                sngAveX = Xn : sngAveY = Yn
                ' A control with no peak in this slot aligns below TFirst, so the X band is
                ' centred on zero instead of on the control.
                If sngAveX < TFirst Then
                    sXm = -Xrange : sXp = Xrange : sYp = Xrange : sYm = -Xrange
                Else
                    sXm = Xn - Xrange : sXp = Xn + Xrange : sYm = Yn - Yrange : sYp = Yn + Yrange
                End If
            End If
            Xn = 0 : Yn = 0 : all = 0

            If Target <> 5 Then
                For Each Well In WellList
                    ' A raw X of 0 marks an empty slot. It is kept at 0 rather than shifted, so an
                    ' empty slot matches a zero-centred band.
                    If sTF(Target, 0, CInt(Well) - 1) = 0 Then
                        dXn(all) = 0
                    Else
                        dXn(all) = sTF(Target, 0, CInt(Well) - 1) - (sTF(6, 0, CInt(Well) - 1) - X)
                    End If
                    dYn(all) = sTF(Target, 1, CInt(Well) - 1)

                    ' These band tests include the edges, whereas the window tests in the
                    ' selection methods exclude them.
                    If dXn(all) >= sXm And dXn(all) <= sXp Then
                        InX = "In"
                    Else
                        InX = "Out"
                    End If
                    If dYn(all) >= sYm And dYn(all) <= sYp Then
                        InY = "In"
                    Else
                        InY = "Out"
                    End If
                    ' Each slot appends two words, such as "InOut", so five slots give ten words
                    ' after the name.
                    Output(all) = Output(all) & InX & InY
                    all += 1
                Next
            End If
            Target -= 1
        Loop Until Target < 0

        Dim strWell As String : strVal = ""

        ' A well joins the new set only if none of its slot tests produced "Out".
        For all = 0 To Output.GetUpperBound(0)
            strWell = WellList(all) & ":"
            If Output(all) <> "" Then
                If Output(all).IndexOf("Out") = -1 Then
                    strVal &= strWell
                End If
            End If
        Next

        ' The control's well number, not its position, is passed, and new_set stores it as the new
        ' set's control.
        new_set(strVal, WellList(ControlID), Xrange, Yrange)
    End Sub

    ''' <summary>
    ''' Moves the wells listed in Subset (for example "3:7:") into the first set that is left empty,
    ''' then fills in that set's control, ranges, cutoffs, name and colour, and reloads the sets.
    ''' </summary>
    Private Sub new_set(ByVal Subset As String, ByVal ControlItem As String, ByVal Xrange As Single, ByVal Yrange As Single)
        If Subset = "" Then Exit Sub
        Dim SetID As Integer, Col As Integer, I As Integer
        ' Zero ranges fall back to 0.12 and 10 for the stored deviation.
        If Xrange = 0 Then Xrange = 0.12
        If Yrange = 0 Then Yrange = 10
        Dim Wells As String = Subset
        ' The trailing colon leaves an empty last entry, which only collapses any "::" into ":".
        Dim StrArr() As String = Wells.Split(":"c)
        For Each Subs As String In StrArr
            ' Sets 0 to 95 are all stripped of each moved well, from their wells, blanks and
            ' controls alike, so a moved well stays in no other set.
            For I = 0 To 95
                SetsWells(I) = SetsWells(I).Replace(":" & Subs & ":", ":")
                SetsBlank(I) = SetsBlank(I).Replace(":" & Subs & ":", ":")
                SetsControls(I) = SetsControls(I).Replace(":" & Subs & ":", ":")
                ' The first set whose three strings are down to a single ":" becomes the target. A
                ' set emptied by these removals also counts. If no set is empty, SetID stays 0.
                If SetID = 0 Then
                    If SetsWells(I).Length = 1 Then If SetsBlank(I).Length = 1 Then If SetsControls(I).Length = 1 Then SetID = I
                End If
            Next
        Next

        ' In a single-line If, every statement after Then depends on the test, so the control and
        ' both deviations are set only when a control was given.
        If ControlItem <> "-1" Then SetsControls(SetID) = ":" & ControlItem & ":" : SetsDeviation(SetID, 0) = Xrange : SetsDeviation(SetID, 1) = Yrange

        ' Restores the ":n:m:" form, with colons at both ends, that the other methods trim and
        ' split.
        SetsWells(SetID) = ":" & Subset
        ' Both cutoff values are copied from the set currently chosen in cboSets.
        SetsCutoff(SetID, 1) = SetsCutoff(GetSetIndex, 1) : SetsCutoff(SetID, 0) = SetsCutoff(GetSetIndex, 0)

        SetsName(SetID) = cboSets.Text & " subset (" & SetID.ToString & ")"
        ' CInt rounds, so every index from 0 to the upper bound can come up. With an upper bound
        ' of 10, a Rnd of 0.96 gives 9.6, which rounds to colour 10.
        Col = CInt(Rnd() * This_Colour.GetUpperBound(0)) : SetsColour(SetID) = This_Colour(Col)

        ' The automatic cycle waits while the plate setup is open, so it draws no set that has
        ' just given up its wells; it goes on if the cycle is still on afterwards.
        Dim bCycling As Boolean = tCycle.Enabled
        tCycle.Enabled = False
        Call GET_SET_Sets(False)
        tCycle.Enabled = bCycling And miAutoCycle.Checked
    End Sub

''' <summary>
''' Lets the user type a custom temperature stringency for the current set. It is stored in column 0
''' of XYfactor and passed on to Xtick only when the dialog returns OK.
''' </summary>
Private Sub miTC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTC.Click
    Try
        ' The current factor is shown as the dialog's starting text. The Using block disposes the
        ' dialog even when Exit Sub leaves early.
        Using IFResult As New Input_Form("Enter temperature stringency value", XYfactor(GetSetIndex(), 0).ToString, "Custom value", 10.0, 0.1, Input_Form.Value_Type.tSingle)
            IFResult.ShowDialog()
            If IFResult.DialogResult <> Windows.Forms.DialogResult.OK Then Exit Sub
            XYfactor(GetSetIndex(), 0) = IFResult.ToSingle
        End Using
        ' Any exception is swallowed here and in the preset handlers below, so a failed click
        ' changes nothing more.
        Xtick(sender)
    Catch ex As Exception
    End Try
End Sub

''' <summary>
''' Each preset writes a fixed temperature factor whose value is the name's digits divided by 10;
''' for example, miT45 stores 4.5. It then calls Xtick with the clicked item.
''' </summary>
Private Sub miT50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miT50.Click
    Try : XYfactor(GetSetIndex(), 0) = 5 : Xtick(sender) : Catch ex As Exception : End Try
End Sub

Private Sub miT45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miT45.Click
    Try : XYfactor(GetSetIndex(), 0) = 4.5 : Xtick(sender) : Catch ex As Exception : End Try
End Sub

Private Sub miT15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miT15.Click
    Try : XYfactor(GetSetIndex(), 0) = 1.5 : Xtick(sender) : Catch ex As Exception : End Try
End Sub

Private Sub miT20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miT20.Click
    Try : XYfactor(GetSetIndex(), 0) = 2 : Xtick(sender) : Catch ex As Exception : End Try
End Sub

Private Sub miT25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miT25.Click
    Try : XYfactor(GetSetIndex(), 0) = 2.5 : Xtick(sender) : Catch ex As Exception : End Try
End Sub

Private Sub miT30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miT30.Click
    Try : XYfactor(GetSetIndex(), 0) = 3 : Xtick(sender) : Catch ex As Exception : End Try
End Sub

Private Sub miT35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miT35.Click
    Try : XYfactor(GetSetIndex(), 0) = 3.5 : Xtick(sender) : Catch ex As Exception : End Try
End Sub

Private Sub miT40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miT40.Click
    Try : XYfactor(GetSetIndex(), 0) = 4 : Xtick(sender) : Catch ex As Exception : End Try
End Sub


''' <summary>
''' The miFT presets set column 1, the dF/dT factor, and call Ytick instead of Xtick.
''' </summary>
Private Sub miFT45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFT45.Click
    Try : XYfactor(GetSetIndex(), 1) = 4.5 : Ytick(sender) : Catch ex As Exception : End Try
End Sub

Private Sub miFT50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFT50.Click
    Try : XYfactor(GetSetIndex(), 1) = 5 : Ytick(sender) : Catch ex As Exception : End Try
End Sub

Private Sub miFT15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFT15.Click
    Try : XYfactor(GetSetIndex(), 1) = 1.5 : Ytick(sender) : Catch ex As Exception : End Try
End Sub

Private Sub miFT20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFT20.Click
    Try : XYfactor(GetSetIndex(), 1) = 2 : Ytick(sender) : Catch ex As Exception : End Try
End Sub

Private Sub miFT25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFT25.Click
    Try : XYfactor(GetSetIndex(), 1) = 2.5 : Ytick(sender) : Catch ex As Exception : End Try
End Sub

End Class
