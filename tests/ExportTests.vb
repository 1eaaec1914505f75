Imports System.IO
Imports Xunit

Public Class ExportTests

    Private Const Set1 As String = ":1:2:3:4:5:6:7:8:25:"
    Private Const Set3 As String = ":9:10:11:12:13:14:15:16:"

    ''' <summary>The row of a report that starts with the well's name, split on tabs.</summary>
    Friend Shared Function Row(ByVal report As String, ByVal well As String) As String()
        Return report.Split({vbCrLf}, StringSplitOptions.None).Single(Function(l) l.StartsWith(well & vbTab)).Split(CChar(vbTab))
    End Function

    ''' <summary>
    ''' Job 16: the report of the current set has a row for each of its wells, named as on the
    ''' plate; the wider melt of A4 is marked Out, the others Same.
    ''' </summary>
    <Fact>
    Public Sub CurrentSetReportNamesAndMarksEachWell()
        Dim frm As Melting_Curve = LoadedMain()
        OpenPlate(frm, PlaLine(0, Set1, Color.Blue, 0))
        SetField(frm, "tempPlate", CStr(GetField(frm, "strResultPlate")).ToUpper)
        Dim g As Graphics = Nothing
        Dim report As String = CStr(Invoke(frm, "Create_Set", Invoke(frm, "GetSetIndex"), True, g, Canvas(g)))
        For Each well As String In {"A1", "B1", "C1", "D1", "E1", "F1", "G1", "H1"}
            Assert.DoesNotContain("Out", String.Join(vbTab, Row(report, well)))
            Assert.StartsWith("Same", Row(report, well)(25))
        Next
        Assert.Contains("Out", Row(report, "A4"))
        Assert.StartsWith("Different at", Row(report, "A4")(25))
    End Sub

    ''' <summary>
    ''' Job 20: each plate of the folder and of its subfolders is run against the data beside it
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
        Dim r As String = File.ReadAllText(Path.Combine(subDir, "run2.unc-p.pla.xls"))
        Assert.StartsWith("Plate setup file " & vbTab & "p.pla" & vbTab & "Data file" & vbTab & "run2.unc" & vbCrLf, r)
        ' On the made scale the peak that the .tem puts at 79.4 degrees reads about 77.7.
        Assert.InRange(CSng(Row(r, "A1")(1)), 77.0!, 78.5!)
    End Sub

End Class
