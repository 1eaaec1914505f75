Imports Xunit

Public Class ViewTests

    Private Shared ReadOnly Green As Color = Color.FromArgb(255, 10, 160, 90)
    Private Shared ReadOnly Purple As Color = Color.FromArgb(255, 150, 40, 200)

    ''' <summary>The synthetic run with set 1 (wells 1-8) in green and set 3 (wells 9-16) in purple.</summary>
    Private Shared Function TwoSets() As Melting_Curve
        Dim frm As Melting_Curve = LoadedMain()
        OpenPlate(frm, PlaLine(0, ":1:2:3:4:5:6:7:8:", Green, 0) & PlaLine(2, ":9:10:11:12:13:14:15:16:", Purple, 0))
        Return frm
    End Function

    ''' <summary>
    ''' The raw, normalised and peak views draw the set chosen in the combo; the mouse wheel
    ''' and clicks on the graph move between sets and views.
    ''' </summary>
    <Fact>
    Public Sub ViewsDrawTheChosenSet()
        Dim frm As Melting_Curve = TwoSets()
        Dim sets As ComboBox = CType(GetField(frm, "cboSets"), ComboBox)
        Dim graph As PictureBox = CType(GetField(frm, "pbMeltCurve"), PictureBox)
        sets.SelectedIndex = 1
        Assert.Equal(2, Invoke(frm, "GetSetIndex"))
        Invoke(frm, "Draw")
        Assert.True(CountColour(graph.Image, Purple) > 500)
        Assert.Equal(0, CountColour(graph.Image, Green))
        Dim g As Graphics = Nothing
        Dim btm As Bitmap = Canvas(g)
        Assert.True(CBool(Invoke(frm, "Draw", g, btm)))
        Assert.True(CountColour(btm, Purple) > 500)
        btm = Canvas(g)
        Invoke(frm, "Create_Set", 2, False, g, btm)
        Assert.True(CountColour(btm, Color.Magenta) > 0)

        Invoke(frm, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, 120))
        Assert.Equal(0, Invoke(frm, "GetSetIndex"))
        Invoke(frm, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, 120))
        Assert.Equal(2, Invoke(frm, "GetSetIndex"))
        Invoke(graph, "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, 10, 10, 0))
        Assert.Equal("Stats", GetField(frm, "What_to_draw").ToString)
        Assert.True(CountColour(graph.Image, Color.Magenta) > 0)
    End Sub

    ''' <summary>A scale item sets the scale and is left the only one checked.</summary>
    <Fact>
    Public Sub ScaleItemSetsTheScale()
        Dim frm As Melting_Curve = NewMain()
        CType(GetField(frm, "miPointSix"), MenuItem).PerformClick()
        Assert.Equal(0.6!, GetField(frm, "sngScale"))
        Dim checkedItems = CType(GetField(frm, "miScale"), MenuItem).MenuItems.Cast(Of MenuItem).Where(Function(m) m.Checked)
        Assert.Equal({"0.6 x"}, checkedItems.Select(Function(m) m.Text))
    End Sub

    ''' <summary>
    ''' Next and Previous (clicked through OnClick, as the window is hidden) step through the
    ''' set's wells, wrapping at both ends; Reset shows the first well again.
    ''' </summary>
    <Fact>
    Public Sub CycleStepsThroughTheWells()
        Dim frm As Melting_Curve = LoadedMain()
        OpenPlate(frm, PlaLine(0, ":1:2:3:", Green, 0))
        Dim nextWell As Button = CType(GetField(frm, "btnNext"), Button)
        Dim previous As Button = CType(GetField(frm, "BtnPrevious"), Button)
        Dim ticks As New List(Of Integer)
        For Each b As Button In {nextWell, nextWell, nextWell, nextWell, previous, previous}
            Invoke(b, "OnClick", EventArgs.Empty)
            ticks.Add(CInt(GetField(frm, "iTick")))
        Next
        Assert.Equal({0, 1, 2, 0, 2, 1}, ticks)
        CType(GetField(frm, "miReset"), MenuItem).PerformClick()
        Assert.Equal(0, GetField(frm, "iTick"))
    End Sub

    ''' <summary>
    ''' The sets ticked in the overlay dialog come back from its SetsName and are drawn
    ''' over each other.
    ''' </summary>
    <Fact>
    Public Sub OverlayDrawsTheTickedSets()
        Dim frm As Melting_Curve = TwoSets()
        Dim dialog As frmMultiSet = Nothing
        Answering(Sub() CType(GetField(frm, "miMultiSets"), MenuItem).PerformClick(),
                  Sub(f As Form)
                      dialog = CType(f, frmMultiSet)
                      Dim list As CheckedListBox = CType(GetField(dialog, "chkLstSet"), CheckedListBox)
                      list.SetItemChecked(list.Items.IndexOf("Set 1"), True)
                      list.SetItemChecked(list.Items.IndexOf("Set 3"), True)
                      Click(dialog, "Draw")
                  End Sub)
        Assert.Equal({"Set 1", "Set 3"}, dialog.SetsName)
        Dim graph As PictureBox = CType(GetField(frm, "pbMeltCurve"), PictureBox)
        Assert.True(CountColour(graph.Image, Green) > 500)
        Assert.True(CountColour(graph.Image, Purple) > 500)
    End Sub

End Class
