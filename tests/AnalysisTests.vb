Imports Xunit

Public Class AnalysisTests

    ''' <summary>
    ''' Job 2: the run and the .tem beside it are read, normalised and searched for peaks. Slot 5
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
    End Sub

End Class
