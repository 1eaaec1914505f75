Imports System.IO
Imports Xunit

Public Class ExportTests

    Private Const Set1 As String = ":1:2:3:4:5:6:7:8:25:"
    Private Const Set3 As String = ":9:10:11:12:13:14:15:16:"

    ''' <summary>The row of a report that starts with the well's name, split on tabs.</summary>
    Friend Shared Function Row(ByVal report As String, ByVal well As String) As String()
        Return report.Split({vbCrLf}, StringSplitOptions.None).Single(Function(l) l.StartsWith(well & vbTab)).Split(CChar(vbTab))
    End Function

    ''' <summary>Clicks the menu item of the main window and answers the file dialog it shows with file.</summary>
    Private Shared Sub ExportTo(ByVal frm As Melting_Curve, ByVal item As String, ByVal file As String)
        Answering(Sub() CType(GetField(frm, item), MenuItem).PerformClick(), Sub(f As Form) AnswerFile(f, file))
    End Sub

    ''' <summary>
    ''' Export > Current set to file writes a report of the set with a row for each of its
    ''' wells, named as on the plate; the wider melt of A4 is marked Out, the others Same.
    ''' </summary>
    <Fact>
    Public Sub CurrentSetReportNamesAndMarksEachWell()
        Dim dir As String = NewFolder()
        Dim frm As Melting_Curve = LoadedMain(dir)
        OpenPlate(frm, PlaLine(0, Set1, Color.Blue, 0))
        ExportTo(frm, "mmCurrentFile", Path.Combine(dir, "set.xls"))
        Dim report As String = File.ReadAllText(Path.Combine(dir, "set.xls"))
        For Each well As String In {"A1", "B1", "C1", "D1", "E1", "F1", "G1", "H1"}
            Assert.DoesNotContain("Out", String.Join(vbTab, Row(report, well)))
            Assert.StartsWith("Same", Row(report, well)(25))
        Next
        Assert.Contains("Out", Row(report, "A4"))
        Assert.StartsWith("Different at", Row(report, "A4")(25))
    End Sub

    ''' <summary>
    ''' Export > All sets to file writes the file names, the Summary and a report of each
    ''' set in the combo, here sets 1 and 3, with their wells named.
    ''' </summary>
    <Fact>
    Public Sub AllSetsFileReportsEachSet()
        Dim dir As String = NewFolder()
        Dim frm As Melting_Curve = LoadedMain(dir)
        OpenPlate(frm, PlaLine(0, Set1, Color.Blue, 0) & PlaLine(2, Set3, Color.Red, 0))
        SetField(frm, "PlateFileName", Path.Combine(dir, "p.pla"))
        ExportTo(frm, "mmAllFile", Path.Combine(dir, "all.xls"))
        Dim report As String = File.ReadAllText(Path.Combine(dir, "all.xls"))
        Assert.StartsWith("Plate setup file " & vbTab & "p.pla" & vbTab & "Data file" & vbTab & "run1.unc" & vbCrLf & vbCrLf & "Summary" & vbCrLf, report)
        Assert.Contains(vbCrLf & "Set1" & vbTab & "Set 1" & vbTab, report)
        Assert.Contains(vbCrLf & "Set3" & vbTab & "Set 3" & vbTab, report)
        For Each well As String In {"A1", "H1", "A4", "A2", "H2"}
            Assert.Equal(well, Row(report, well)(0))
        Next
    End Sub

    ''' <summary>
    ''' Save curve image... saves the graph as drawn, 994 x 633 in the set's colour, even
    ''' after Export > Current set to file has made its report (here cancelled at the dialog).
    ''' </summary>
    <Fact>
    Public Sub CurveImageIsTheGraphAfterAnExport()
        Dim dir As String = NewFolder()
        Dim frm As Melting_Curve = LoadedMain(dir)
        OpenPlate(frm, PlaLine(0, Set1, Color.Blue, 0))
        Invoke(GetField(frm, "btnDraw"), "OnClick", EventArgs.Empty)
        Answering(Sub() CType(GetField(frm, "mmCurrentFile"), MenuItem).PerformClick(), "Cancel")
        ExportTo(frm, "miSaveImage", Path.Combine(dir, "curve.bmp"))
        Using img As New Bitmap(Path.Combine(dir, "curve.bmp"))
            Assert.Equal(New Size(994, 633), img.Size)
            Assert.True(CountColour(img, Color.Blue) > 500)
        End Using
    End Sub

    ''' <summary>
    ''' Each plate of the folder and of its subfolders is run against the data beside it
    ''' and reported in run1.unc-plate.xls, with the cutoffs of that plate and the wells named.
    ''' </summary>
    <Fact>
    Public Sub BatchReportsEachPlateWithItsOwnCutoffs()
        Dim dir As String = NewFolder()
        WriteRun(dir)
        File.WriteAllText(Path.Combine(dir, "p.pla"), PlaLine(0, Set1, Color.Blue, 0) & PlaLine(2, Set3, Color.Red, 0))
        File.WriteAllText(Path.Combine(dir, "q.pla"), PlaLine(0, Set1, Color.Blue, 81) & PlaLine(2, Set3, Color.Red, 0))
        ' A subfolder with its own plate, and data without a .tem: a 50 to 100 degree scale is made.
        Dim subDir As String = Path.Combine(dir, "sub")
        File.Delete(Path.ChangeExtension(WriteRun(subDir, "run2"), ".tem"))
        File.Copy(Path.Combine(dir, "p.pla"), Path.Combine(subDir, "p.pla"))
        ' Data with a field that is no number gives no report.
        File.WriteAllText(Path.Combine(subDir, "bad.unc"), "x" & File.ReadAllText(Path.Combine(subDir, "run2.unc")))
        Dim frm As Melting_Curve = NewMain()
        Answering(Sub() Invoke(frm, "BatchJobs", dir), "OK")
        Dim p As String = File.ReadAllText(Path.Combine(dir, "run1.unc-p.pla.xls"))
        Dim q As String = File.ReadAllText(Path.Combine(dir, "run1.unc-q.pla.xls"))
        For Each report As String In {p, q}
            For Each well As String In {"A1", "B1", "C1", "D1", "E1", "F1", "G1", "H1", "A4", "A2", "H2"}
                Assert.Equal(well, Row(report, well)(0))
            Next
        Next
        Assert.StartsWith("Plate setup file " & vbTab & "p.pla" & vbTab & "Data file" & vbTab & "run1.unc" & vbCrLf, p)
        Assert.StartsWith("Plate setup file " & vbTab & "q.pla" & vbTab & "Data file" & vbTab & "run1.unc" & vbCrLf, q)
        ' q ignores the melt data below 81 degrees in set 1, so its primary peak moves up.
        Assert.InRange(CSng(Row(p, "A1")(1)), 79.0!, 80.5!)
        Assert.InRange(CSng(Row(q, "A1")(1)), 80.5!, 82.0!)
        Assert.InRange(CSng(Row(q, "A2")(1)), 81.0!, 82.0!)
        Assert.False(File.Exists(Path.Combine(subDir, "bad.unc-p.pla.xls")))
        Dim r As String = File.ReadAllText(Path.Combine(subDir, "run2.unc-p.pla.xls"))
        Assert.StartsWith("Plate setup file " & vbTab & "p.pla" & vbTab & "Data file" & vbTab & "run2.unc" & vbCrLf, r)
        ' On the made scale the peak that the .tem puts at 79.4 degrees reads about 77.7.
        Assert.InRange(CSng(Row(r, "A1")(1)), 77.0!, 78.5!)
    End Sub

End Class
