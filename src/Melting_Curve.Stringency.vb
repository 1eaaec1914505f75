' Sets the dF/dT stringency factor and the exclusion and standard-deviation options for the
' current data set, then reruns the statistics. Each stringency handler writes column 1 of
' XYfactor for the row given by GetSetIndex. Ytick then checks only the clicked item, relabels the
' dF/dT menu with the stored value and clicks btnStats. Xtick does the same for temperature, using
' column 0 and miTemp. The toggle handlers copy the item's new check state into a shared flag
' before recomputing.
Partial Public Class Melting_Curve
    Inherits System.Windows.Forms.Form

    Private Enum FileFunction
        PlateSetup = 0 '  This is the first line of Tempo A1 files.
        Data = 1
        Stats = 2
    End Enum
    Private Enum Function_To_Do
        Stats = 0
        Analysis = 1
        Draw = 2
    End Enum

    Private Sub miFT30_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles miFT30.Click
        Try
            XYfactor(GetSetIndex(), 1) = 3
            Ytick(sender)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub miFT35_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles miFT35.Click
        Try
            XYfactor(GetSetIndex(), 1) = 3.5
            Ytick(sender)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub miFT40_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles miFT40.Click
        Try
            XYfactor(GetSetIndex(), 1) = 4
            Ytick(sender)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub miTFC_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles miTFC.Click
        Try
            Using frm As New Input_Form("Enter dF/dT stringency value", _
                XYfactor(GetSetIndex(), 1).ToString, "Custom value", 10, 0.1, Input_Form.Value_Type.tSingle)
                frm.ShowDialog()
                ' A cancelled dialog exits before Ytick, so XYfactor, the menu ticks and the
                ' statistics stay as they were.
                If frm.DialogResult <> Windows.Forms.DialogResult.OK Then Exit Sub
                XYfactor(GetSetIndex(), 1) = frm.ToSingle
            End Using
            Ytick(sender)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Xtick(ByVal sender As Object)
        For Each this As MenuItem In miTemp.MenuItems
            this.Checked = False
        Next this
        ' Every item is unchecked first so only the chosen one ends up ticked; sender must be a
        ' MenuItem for this cast to succeed.
        CType(sender, MenuItem).Checked = True
        miTemp.Text = "Temperature: " & XYfactor(GetSetIndex(), 0).ToString
        btnStats.PerformClick()
    End Sub

    Private Sub Ytick(ByVal sender As Object)
        For Each this As MenuItem In miFT.MenuItems
            this.Checked = False
        Next this
        CType(sender, MenuItem).Checked = True
        miFT.Text = "dF/dT: " & XYfactor(GetSetIndex(), 1).ToString
        btnStats.PerformClick()
    End Sub

    Private Sub midFdTCutOff_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles midFdTCutOff.Click
        ' Unlike the toggles below, this sets the flag without clicking btnStats and never clears
        ' it.
        bdFdTCutOff = True
    End Sub

    Private Sub miExclude_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles miExclude.Click
        ' Flipping the check first makes the menu tick the source of truth for the Exclude flag.
        miExclude.Checked = Not miExclude.Checked
        Exclude = miExclude.Checked
        btnStats.PerformClick()
    End Sub

    Private Sub miSTDEV_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles miSTDEV.Click
        miSTDEV.Checked = Not miSTDEV.Checked
        STDEV = miSTDEV.Checked
        btnStats.PerformClick()
    End Sub

End Class
