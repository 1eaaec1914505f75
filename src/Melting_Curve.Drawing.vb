' Draws melting curves for one set of wells onto a 994 by 633 plot, and rearranges the per-well
' peak table that two of the plots align on. Each Draw overload turns a set index (passed in, or
' found from the combo box text through GetSetIndex) into well numbers, scales the axes through
' X_Y_Scale, draws two red cutoff lines and then joins consecutive MeltData readings for each
' well. The two overloads that take a Graphics first gather each well's slot-6 values from sTF,
' pass them to StatsMAD, and then shift each curve sideways by its slot-6 temperature minus
' sngAveX. Standardise_Array is what moves each well's values into slot 6 of sTF, which those
' overloads read.
Option Strict On
Partial Public Class Melting_Curve
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Draws the set's curves straight onto the given bitmap, with no horizontal alignment, and
    ''' returns that same bitmap object.
    ''' </summary>
    Private Function Draw(ByVal btm As Bitmap, ByVal SetIndex As Integer) As Bitmap
        Try
            Dim i As Integer
            Dim j As Integer
            Dim Well() As String
            Dim well1 As String
            Dim Cutoffs() As Single
            Dim g As Graphics
            Dim p2 As Pen
            Dim pgHeight As Integer
            Dim h As Integer
            Dim firstTemperature As Single
            Dim lastTemperature As Single
            Dim pgWidth As Integer
            ' Last row index of MeltData; rows are readings and columns are wells, and Temperature
            ' is indexed by the same reading number.
            h = MeltData.GetUpperBound(0)
            'Determine first and last temperature readings so the graph fits properly
            pgWidth = 994
            pgHeight = 633
            firstTemperature = Temperature(1)
            ' After the next line this holds the temperature span plotted, not a temperature: with
            ' readings 60 at index 1 and 95 at the end point it becomes 35.
            lastTemperature = Temperature(Temperature.GetUpperBound(0) - 10)
            lastTemperature = lastTemperature - firstTemperature

            ' -1 means no set, so the bitmap comes back untouched.
            If SetIndex = -1 Then Return btm
            Cutoffs = Get_Cutoff_Set(SetIndex)
            ' The Graphics is made here from the bitmap and so is disposed below, unlike the
            ' overloads that receive one.
            g = Graphics.FromImage(btm)
            p2 = New Pen(SetsColour(SetIndex), 1)
            ' The first and last characters of the set's well string are dropped and the rest
            ' split on colons, so a string such as "(3:5:12)" gives wells 3, 5 and 12.
            Well = SetsWells(SetIndex).Substring(1, SetsWells(SetIndex).Length - 2).Split(":"c)
            X_Y_Scale(g, lastTemperature, firstTemperature)
            Dim pRed As New Pen(Color.Red, 1)

            ' Horizontal line at the cutoff height; y is flipped because screen y grows downward,
            ' so with sngScale 2 and a cutoff of 100 it sits at 633 - 200 = 433.
            g.DrawLine(pRed, 0, pgHeight - (Cutoffs(1) * sngScale), pgWidth, pgHeight - (Cutoffs(1) * sngScale))
            ' Vertical line at the cutoff temperature, mapped with the same x rule as the curves:
            ' with first 60 and span 35, a cutoff of 77.5 lands at 994 / 35 * 17.5 = 497,
            ' mid-width.
            g.DrawLine(pRed, pgWidth / lastTemperature * (Cutoffs(0) - firstTemperature), pgHeight, pgWidth / lastTemperature * (Cutoffs(0) - firstTemperature), 0)
            For Each well1 In Well
                ' Well numbers are 1-based, while MeltData columns are 0-based.
                j = CInt(well1) - 1
                ' Each step draws one segment from reading i to i + 1, so the last ten readings
                ' are left out of the curve.
                For i = 0 To h - 10
                    g.DrawLine(p2, pgWidth / lastTemperature * (Temperature(i) - firstTemperature), pgHeight - (MeltData(i, j) * sngScale), pgWidth / lastTemperature * (Temperature(i + 1) - firstTemperature), pgHeight - (MeltData(i + 1, j) * sngScale))
                Next
            Next

            ' Only the objects created in this method are disposed; the bitmap belongs to the
            ' caller.
            g.Dispose() : p2.Dispose() : pRed.Dispose()
            Return btm
        Catch ex As Exception

        End Try
        ' Any exception is swallowed and the bitmap is returned as far as it was drawn.
        Return btm
    End Function

    ''' <summary>
    ''' Draws onto a Graphics supplied by the caller and aligns every curve on the mean peak
    ''' position; the bitmap is only handed back.
    ''' </summary>
    Private Function Draw(ByVal g As Graphics, ByVal btm As Bitmap, ByVal SetIndex As Integer) As Bitmap
        Try
            Dim i As Integer
            Dim j As Integer
            Dim k As Integer
            Dim Well() As String
            Dim well1 As String
            Dim Cutoffs() As Single
            Dim p2 As Pen
            Dim pgHeight As Integer
            Dim h As Integer
            Dim firstTemperature As Single
            Dim lastTemperature As Single
            Dim pgWidth As Integer
            h = MeltData.GetUpperBound(0)
            'Determine first and last temperature readings so the graph fits properly
            pgWidth = 994
            pgHeight = 633
            firstTemperature = Temperature(1)
            lastTemperature = Temperature(Temperature.GetUpperBound(0) - 10)
            lastTemperature = lastTemperature - firstTemperature

            If SetIndex = -1 Then Return btm
            Cutoffs = Get_Cutoff_Set(SetIndex)
            X_Y_Scale(g, lastTemperature, firstTemperature)
            Well = SetsWells(SetIndex).Substring(1, SetsWells(SetIndex).Length - 2).Split(":"c)

            k = Well.GetUpperBound(0)

            ' Sized k, the upper bound, so there is exactly one entry per well in the set.
            Dim peakTemperature(k) As Single
            Dim peakHeight(k) As Single
            j = 0
            For Each well1 In Well
                peakTemperature(j) = sTF(6, 0, CInt(well1) - 1)
                peakHeight(j) = sTF(6, 1, CInt(well1) - 1)
                j = j + 1
            Next
            ' The curve shift below reads sngAveX after this call on these same peak temperatures
            ' and heights.
            StatsMAD(peakTemperature, peakHeight, 0, 0, 0, False, SetIndex)

            p2 = New Pen(SetsColour(SetIndex), 1)
            Dim pRed As New Pen(Color.Red, 1)
            g.DrawLine(pRed, 0, pgHeight - (Cutoffs(1) * sngScale), pgWidth, pgHeight - (Cutoffs(1) * sngScale))
            g.DrawLine(pRed, pgWidth / lastTemperature * (Cutoffs(0) - firstTemperature), pgHeight, pgWidth / lastTemperature * (Cutoffs(0) - firstTemperature), 0)

            For Each well1 In Well
                j = CInt(well1) - 1
                For i = 0 To h - 10
                    ' Each curve moves left by its own peak temperature minus sngAveX: a well
                    ' peaking at 82 with sngAveX at 80 is drawn 2 degrees further left, so peaks
                    ' line up.
                    g.DrawLine(p2, pgWidth / lastTemperature * (Temperature(i) - firstTemperature - (sTF(6, 0, j) - sngAveX)), pgHeight - (MeltData(i, j) * sngScale), pgWidth / lastTemperature * (Temperature(i + 1) - firstTemperature - (sTF(6, 0, j) - sngAveX)), pgHeight - (MeltData(i + 1, j) * sngScale))
                Next
            Next

            ' The Graphics is not disposed here because it was passed in by the caller.
            p2.Dispose() : pRed.Dispose()
            Return btm
        Catch ex As Exception
            Return btm
        End Try
    End Function

    ''' <summary>
    ''' Same aligned drawing as the overload above, but the set comes from the combo box and the
    ''' result is True when drawing finished, False for no matching set or any exception.
    ''' </summary>
    Private Function Draw(ByVal g As Graphics, ByVal btm As Bitmap) As Boolean
        Try
            Dim i As Integer
            Dim j As Integer
            Dim k As Integer
            Dim Well() As String
            Dim well1 As String
            Dim Cutoffs() As Single
            Dim p2 As Pen
            Dim pgHeight As Integer
            Dim h As Integer
            Dim SetIndex As Integer
            Dim firstTemperature As Single
            Dim lastTemperature As Single
            Dim pgWidth As Integer
            h = MeltData.GetUpperBound(0)
            'Determine first and last temperature readings so the graph fits properly
            pgWidth = 994
            pgHeight = 633
            ' Looks up the combo box text among the set names; -1 when it matches none.
            SetIndex = GetSetIndex()
            firstTemperature = Temperature(1)
            lastTemperature = Temperature(Temperature.GetUpperBound(0) - 10)
            lastTemperature = lastTemperature - firstTemperature

            If SetIndex = -1 Then Return False
            Cutoffs = Get_Cutoff_Set(SetIndex)
            X_Y_Scale(g, lastTemperature, firstTemperature)
            Well = SetsWells(SetIndex).Substring(1, SetsWells(SetIndex).Length - 2).Split(":"c)

            k = Well.GetUpperBound(0)

            Dim peakTemperature(k) As Single
            Dim peakHeight(k) As Single
            j = 0
            For Each well1 In Well
                peakTemperature(j) = sTF(6, 0, CInt(well1) - 1)
                peakHeight(j) = sTF(6, 1, CInt(well1) - 1)
                j = j + 1
            Next
            StatsMAD(peakTemperature, peakHeight, 0, 0, 0, False, SetIndex)

            p2 = New Pen(SetsColour(SetIndex), 1)
            Dim pRed As New Pen(Color.Red, 1)
            g.DrawLine(pRed, 0, pgHeight - (Cutoffs(1) * sngScale), pgWidth, pgHeight - (Cutoffs(1) * sngScale))
            g.DrawLine(pRed, pgWidth / lastTemperature * (Cutoffs(0) - firstTemperature), pgHeight, pgWidth / lastTemperature * (Cutoffs(0) - firstTemperature), 0)

            For Each well1 In Well
                j = CInt(well1) - 1
                For i = 0 To h - 10
                    g.DrawLine(p2, pgWidth / lastTemperature * (Temperature(i) - firstTemperature - (sTF(6, 0, j) - sngAveX)), pgHeight - (MeltData(i, j) * sngScale), pgWidth / lastTemperature * (Temperature(i + 1) - firstTemperature - (sTF(6, 0, j) - sngAveX)), pgHeight - (MeltData(i + 1, j) * sngScale))
                Next
            Next

            p2.Dispose() : pRed.Dispose()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' For each of the 96 wells, right-aligns the filled slots of sTF so the matched slot ends in
    ''' slot 6, and records in PeakCount how many slots were kept.
    ''' </summary>
    Private Sub Standardise_Array()
        Dim TempTF(6, 1, 95) As Single
        Dim i As Integer
        ' Array assignment copies the reference, so TempTF and sTF are the same array; the
        ' branches below still work because they write from slot 6 downward and each source slot
        ' is read before it is overwritten.
        TempTF = sTF
        For i = 0 To 95
            ' Reset first so every well ends with a count from one of the branches below.
            PeakCount(i) = 0
            ' Slots are tested from 1 upward for a non-zero column 0 with a zero column 1; the
            ' first match k moves slots 0 to k into slots 6 - k to 6 and sets PeakCount to k + 1.
            ' For example, a match at slot 2 moves slots 0, 1, 2 to 4, 5, 6 and gives a count of
            ' 3.
            If TempTF(1, 0, i) <> 0 And TempTF(1, 1, i) = 0 Then
                'only single peak curve
                sTF(6, 0, i) = TempTF(1, 0, i)
                sTF(6, 1, i) = TempTF(1, 1, i)
                sTF(5, 0, i) = TempTF(0, 0, i)
                sTF(5, 1, i) = TempTF(0, 1, i)
                sTF(4, 0, i) = 0
                sTF(4, 1, i) = 0
                sTF(3, 0, i) = 0
                sTF(3, 1, i) = 0
                sTF(2, 0, i) = 0
                sTF(2, 1, i) = 0
                sTF(1, 0, i) = 0
                sTF(1, 1, i) = 0
                sTF(0, 0, i) = 0
                sTF(0, 1, i) = 0
                PeakCount(i) = 2
                'only two peak curve
            ElseIf TempTF(2, 0, i) <> 0 And TempTF(2, 1, i) = 0 Then
                sTF(6, 0, i) = TempTF(2, 0, i)
                sTF(6, 1, i) = TempTF(2, 1, i)
                sTF(5, 0, i) = TempTF(1, 0, i)
                sTF(5, 1, i) = TempTF(1, 1, i)
                sTF(4, 0, i) = TempTF(0, 0, i)
                sTF(4, 1, i) = TempTF(0, 1, i)
                sTF(3, 0, i) = 0
                sTF(3, 1, i) = 0
                sTF(2, 0, i) = 0
                sTF(2, 1, i) = 0
                sTF(1, 0, i) = 0
                sTF(1, 1, i) = 0
                sTF(0, 0, i) = 0
                sTF(0, 1, i) = 0
                PeakCount(i) = 3
            ElseIf TempTF(3, 0, i) <> 0 And TempTF(3, 1, i) = 0 Then
                sTF(6, 0, i) = TempTF(3, 0, i)
                sTF(6, 1, i) = TempTF(3, 1, i)
                sTF(5, 0, i) = TempTF(2, 0, i)
                sTF(5, 1, i) = TempTF(2, 1, i)
                sTF(4, 0, i) = TempTF(1, 0, i)
                sTF(4, 1, i) = TempTF(1, 1, i)
                sTF(3, 0, i) = TempTF(0, 0, i)
                sTF(3, 1, i) = TempTF(0, 1, i)
                sTF(2, 0, i) = 0
                sTF(2, 1, i) = 0
                sTF(1, 0, i) = 0
                sTF(1, 1, i) = 0
                sTF(0, 0, i) = 0
                sTF(0, 1, i) = 0
                PeakCount(i) = 4
            ElseIf TempTF(4, 0, i) <> 0 And TempTF(4, 1, i) = 0 Then
                sTF(6, 0, i) = TempTF(4, 0, i)
                sTF(6, 1, i) = TempTF(4, 1, i)
                sTF(5, 0, i) = TempTF(3, 0, i)
                sTF(5, 1, i) = TempTF(3, 1, i)
                sTF(4, 0, i) = TempTF(2, 0, i)
                sTF(4, 1, i) = TempTF(2, 1, i)
                sTF(3, 0, i) = TempTF(1, 0, i)
                sTF(3, 1, i) = TempTF(1, 1, i)
                sTF(2, 0, i) = TempTF(0, 0, i)
                sTF(2, 1, i) = TempTF(0, 1, i)
                sTF(1, 0, i) = 0
                sTF(1, 1, i) = 0
                sTF(0, 0, i) = 0
                sTF(0, 1, i) = 0
                PeakCount(i) = 5
            ElseIf TempTF(5, 0, i) <> 0 And TempTF(5, 1, i) = 0 Then
                sTF(6, 0, i) = TempTF(5, 0, i)
                sTF(6, 1, i) = TempTF(5, 1, i)
                sTF(5, 0, i) = TempTF(4, 0, i)
                sTF(5, 1, i) = TempTF(4, 1, i)
                sTF(4, 0, i) = TempTF(3, 0, i)
                sTF(4, 1, i) = TempTF(3, 1, i)
                sTF(3, 0, i) = TempTF(2, 0, i)
                sTF(3, 1, i) = TempTF(2, 1, i)
                sTF(2, 0, i) = TempTF(1, 0, i)
                sTF(2, 1, i) = TempTF(1, 1, i)
                sTF(1, 0, i) = TempTF(0, 0, i)
                sTF(1, 1, i) = TempTF(0, 1, i)
                sTF(0, 0, i) = 0
                sTF(0, 1, i) = 0
                PeakCount(i) = 6
                'more than 5 peak curve
            ElseIf TempTF(6, 0, i) <> 0 And TempTF(6, 1, i) = 0 Then
                ' Slot 6 matched, so every slot stays where it is and the count is 7.
                sTF(6, 0, i) = TempTF(6, 0, i)
                sTF(6, 1, i) = TempTF(6, 1, i)
                sTF(5, 0, i) = TempTF(5, 0, i)
                sTF(5, 1, i) = TempTF(5, 1, i)
                sTF(4, 0, i) = TempTF(4, 0, i)
                sTF(4, 1, i) = TempTF(4, 1, i)
                sTF(3, 0, i) = TempTF(3, 0, i)
                sTF(3, 1, i) = TempTF(3, 1, i)
                sTF(2, 0, i) = TempTF(2, 0, i)
                sTF(2, 1, i) = TempTF(2, 1, i)
                sTF(1, 0, i) = TempTF(1, 0, i)
                sTF(1, 1, i) = TempTF(1, 1, i)
                sTF(0, 0, i) = TempTF(0, 0, i)
                sTF(0, 1, i) = TempTF(0, 1, i)
                PeakCount(i) = 7
            Else
                'ignore unread and other values
                sTF(6, 0, i) = 0
                ' No slot from 1 to 6 matched, so all seven slots of the well are cleared and the
                ' Draw overloads read zeros for it.
                sTF(6, 1, i) = 0
                sTF(5, 0, i) = 0
                sTF(5, 1, i) = 0
                sTF(4, 0, i) = 0
                sTF(4, 1, i) = 0
                sTF(3, 0, i) = 0
                sTF(3, 1, i) = 0
                sTF(2, 0, i) = 0
                sTF(2, 1, i) = 0
                sTF(1, 0, i) = 0
                sTF(1, 1, i) = 0
                sTF(0, 0, i) = 0
                sTF(0, 1, i) = 0
                PeakCount(i) = 0
            End If
        Next
    End Sub
    ''' <summary>
    ''' Linear search over the 96 set names for the combo box text; the first match wins and -1
    ''' means none, which the Draw methods treat as nothing to draw.
    ''' </summary>
    Private Function GetSetIndex() As Integer
        Dim i As Integer
        Dim SelectedSet As String
        SelectedSet = cboSets.Text
        For i = 0 To 95
            If SelectedSet = SetsName(i) Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Same search as above for a name passed in; an empty name matches only a set whose name
    ''' equals it.
    ''' </summary>
    Private Function GetSetIndex(ByVal strSetName As String) As Integer
        Dim i As Integer
        For i = 0 To 95
            If strSetName = SetsName(i) Then
                Return i
            End If
        Next
        Return -1
    End Function
End Class
