Imports System.IO
Imports System.Reflection
Imports Xunit

Public Class PlateTests

    ''' <summary>
    ''' Plate setup > New opens the plate setup with 96 empty sets. In set 3 a click on A1
    ''' adds it and a second click takes it out, C on A2 toggles the rest of its column, and with
    ''' "Set blank" ticked a click on B1 makes it the blank. OK hands the sets and the well names
    ''' back to the main window.
    ''' </summary>
    <Fact>
    Public Sub NewPlateSetupTogglesWellsColumnsAndBlank()
        Dim frm As Melting_Curve = NewMain()
        Dim steps As New List(Of String)
        Answering(Sub() Invoke(frm, "GET_SET_Sets", True),
                  Sub(f As Form)
                      Dim ps As Plate_setup = CType(f, Plate_setup)
                      CType(GetField(ps, "cboSets"), ComboBox).SelectedIndex = 2
                      Dim a1 As Button = CType(GetField(ps, "btnA1"), Button)
                      a1.PerformClick()
                      steps.Add(ps.SetsWells(2))
                      a1.PerformClick()
                      steps.Add(ps.SetsWells(2))
                      Invoke(GetField(ps, "btnA2"), "OnKeyPress", New KeyPressEventArgs("c"c))
                      steps.Add(ps.SetsWells(2))
                      CType(GetField(ps, "chkBlank"), CheckBox).Checked = True
                      CType(GetField(ps, "btnB1"), Button).PerformClick()
                      ' A control's dF/dT deviation is typed in percent, as it is shown.
                      CType(GetField(ps, "chkControl"), CheckBox).Checked = True
                      CType(GetField(ps, "txtY"), TextBox).Text = "10"
                      CType(GetField(ps, "btnC1"), Button).PerformClick()
                      Click(ps, "OK")
                  End Sub)
        Assert.Equal({":1:", ":", ":10:11:12:13:14:15:16:"}, steps)
        Assert.Equal(":10:11:12:13:14:15:16:3:", CType(GetField(frm, "SetsWells"), String())(2))
        Assert.Equal(":2:", CType(GetField(frm, "SetsBlank"), String())(2))
        Assert.Equal(57.0!, CType(GetField(frm, "SetsDeviation"), Single(,))(2, 1))
        Dim names() As String = CType(GetField(frm, "SetsWellName"), String())
        Assert.Equal({"A1", "B1", "A2", "H12"}, {names(0), names(1), names(8), names(95)})
        Assert.Equal({"Set 3"}, CType(GetField(frm, "cboSets"), ComboBox).Items.Cast(Of String))
    End Sub

    ''' <summary>
    ''' Plate setup > View edits copies of the sets, so a new name and a new well (C5 = 35)
    ''' are dropped with Cancel.
    ''' </summary>
    <Fact>
    Public Sub ViewThenCancelKeepsThePlate()
        Dim frm As Melting_Curve = NewMain()
        Invoke(frm, "PlateSetUpOpen", PlaLine(0, ":1:2:", Color.Blue, 0))
        Dim edited As String = Nothing
        Answering(Sub() CType(GetField(frm, "mmPView"), MenuItem).PerformClick(),
                  Sub(f As Form)
                      CType(GetField(f, "txtName"), TextBox).Text = "AlphaX"
                      Invoke(GetField(f, "txtName"), "OnLostFocus", EventArgs.Empty)
                      CType(GetField(f, "btnC5"), Button).PerformClick()
                      edited = CType(f, Plate_setup).SetsName(0) & CType(f, Plate_setup).SetsWells(0)
                      Click(f, "Cancel")
                  End Sub)
        Assert.Equal("AlphaX:1:2:35:", edited)
        Assert.Equal("Set 1", CType(GetField(frm, "SetsName"), String())(0))
        Assert.Equal(":1:2:", CType(GetField(frm, "SetsWells"), String())(0))
    End Sub

    ''' <summary>
    ''' Plate setup > Clear empties every set and the plate file name and disables the views.
    ''' It empties the set combo too, so Previous, Next and Export > Current set (cancelled at its
    ''' dialog) reach none of the emptied sets, whose default names the plate used.
    ''' </summary>
    <Fact>
    Public Sub ClearEmptiesThePlate()
        Dim frm As Melting_Curve = LoadedMain()
        OpenPlate(frm, PlaLine(0, ":1:2:", Color.Blue, 0, ":3:", ":2:"))
        SetField(frm, "PlateFileName", "p.pla")
        Assert.True(CType(GetField(frm, "btnStats"), Button).Enabled)
        CType(GetField(frm, "mmPClear"), MenuItem).PerformClick()
        For Each name As String In {"SetsWells", "SetsBlank", "SetsControls"}
            Assert.All(CType(GetField(frm, name), String()), Sub(v) Assert.Equal(":", v))
        Next
        Assert.Equal("", GetField(frm, "PlateFileName"))
        For Each name As String In {"btnStats", "btnAdjust", "btnDraw", "cboSets"}
            Assert.False(CType(GetField(frm, name), Control).Enabled, name)
        Next
        Assert.Equal("", CType(GetField(frm, "cboSets"), ComboBox).Text)
        Invoke(GetField(frm, "BtnPrevious"), "OnClick", EventArgs.Empty)
        Invoke(GetField(frm, "btnNext"), "OnClick", EventArgs.Empty)
        Answering(Sub() CType(GetField(frm, "mmCurrentFile"), MenuItem).PerformClick(), "Cancel")
    End Sub

    ''' <summary>
    ''' File > Plate files > Save writes the used sets to the plate file, and Open
    ''' reads them back alike; a line with too few fields keeps what it has and sets both
    ''' stringency factors to 4.
    ''' </summary>
    <Fact>
    Public Sub SavedPlateOpensWithTheSameSets()
        Dim frm As Melting_Curve = NewMain()
        CType(GetField(frm, "SetsWells"), String())(0) = ":1:2:"
        CType(GetField(frm, "SetsControls"), String())(0) = ":2:"
        CType(GetField(frm, "SetsWells"), String())(5) = ":9:"
        CType(GetField(frm, "SetsBlank"), String())(5) = ":10:"
        CType(GetField(frm, "SetsName"), String())(5) = "Probe"
        CType(GetField(frm, "SetsColour"), Color())(5) = Color.FromArgb(255, 12, 34, 56)
        Dim cutoff(,) As Single = CType(GetField(frm, "SetsCutoff"), Single(,))
        cutoff(5, 0) = 55.5 : cutoff(5, 1) = 11.4
        CType(GetField(frm, "SetsDeviation"), Single(,))(0, 1) = 20
        Dim analyse(,) As Boolean = CType(GetField(frm, "SetsAnalyse"), Boolean(,))
        analyse(5, 2) = False : analyse(5, 7) = True
        Dim xy(,) As Single = CType(GetField(frm, "XYfactor"), Single(,))
        xy(5, 0) = 3.5 : xy(5, 1) = 1.5
        Dim dir As String = NewFolder()
        Directory.CreateDirectory(dir)
        Dim file As String = Path.Combine(dir, "p.pla")
        SetField(frm, "PlateFileName", file)
        Dim plateSetup As Object = [Enum].ToObject(GetType(Melting_Curve).GetNestedType("FileFunction", BindingFlags.NonPublic), 0)
        Invoke(frm, "SaveFile", plateSetup, False)

        Dim text As String = IO.File.ReadAllText(file)
        Assert.Equal(2, text.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries).Length)
        Dim other As Melting_Curve = NewMain()
        Invoke(other, "PlateSetUpOpen", text)
        For Each name As String In {"SetsWells", "SetsBlank", "SetsControls", "SetsName", "SetsCutoff", "SetsDeviation", "SetsAnalyse"}
            Assert.Equal(CType(GetField(frm, name), IEnumerable), CType(GetField(other, name), IEnumerable))
        Next
        Assert.Equal(CType(GetField(frm, "SetsColour"), Color()).Select(Function(c) c.ToArgb), CType(GetField(other, "SetsColour"), Color()).Select(Function(c) c.ToArgb))
        Dim xy2(,) As Single = CType(GetField(other, "XYfactor"), Single(,))
        Assert.Equal({3.5!, 1.5!, 2.5!, 2.5!}, {xy2(5, 0), xy2(5, 1), xy2(0, 0), xy2(0, 1)})
        Invoke(other, "PlateSetUpOpen", "7" & vbTab & "Short" & vbTab & ":40:" & vbCrLf)
        Assert.Equal(":40:", CType(GetField(other, "SetsWells"), String())(7))
        Assert.Equal({4.0!, 4.0!}, {xy2(7, 0), xy2(7, 1)})
    End Sub

    ''' <summary>
    ''' The plate image paints each well of a set in the set's colour, and writes each
    ''' well's name in the well's own text colour.
    ''' </summary>
    <Fact>
    Public Sub PlateImageColoursTheWellsOfASet()
        Dim ps As New Plate_setup
        Dim empty() As String = Enumerable.Repeat(":", 96).ToArray
        ps.SetsWells = CType(empty.Clone, String())
        ps.SetsBlank = CType(empty.Clone, String())
        ps.SetsControl = CType(empty.Clone, String())
        ps.SetsWells(4) = ":1:"
        ps.SetsBlank(4) = ":9:"
        ps.SetsColour(4) = Color.FromArgb(255, 200, 20, 120)
        Dim dir As String = NewFolder()
        Directory.CreateDirectory(dir)
        Dim file As String = Path.Combine(dir, "plate.bmp")
        Invoke(ps, "Draw_Wells", file)
        Using img As New Bitmap(file)
            ' A1 sits at the top left of the plate, B1 below it.
            Assert.Equal(Color.FromArgb(255, 200, 20, 120).ToArgb, img.GetPixel(38, 30).ToArgb)
            Assert.NotEqual(Color.FromArgb(255, 200, 20, 120).ToArgb, img.GetPixel(38, 62).ToArgb)
            Assert.Equal(0, CountColour(img, Color.Brown))
        End Using
    End Sub

End Class
