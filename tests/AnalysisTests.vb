Imports Xunit

Public Class AnalysisTests

    ''' <summary>
    ''' The run and the .tem beside it are read, normalised and searched for peaks. Slot 5
    ''' of sTF holds a well's last (primary) peak, slot 3 the one before it, slot 6 the end of the
    ''' last melt.
    ''' </summary>
    <Fact>
    Public Sub OpenDataFileFindsEachWellsPeaks()
        Dim frm As Melting_Curve = LoadedMain()
        Dim sTF(,,) As Single = CType(GetField(frm, "sTF"), Single(,,))
        Dim peaks() As Integer = CType(GetField(frm, "PeakCount"), Integer())
        Assert.InRange(sTF(5, 0, 0), 79.0!, 80.5!)
        Assert.InRange(sTF(5, 0, 8), 81.0!, 82.5!)
        Assert.InRange(sTF(6, 0, 8) - sTF(6, 0, 0), 1.8!, 2.2!)
        Assert.InRange(sTF(6, 0, 0), 80.0!, 83.0!)
        Assert.InRange(sTF(5, 0, 16), 84.0!, 85.5!)
        Assert.InRange(sTF(3, 0, 16), 74.0!, 75.5!)
        Assert.True(peaks(16) > peaks(0))
        ' A trough between equal slopes lies at its middle sample.
        Assert.Equal(60.2!, CSng(Invoke(frm, "Get_Temp", 14.0!, 10.0!, 14.0!, 60.0!, 60.2!, 60.4!, False)), 3)
    End Sub

    ''' <summary>
    ''' File > Open data file... with a field that is no number says so in an Error box.
    ''' </summary>
    <Fact>
    Public Sub OpenDataFileReportsAFieldThatIsNoNumber()
        Dim file As String = WriteRun(NewFolder())
        IO.File.WriteAllText(file, "x" & IO.File.ReadAllText(file))
        Dim frm As Melting_Curve = NewMain()
        Dim titles As New List(Of String)
        Answering(Sub() CType(GetField(frm, "mmMRun"), MenuItem).PerformClick(),
                  Sub(f As Form)
                      titles.Add(f.Text)
                      If Not Click(f, "Yes", "OK") Then AnswerFile(f, file)
                  End Sub)
        Assert.Contains("Error", titles)
    End Sub

    ''' <summary>File > Exit fades the window out and closes it.</summary>
    <Fact>
    Public Sub ExitFadesOutAndCloses()
        Dim frm As Melting_Curve = NewMain()
        Dim closed As Boolean
        AddHandler frm.FormClosed, Sub() closed = True
        ' Close sends its close message only to a window that has a handle.
        Assert.NotEqual(IntPtr.Zero, frm.Handle)
        CType(GetField(frm, "mmExit"), MenuItem).PerformClick()
        Assert.True(closed)
        Assert.Equal(0.01, frm.Opacity, 2)
    End Sub

    ''' <summary>The half-width after "+/-" of the primary peak's temperature in the set's report.</summary>
    Private Shared Function PeakRange(ByVal frm As Melting_Curve) As Single
        SetField(frm, "tempPlate", CStr(GetField(frm, "strResultPlate")).ToUpper)
        Dim g As Graphics = Nothing
        Dim report As String = CStr(Invoke(frm, "Create_Set", 0, True, g, Canvas(g)))
        Return CSng(ExportTests.Row(report, "Median")(2).Replace("+/-", ""))
    End Function

    ''' <summary>
    ''' A temperature stringency preset sets the factor of the selected set and the menu
    ''' caption, and a larger factor widens the set's ranges. Custom... asks through Input_Form,
    ''' which stays open on a value out of its range and closes with OK on one inside it.
    ''' </summary>
    <Fact>
    Public Sub StringencySetsTheFactorOfTheSelectedSet()
        Dim frm As Melting_Curve = LoadedMain()
        OpenPlate(frm, PlaLine(0, ":1:2:3:4:5:6:7:8:26:27:28:29:30:31:32:", Color.Blue, 0))
        Dim xy(,) As Single = CType(GetField(frm, "XYfactor"), Single(,))
        Dim narrow As Single = PeakRange(frm)
        CType(GetField(frm, "miT50"), MenuItem).PerformClick()
        Assert.Equal(5.0!, xy(0, 0))
        Assert.Equal("Temperature: 5", CType(GetField(frm, "miTemp"), MenuItem).Text)
        Assert.True(PeakRange(frm) > narrow)

        Dim steps As New List(Of Object)
        Answering(Sub() CType(GetField(frm, "miTC"), MenuItem).PerformClick(),
                  Sub(f As Form)
                      If TypeOf f IsNot Input_Form Then
                          Click(f, "OK")
                          Return
                      End If
                      CType(GetField(f, "txtInput"), TextBox).Text = "50"
                      Click(f, "OK")
                      steps.Add(f.Visible)
                      CType(GetField(f, "txtInput"), TextBox).Text = "3.7"
                      Click(f, "OK")
                      steps.Add(f.DialogResult)
                      steps.Add(CType(f, Input_Form).ToSingle)
                  End Sub)
        Assert.Equal(New Object() {True, DialogResult.OK, 3.7!}, steps)
        Assert.Equal(3.7!, xy(0, 0))
        Assert.Equal("Temperature: 3.7", CType(GetField(frm, "miTemp"), MenuItem).Text)

        ' Input_Form takes a double in its range, an e-mail address, and text no shorter than its minimum.
        Assert.Equal(2.5, Typed(New Input_Form("d", "1", "d", 10, 0.1, Input_Form.Value_Type.tDouble), "2.5").ToDouble)
        Assert.Equal("a@b.org", Typed(New Input_Form("e", "", "e", 0, 0, Input_Form.Value_Type.email), "a@b.org").TextToString)
        Assert.Equal(DialogResult.None, Typed(New Input_Form("e", "", "e", 0, 0, Input_Form.Value_Type.email), "ab").DialogResult)
        Assert.Equal(DialogResult.None, Typed(New Input_Form("t", "", 10, 3, "t"), "ab").DialogResult)
    End Sub

    ''' <summary>Types text into the Input_Form and presses OK, answering its error box.</summary>
    Private Shared Function Typed(ByVal f As Input_Form, ByVal text As String) As Input_Form
        CType(GetField(f, "txtInput"), TextBox).Text = text
        Answering(Sub() Invoke(GetField(f, "OK_Button"), "OnClick", EventArgs.Empty), "OK")
        Return f
    End Function

    ''' <summary>
    ''' Standardise peak height > Secondary peak, answered Yes, reads the data again and
    ''' scales each curve on its secondary peak; a curve with one peak keeps its primary at 570.
    ''' </summary>
    <Fact>
    Public Sub SecondaryPeakStandardisesOnTheSecondary()
        Dim frm As Melting_Curve = LoadedMain()
        Dim sTF(,,) As Single = CType(GetField(frm, "sTF"), Single(,,))
        Assert.Equal(570.0!, sTF(5, 1, 16), 1)
        Assert.InRange(sTF(3, 1, 16), 100.0!, 500.0!)
        Answering(Sub() CType(GetField(frm, "miSecondary"), MenuItem).PerformClick(), "Yes")
        Assert.Equal(3, GetField(frm, "iPeak"))
        sTF = CType(GetField(frm, "sTF"), Single(,,))
        Assert.Equal(570.0!, sTF(3, 1, 16), 1)
        Assert.True(sTF(5, 1, 16) > 600)
        Assert.Equal(570.0!, sTF(5, 1, 0), 1)
        ' Their primaries now stand above 1000, and a reanalysis finds the same peaks again.
        Assert.True(sTF(5, 1, 16) > 1000)
        OpenPlate(frm, PlaLine(0, ":17:18:19:20:21:22:23:24:", Color.Blue, 0))
        sTF = CType(GetField(frm, "sTF"), Single(,,))
        For w As Integer = 16 To 23
            Assert.InRange(sTF(5, 0, w), 84.0!, 85.5!)
            Assert.InRange(sTF(3, 0, w), 74.0!, 75.5!)
        Next
    End Sub

    ''' <summary>
    ''' After Adjust dF/dT cut off, a left click on the graph sets the height cutoff of the
    ''' selected set from the click's height and a right click the temperature cutoff from its
    ''' place across; the peaks are found again with them.
    ''' </summary>
    <Fact>
    Public Sub ClicksOnTheGraphSetTheCutoffs()
        Dim frm As Melting_Curve = LoadedMain()
        OpenPlate(frm, PlaLine(0, ":1:2:3:4:5:6:7:8:", Color.Blue, 0))
        Dim graph As PictureBox = CType(GetField(frm, "pbMeltCurve"), PictureBox)
        Dim adjust As MenuItem = CType(GetField(frm, "midFdTCutOff"), MenuItem)
        Dim cutoff(,) As Single = CType(GetField(frm, "SetsCutoff"), Single(,))
        Dim sTF(,,) As Single = CType(GetField(frm, "sTF"), Single(,,))

        adjust.PerformClick()
        Invoke(graph, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 10, CInt(graph.Height * 0.95), 0))
        Assert.InRange(cutoff(0, 1), 30.0!, 33.0!)
        Assert.Equal(cutoff(0, 1), sTF(4, 1, 0))

        adjust.PerformClick()
        Invoke(graph, "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, CInt(graph.Width * 0.6165), 10, 0))
        Assert.InRange(cutoff(0, 0), 80.8!, 81.2!)
        Assert.InRange(sTF(5, 0, 0), 80.5!, 82.0!)
        Assert.False(CBool(GetField(frm, "bdFdTCutOff")))
        ' A cutoff above every peak leaves the wells with none.
        adjust.PerformClick()
        Invoke(graph, "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, graph.Width - 2, 10, 0))
        Assert.Equal(0, CType(GetField(frm, "PeakCount"), Integer())(0))
        Assert.Equal(0.0!, sTF(5, 0, 0))
    End Sub

End Class
