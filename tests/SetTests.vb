Imports Xunit

Public Class SetTests

    ''' <summary>
    ''' A new set from a control well takes the wells whose peaks and troughs lie in the
    ''' ranges round the control's, records the control, and leaves the others in the old set.
    ''' </summary>
    <Fact>
    Public Sub SetFromACurveTakesTheMatchingWells()
        Dim frm As Melting_Curve = LoadedMain()
        OpenPlate(frm, PlaLine(0, ":1:2:3:4:5:6:7:8:17:", Color.Blue, 0))
        Answering(Sub() Invoke(frm, "ProduceSet", 0, 0, 0.12!, 11.4!), "OK", "Yes")
        Dim wells() As String = CType(GetField(frm, "SetsWells"), String())
        Assert.Equal(":17:", wells(0))
        Assert.Equal(":1:2:3:4:5:6:7:8:", wells(1))
        Assert.Equal(":1:", CType(GetField(frm, "SetsControls"), String())(1))
        Assert.Equal("Set 1 subset (1)", CType(GetField(frm, "SetsName"), String())(1))
    End Sub

    ''' <summary>
    ''' Choosing another set drops the highlight (here the 16th well of set 1), so
    ''' Selected curve... makes no set from a position in the old set.
    ''' </summary>
    <Fact>
    Public Sub SetFromACurveNeedsAHighlightInTheChosenSet()
        Dim frm As Melting_Curve = LoadedMain()
        OpenPlate(frm, PlaLine(0, ":1:2:3:4:5:6:7:8:17:18:19:20:21:22:23:24:", Color.Blue, 0) & PlaLine(1, ":9:10:11:12:13:14:15:16:", Color.Red, 0))
        For i As Integer = 1 To 16
            Invoke(GetField(frm, "btnNext"), "OnClick", EventArgs.Empty)
        Next
        Assert.Equal(15, GetField(frm, "iTick"))
        CType(GetField(frm, "cboSets"), ComboBox).SelectedIndex = 1
        Answering(Sub() CType(GetField(frm, "miCreateSet"), MenuItem).PerformClick(), "OK", "Yes")
        Dim wells() As String = CType(GetField(frm, "SetsWells"), String())
        Assert.Equal(":9:10:11:12:13:14:15:16:", wells(1))
        Assert.Equal(":", wells(2))
    End Sub

    ''' <summary>
    ''' After Selected peaks..., a press and a drag on the Peaks view draw the box on a copy
    ''' of the graph, with no click on the graph before; the copy a later move replaces is disposed.
    ''' A run of ten readings lets the box be drawn and released too.
    ''' </summary>
    <Fact>
    Public Sub BoxIsDrawnFromTheFirstPress()
        Dim frm As Melting_Curve = LoadedMain()
        OpenPlate(frm, PlaLine(0, ":1:2:3:4:5:6:7:8:", Color.Blue, 0))
        Invoke(GetField(frm, "btnStats"), "OnClick", EventArgs.Empty)
        CType(GetField(frm, "miPeaks"), MenuItem).PerformClick()
        Dim graph As PictureBox = CType(GetField(frm, "pbMeltCurve"), PictureBox)
        Invoke(graph, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
        Invoke(graph, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 200, 150, 0))
        Assert.True(CountColour(graph.Image, Color.Red) > CountColour(CType(GetField(frm, "btm"), Bitmap), Color.Red) + 100)
        Dim first As Image = graph.Image
        Invoke(graph, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 210, 160, 0))
        Assert.Throws(Of ArgumentException)(Function() first.Width)

        Dim unc As String = WriteRun(NewFolder())
        For Each file As String In {unc, IO.Path.ChangeExtension(unc, ".tem")}
            IO.File.WriteAllLines(file, IO.File.ReadAllLines(file).Take(10))
        Next
        SetField(frm, "DataFileName", unc)
        Invoke(frm, "MRun", True)
        CType(GetField(frm, "miPeaks"), MenuItem).PerformClick()
        Invoke(graph, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
        Invoke(graph, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 200, 150, 0))
    End Sub

    ''' <summary>
    ''' A box drawn round the secondary peaks of wells 17-24, answered Yes, makes a set of
    ''' just those wells.
    ''' </summary>
    <Fact>
    Public Sub SetFromABoxTakesTheWellsWithPeaksInIt()
        Dim frm As Melting_Curve = LoadedMain()
        OpenPlate(frm, PlaLine(0, ":1:2:3:4:5:6:7:8:17:18:19:20:21:22:23:24:", Color.Blue, 0))
        Dim sTF(,,) As Single = CType(GetField(frm, "sTF"), Single(,,))
        ' Peaks are compared with each well's end of melt lined up on the set's median, here well 1's.
        Dim centre As Single = sTF(3, 0, 16) - (sTF(6, 0, 16) - sTF(6, 0, 0))
        Dim g As Graphics = Nothing
        Dim btm As Bitmap = Canvas(g)
        Answering(Sub() Invoke(frm, "CreatePeakSet", centre, sTF(3, 1, 16), 0.5!, 20.0!, g, btm), "Yes", "OK")
        Dim wells() As String = CType(GetField(frm, "SetsWells"), String())
        Assert.Equal(":1:2:3:4:5:6:7:8:", wells(0))
        Assert.Equal(":17:18:19:20:21:22:23:24:", wells(1))

        ' In that set, a well whose peak and shoulder both lie in the box joins a new
        ' peaks-and-shoulders set once.
        Dim sets As ComboBox = CType(GetField(frm, "cboSets"), ComboBox)
        sets.SelectedIndex = sets.Items.IndexOf("Set 1 subset (1)")
        CType(GetField(frm, "ssX"), Single(,))(16, 0) = sTF(3, 0, 16)
        CType(GetField(frm, "ssY"), Single(,))(16, 0) = sTF(3, 1, 16)
        ' The canvas drawn on before was shown on the graph, and a redraw has disposed it.
        btm = Canvas(g)
        Answering(Sub() Invoke(frm, "PeakShoulderSet", sTF(3, 0, 16), sTF(3, 1, 16), 0.5!, 20.0!, g, btm), "Yes", "OK")
        Assert.Equal(":18:19:20:21:22:23:24:17:", CType(GetField(frm, "SetsWells"), String())(2))
    End Sub

    ''' <summary>
    ''' A box that takes every well of the set on the Peaks view while the automatic
    ''' cycle runs makes the new set; the cycle waits while the plate setup is open and goes on after.
    ''' </summary>
    <Fact>
    Public Sub BoxTakingTheWholeSetWhileCycling()
        Dim frm As Melting_Curve = LoadedMain()
        OpenPlate(frm, PlaLine(0, ":17:18:19:20:21:22:23:24:", Color.Blue, 0))
        Invoke(GetField(frm, "btnStats"), "OnClick", EventArgs.Empty)
        CType(GetField(frm, "miAutoCycle"), MenuItem).Checked = True
        Dim cycle As Timer = CType(GetField(frm, "tCycle"), Timer)
        cycle.Interval = 1
        cycle.Enabled = True
        Dim sTF(,,) As Single = CType(GetField(frm, "sTF"), Single(,,))
        Dim g As Graphics = Nothing
        Dim btm As Bitmap = Canvas(g)
        Answering(Sub() Invoke(frm, "CreatePeakSet", sTF(3, 0, 16), sTF(3, 1, 16), 0.5!, 20.0!, g, btm), "Yes", "OK")
        Assert.Equal(":17:18:19:20:21:22:23:24:", CType(GetField(frm, "SetsWells"), String())(1))
        Assert.True(cycle.Enabled)
        cycle.Enabled = False
    End Sub

End Class
