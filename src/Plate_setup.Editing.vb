' Drives a 96-well plate editor in which every well button carries its well number (1 to 96) in
' Tag, and each of 96 sets records its member wells, one blank and its controls as colon-delimited
' strings such as ":3:7:12:". Clicks and the C/R keys on a well go through Add_Button, which
' rewrites those strings in every set. Btn_Colour then repaints all wells from them and rebuilds
' BlankNames and ControlNames for the tooltips. The bLoading flag keeps chkAnalyse_CheckedChanged
' from saving while boxes are filled from stored data. Draw_Wells renders the same painted layout
' to an image file.
Imports System.Threading
Partial Public Class Plate_setup
    Inherits System.Windows.Forms.Form

#Region "Plate setup functions"

    ''' <summary>
    ''' Prepares the form for the stored data: fills the set list, records each well's label, shows
    ''' set 1 and paints the plate. It must run before the user edits anything, because every
    ''' handler below indexes the arrays by cboSets.SelectedIndex.
    ''' </summary>
    Friend Sub DrawButtons()
        chkSS1.Visible = Off
        chkSS2.Visible = Off
        chkSS3.Visible = Off
        chkSS4.Visible = Off
        chkSS5.Visible = Off
        chkSS6.Visible = Off
        chkControl.Visible = Off
        ' Adds 96 entries, "Set 1" to "Set 96", so that set index n matches combo index n.
        For x = 0 To 95
            cboSets.Items.Add("Set " & (x + 1).ToString())
        Next
        'Name the wells with the data saved
        Dim obj As Control
        ' Only the well buttons carry a Tag, so this stores each well's label at index well number
        ' minus 1. For example, the button tagged "13" fills SetsWellName(12).
        For Each obj In Me.Controls
            If obj.Tag IsNot Nothing Then
                SetsWellName(CInt(obj.Tag) - 1) = obj.Text
            End If
        Next
        ' Whether this also fires cboSets_SelectedIndexChanged depends on bLoading at this point.
        ' The lines below load set 1's values directly either way.
        cboSets.SelectedIndex = 0
        btnColour.BackColor = SetsColour(0)
        txtName.Text = SetsName(0)
        ' Btn_Colour rebuilds ControlNames and BlankNames, so it has to run before the tooltips
        ' below read index 0.
        Btn_Colour()
        If ControlNames(0) = "" Then
            ttpPlate.SetToolTip(chkControl, "No controls")
        Else
            ttpPlate.SetToolTip(chkControl, ControlNames(0))
        End If
        If BlankNames(0) = "" Then
            ttpPlate.SetToolTip(chkBlank, "No blank")
        Else
            ttpPlate.SetToolTip(chkBlank, BlankNames(0))
        End If

        Me.Text = "Plate setup stringency: temperature = " & XY(0, 0).ToString() & ", dF/dT = " & XY(0, 1).ToString()

        ' bLoading is raised while the twelve boxes are set, so their CheckedChanged events do not
        ' copy half-loaded boxes back into SetsAnalysis.
        Try
            bLoading = True
            chkana1.Checked = SetsAnalysis(0, 0)
            chkana2.Checked = SetsAnalysis(0, 1)
            chkana3.Checked = SetsAnalysis(0, 2)
            chkana4.Checked = SetsAnalysis(0, 3)
            chkana5.Checked = SetsAnalysis(0, 4)
            chkana6.Checked = SetsAnalysis(0, 5)
            chkSS1.Checked = SetsAnalysis(0, 6)
            chkSS2.Checked = SetsAnalysis(0, 7)
            chkSS3.Checked = SetsAnalysis(0, 8)
            chkSS4.Checked = SetsAnalysis(0, 9)
            chkSS5.Checked = SetsAnalysis(0, 10)
            chkSS6.Checked = SetsAnalysis(0, 11)
            bLoading = False
            txttempCutOff.Text = SetsCutOff(0, 0)
            ' The dF/dT cut-off is stored on a 570 scale and shown as a percent. For example, a
            ' stored 57 displays as CInt(57 * 100 / 570) = 10.
            txtYCutOff.Text = CInt(SetsCutOff(0, 1) * 100 / 570).ToString
        Catch ex As Exception
            txttempCutOff.Text = "50"
            txtYCutOff.Text = "1"
        End Try

    End Sub

    ''' <summary>
    ''' Fades the form out before it closes. Opacity steps from 0.99 down by 0.02 to 0.01, which is
    ''' 50 steps, and DoEvents lets each step repaint.
    ''' </summary>
    Private Sub Plate_setup_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim r As Integer = 99
        While r >= 1
            Me.Opacity = CSng(r / 100)
            Application.DoEvents()
            Thread.Sleep(1)
            r -= 2
        End While
    End Sub

    ''' <summary>
    ''' Clears bLoading so checkbox edits are saved from now on, then fades the form in from 0.02 to
    ''' 0.98 in steps of 0.02.
    ''' </summary>
    Private Sub Plate_setup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bLoading = False
        For r As Integer = 2 To 99 Step 2
            Me.Opacity = CSng(r / 100)
            Application.DoEvents()
            Thread.Sleep(1)
        Next
    End Sub

    Private Sub cboSets_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSets.SelectedIndexChanged
        ' Skipped while loading, so programmatic index changes do not overwrite the form with
        ' another set's values.
        If bLoading Then Return
        Dim n As Integer = cboSets.SelectedIndex

        txtName.Text = SetsName(cboSets.SelectedIndex)
        btnColour.BackColor = SetsColour(cboSets.SelectedIndex)
        ' A SetsControl length of 1 is treated as a set with no controls, just the lone ":". The
        ' deviation boxes then show 0 rather than stored values.
        If SetsControl(cboSets.SelectedIndex).Length = 1 Then
            txtX.Text = "0"
            txtY.Text = "0"
        Else
            txtX.Text = SetsDeviation(cboSets.SelectedIndex, 0).ToString()
            ' The stored Y deviation is converted back to a percent. For example, a stored 28.5
            ' shows as CInt(28.5 * 100 / 570) = 5.
            txtY.Text = CInt(SetsDeviation(cboSets.SelectedIndex, 1) * 100 / 570).ToString()
        End If

        ' Each Checked change fires chkAnalyse_CheckedChanged, which copies all twelve boxes into
        ' SetsAnalysis for the current set. Without bLoading, the first assignment would save the
        ' other boxes, still showing the previous set, over this set's stored flags.
        bLoading = True
        chkana1.Checked = SetsAnalysis(n, 0)
        chkana2.Checked = SetsAnalysis(n, 1)
        chkana3.Checked = SetsAnalysis(n, 2)
        chkana4.Checked = SetsAnalysis(n, 3)
        chkana5.Checked = SetsAnalysis(n, 4)
        chkana6.Checked = SetsAnalysis(n, 5)
        chkSS1.Checked = SetsAnalysis(n, 6)
        chkSS2.Checked = SetsAnalysis(n, 7)
        chkSS3.Checked = SetsAnalysis(n, 8)
        chkSS4.Checked = SetsAnalysis(n, 9)
        chkSS5.Checked = SetsAnalysis(n, 10)
        chkSS6.Checked = SetsAnalysis(n, 11)
        bLoading = False

        ' The temperature cut-off is shown as stored. The dF/dT cut-off below uses the same
        ' 570-to-percent conversion as DrawButtons.
        txttempCutOff.Text = SetsCutOff(cboSets.SelectedIndex, 0).ToString
        txtYCutOff.Text = CInt(SetsCutOff(cboSets.SelectedIndex, 1) * 100 / 570).ToString

        Me.Text = "Plate setup stringency: temperature = " & XY(n, 0).ToString() & ", dF/dT = " & XY(n, 1).ToString()

        If ControlNames(n) = "" Then
            ttpPlate.SetToolTip(chkControl, "No controls")
        Else
            ttpPlate.SetToolTip(chkControl, ControlNames(n))
        End If
        If BlankNames(n) = "" Then
            ttpPlate.SetToolTip(chkBlank, "No blank")
        Else
            ttpPlate.SetToolTip(chkBlank, BlankNames(n))
        End If
    End Sub

    ''' <summary>
    ''' The name is saved only when the box loses focus, into whichever set is selected at that
    ''' moment.
    ''' </summary>
    Private Sub txtName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.LostFocus

        SetsName(cboSets.SelectedIndex) = txtName.Text

    End Sub

    ''' <summary>
    ''' Takes a colour from the cd dialog and stores it only on OK. Btn_Colour then repaints every
    ''' well of the set in the new colour.
    ''' </summary>
    Private Sub btnColour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColour.Click
        If cd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SetsColour(cboSets.SelectedIndex) = cd.Color
            btnColour.BackColor = cd.Color

            Btn_Colour()
        End If
    End Sub

    'Button pressed, works out what wells to colour in for each different set.
    Private Sub btnWell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnA6.Click, btnA1.Click, btnA2.Click, btnA3.Click, btnA4.Click, btnA5.Click, btnA7.Click, btnA8.Click, btnA9.Click, btnA10.Click, btnA11.Click, btnA12.Click, btnB1.Click, btnB2.Click, btnB3.Click, btnB4.Click, btnB5.Click, btnB6.Click, btnB7.Click, btnB8.Click, btnB9.Click, btnB10.Click, btnB11.Click, btnB12.Click, btnC1.Click, btnC2.Click, btnC3.Click, btnC4.Click, btnC5.Click, btnC12.Click, btnC11.Click, btnE12.Click, btnE11.Click, btnE10.Click, btnE9.Click, btnE8.Click, btnE7.Click, btnE6.Click, btnE5.Click, btnE4.Click, btnE3.Click, btnE2.Click, btnE1.Click, btnD12.Click, btnD11.Click, btnD10.Click, btnD9.Click, btnD8.Click, btnD7.Click, btnD6.Click, btnD5.Click, btnD4.Click, btnD3.Click, btnD2.Click, btnD1.Click, btnC10.Click, btnC9.Click, btnC8.Click, btnC7.Click, btnC6.Click, btnF10.Click, btnF9.Click, btnF8.Click, btnF7.Click, btnF6.Click, btnF12.Click, btnF11.Click, btnF5.Click, btnF4.Click, btnF3.Click, btnF2.Click, btnF1.Click, btnH12.Click, btnH11.Click, btnH10.Click, btnH9.Click, btnH8.Click, btnH7.Click, btnH6.Click, btnH5.Click, btnH4.Click, btnH3.Click, btnH2.Click, btnH1.Click, btnG12.Click, btnG11.Click, btnG10.Click, btnG9.Click, btnG8.Click, btnG7.Click, btnG6.Click, btnG5.Click, btnG4.Click, btnG3.Click, btnG2.Click, btnG1.Click
        ' Every well button's Tag holds its well number as text, and that is what Add_Button
        ' matches in the set strings.
        Dim obj = CType(sender, System.Windows.Forms.Button)

        Add_Button(CStr(obj.Tag))
    End Sub

    'Add button with a c on it (column)
    Private Sub Add_Col(ByVal BtnTag As String)
        'Find first button value for colum
        Dim WellNum, FirstNum As Integer
        ' Wells are numbered in runs of eight, so each run is one column. The case picks the first
        ' well of the run, for example 13 gives 9, so the loop covers 9 to 16.
        WellNum = CInt(BtnTag)
        Select Case WellNum
            Case 1 To 8
                FirstNum = 1
            Case 9 To 16
                FirstNum = 9
            Case 17 To 24
                FirstNum = 17
            Case 25 To 32
                FirstNum = 25
            Case 33 To 40
                FirstNum = 33
            Case 41 To 48
                FirstNum = 41
            Case 49 To 56
                FirstNum = 49
            Case 57 To 64
                FirstNum = 57
            Case 65 To 72
                FirstNum = 65
            Case 73 To 80
                FirstNum = 73
            Case 81 To 88
                FirstNum = 81
            Case 89 To 96
                FirstNum = 89
        End Select
        ' The pressed well itself is left out. Because Add_Button toggles, any other well of the
        ' column that is already in the current set is removed rather than added.
        For x = FirstNum To FirstNum + 7
            If WellNum <> x Then
                Add_Button(CStr(x))
            End If
        Next
    End Sub

    'Add row button
    Private Sub Add_Row(ByVal BtnTag As String)
        ' A row is every eighth well, the wells with the same remainder after division by 8. For
        ' example, tag 10 selects 2, 10, 18 and so on up to 90, twelve wells in all.
        Dim WellNum As Integer = CInt(BtnTag)
        Dim BtnNumsS As String = ""
        Dim BtnNumsA() As String
        Select Case WellNum
            Case 1, 9, 17, 25, 33, 41, 49, 57, 65, 73, 81, 89
                BtnNumsS = "1, 9, 17, 25, 33, 41, 49, 57, 65, 73, 81, 89"
            Case 2, 10, 18, 26, 34, 42, 50, 58, 66, 74, 82, 90
                BtnNumsS = "2, 10, 18, 26, 34, 42, 50, 58, 66, 74, 82, 90"
            Case 3, 11, 19, 27, 35, 43, 51, 59, 67, 75, 83, 91
                BtnNumsS = "3, 11, 19, 27, 35, 43, 51, 59, 67, 75, 83, 91"
            Case 4, 12, 20, 28, 36, 44, 52, 60, 68, 76, 84, 92
                BtnNumsS = "4, 12, 20, 28, 36, 44, 52, 60, 68, 76, 84, 92"
            Case 5, 13, 21, 29, 37, 45, 53, 61, 69, 77, 85, 93
                BtnNumsS = "5, 13, 21, 29, 37, 45, 53, 61, 69, 77, 85, 93"
            Case 6, 14, 22, 30, 38, 46, 54, 62, 70, 78, 86, 94
                BtnNumsS = "6, 14, 22, 30, 38, 46, 54, 62, 70, 78, 86, 94"
            Case 7, 15, 23, 31, 39, 47, 55, 63, 71, 79, 87, 95
                BtnNumsS = "7, 15, 23, 31, 39, 47, 55, 63, 71, 79, 87, 95"
            Case 8, 16, 24, 32, 40, 48, 56, 64, 72, 80, 88, 96
                BtnNumsS = "8, 16, 24, 32, 40, 48, 56, 64, 72, 80, 88, 96"
        End Select
        ' After the split, every entry but the first begins with a space, hence the Trim both in
        ' the comparison and in the tag passed on.
        BtnNumsA = BtnNumsS.Split(","c)
        For Each str As String In BtnNumsA
            ' The pressed well is skipped. If blank or control mode is on, only the first
            ' Add_Button call uses it, because that call clears both boxes and the rest of the row
            ' is toggled as ordinary wells.
            If BtnTag <> str.Trim Then Add_Button(str.Trim)
        Next

    End Sub

    'Add a button given the value = BtnTag. This runs either a or b:
    'a) If the first button was pressed then- For the selected set, remove any colour flag, then remove any other sample's colour flag
    'b) If any other button was pressed then- For the selected set, replace(remove) any colour flag, add this button's tag to the set, then remove any other sample's colour flag
    Private Sub Add_Button(ByVal BtnTag As String)
        ' Set strings are bracketed by colons, so matching ":tag:" cannot confuse well 1 with 11
        ' or 21. Appending "tag:" after the existing closing colon keeps that form, for example
        ' ":3:" + "7:" gives ":3:7:".
        Dim s As Integer
        Dim n As Integer
        Dim BtnTag1 As String = ":" & BtnTag & ":"
        Dim BtnTag2 As String = BtnTag & ":"
        n = cboSets.SelectedIndex
        If txtX.Text = "" Then txtX.Text = "0"
        If txtY.Text = "" Then txtY.Text = "0"
        ' The deviation boxes are made numeric first, because the control branch converts
        ' txtY.Text with CSng.
        setsPlateName = ""
        ' In blank or control mode, the well is first removed from the wells, blank and control of
        ' every set. This keeps one well from holding two roles.
        If chkBlank.Checked = True Or chkControl.Checked = True Then
            'If blank or control checked then change the colour only  of the selected plate colour
            For s = 0 To 95
                SetsWells(s) = SetsWells(s).Replace(BtnTag1, ":")
                SetsBlank(s) = SetsBlank(s).Replace(BtnTag1, ":")
                SetsControl(s) = SetsControl(s).Replace(BtnTag1, ":")
            Next
            'Add to BlankSets
            If chkBlank.Checked = True Then
                ' A set has a single blank, so assigning replaces any earlier blank of the set
                ' rather than appending to it.
                SetsBlank(n) = BtnTag1
            ElseIf chkControl.Checked = True Then
                ' Controls accumulate. The deviation boxes are saved into SetsDeviation only here,
                ' when a control well is added, so editing txtX or txtY alone stores nothing.
                SetsControl(n) += BtnTag2
                SetsDeviation(n, 0) = txtX.Text
                ' The dF/dT deviation is typed as shown, in percent, and stored scaled by 570/100.
                SetsDeviation(n, 1) = CSng(txtY.Text) * 570 / 100
                ' The control is also added to the set's wells, so it is painted in the set colour
                ' and then overdrawn with red text by Btn_Colour.
                SetsWells(n) += BtnTag & ":"
            End If

            ' Both modes are one-shot: after one well is placed, later clicks act as ordinary well
            ' toggles.
            chkBlank.Checked = False
            chkControl.Checked = False

            Btn_Colour()
            If ControlNames(n) = "" Then
                ttpPlate.SetToolTip(chkControl, "No controls")
            Else
                ttpPlate.SetToolTip(chkControl, ControlNames(n))
            End If
            If BlankNames(n) = "" Then
                ttpPlate.SetToolTip(chkBlank, "No blank")
            Else
                ttpPlate.SetToolTip(chkBlank, BlankNames(n))
            End If

        Else
            'a)If the first button pressed => Reset all buttons for each set to just be coloured in that sets colours
            If SetsWells(cboSets.SelectedIndex).IndexOf(BtnTag1) = -1 Then
                ' The well is not in the current set, so it is taken out of every set's wells,
                ' blank and controls and then appended to this set. For example, clicking well 7
                ' while it belongs to set 2 and set 5 is selected moves it to set 5.
                For s = 0 To 95
                    SetsWells(s) = SetsWells(s).Replace(BtnTag1, ":")
                    SetsBlank(s) = SetsBlank(s).Replace(BtnTag1, ":")
                    SetsControl(s) = SetsControl(s).Replace(BtnTag1, ":")
                Next
                SetsWells(n) += BtnTag2
            Else
                'b)Else check through each SetsWells array element and replace the sample tag with : to show it isn't colured in.
                For s = 0 To 95
                    ' The well is already in the current set, so the click removes it from every
                    ' set, including any blank or control role it held. The well is left
                    ' uncoloured.
                    SetsWells(s) = SetsWells(s).Replace(BtnTag1, ":")
                    SetsBlank(s) = SetsBlank(s).Replace(BtnTag1, ":")
                    SetsControl(s) = SetsControl(s).Replace(BtnTag1, ":")
                Next
                SetsWells(n) = SetsWells(n).Replace(BtnTag1, ":")
            End If
            Btn_Colour()
            If ControlNames(n) = "" Then
                ttpPlate.SetToolTip(chkControl, "No controls")
            Else
                ttpPlate.SetToolTip(chkControl, ControlNames(n))
            End If
            If BlankNames(n) = "" Then
                ttpPlate.SetToolTip(chkBlank, "No blank")
            Else
                ttpPlate.SetToolTip(chkBlank, BlankNames(n))
            End If
        End If
    End Sub

    'Draw out to screen what is the plate setup based on data in Sets arrays
    Private Sub Btn_Colour()
        'reset all buttons to default
        Dim obj As Control
        ' All tagged wells go back to the form colour with black text before the sets are painted.
        ' Later sets in the loop overwrite earlier ones on the same well.
        For Each obj In Me.Controls
            If obj.Tag IsNot Nothing Then
                obj.BackColor = Me.BackColor
                obj.ForeColor = Color.Black
            End If
        Next
        ' The paint order within a set is wells, then blank, then controls. A control well is
        ' therefore drawn with red text even though it is also in SetsWells.
        For i = 0 To 95
            ' Names of a blank or controls no longer in the set are dropped.
            BlankNames(i) = ""
            ControlNames(i) = ""
            'Assign colour to well (with text in black)
            If SetsWells(i).Length <> 1 Then
                For Each obj In Me.Controls
                    If obj.Tag IsNot Nothing Then
                        If SetsWells(i).IndexOf(":" & CStr(obj.Tag) & ":") <> -1 Then
                            obj.BackColor = SetsColour(i)
                            obj.ForeColor = Color.Black
                        End If
                    End If
                Next
            End If

            'If blank then colour white with blank coloured background
            If SetsBlank(i).Length <> 1 Then
                ' Only the first matching well is used, so BlankNames holds one label.
                For Each obj In Me.Controls
                    If obj.Tag IsNot Nothing Then
                        If SetsBlank(i).IndexOf(":" & CStr(obj.Tag) & ":") <> -1 Then
                            obj.ForeColor = Color.White
                            obj.BackColor = SetsColour(i)
                            BlankNames(i) = obj.Text
                            Exit For
                        End If
                    End If
                Next
            End If

            ' A length of 1 (just ":") means there are no controls, which keeps the Substring
            ' below from running on an empty name list.
            If SetsControl(i).Length <> 1 Then
                'If control then put red text
                For Each obj In Me.Controls
                    If obj.Tag IsNot Nothing Then
                        If SetsControl(i).IndexOf(":" & CStr(obj.Tag) & ":") <> -1 Then
                            obj.ForeColor = Color.Red
                            obj.BackColor = SetsColour(i)
                            ' Each name is prefixed with ", ", and the Substring(2) after the loop
                            ' removes the leading one. For example, ", A1, B1" becomes "A1, B1".
                            ControlNames(i) &= ", " & obj.Text
                        End If
                    End If
                Next
                ControlNames(i) = ControlNames(i).Substring(2)
            End If
        Next
    End Sub

    'Because blank and control are mutually exclusive this resets the opposite option (in all cases)
    Private Sub chkBlank_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBlank.CheckedChanged
        ' Unchecking the other box fires its handler, but that handler changes nothing more
        ' because its own box is then unchecked.
        If chkBlank.Checked = True Then chkControl.Checked = False
    End Sub

    'Changing control then:
    '1) toggles annotation checkboxes
    '2) Because blank and control are mutually exclusive this resets the opposite option (in all cases)
    Private Sub chkControl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkControl.CheckedChanged
        If chkControl.Checked = True Then chkBlank.Checked = False

        ' The deviation inputs are enabled only in control mode, since Add_Button reads them only
        ' when placing a control.
        If chkControl.Checked Then
            lblX.Enabled = True
            lblY.Enabled = True
            txtX.Enabled = True
            txtY.Enabled = True
        Else
            lblX.Enabled = False
            lblY.Enabled = False
            txtX.Enabled = False
            txtY.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Clamps the X deviation to 0 to 100 and replaces non-numeric text with 0. Values in range are
    ''' left as typed.
    ''' </summary>
    Private Sub txtX_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtX.LostFocus
        Try
            Dim x As Single = CSng(txtX.Text)
            If x > 100 Then
                txtX.Text = "100"
            ElseIf x < 0 Then
                txtX.Text = "0"
            Else
            End If
        Catch ex As Exception
            txtX.Text = "0"
        End Try
    End Sub
    ''' <summary>
    ''' Same clamp for the Y deviation, which is a percent here and is scaled only when Add_Button
    ''' stores it.
    ''' </summary>
    Private Sub txtY_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtY.LostFocus
        Try
            Dim y As Single = CSng(txtY.Text)
            If y > 100 Then
                txtY.Text = "100"
            ElseIf y < 0 Then
                txtY.Text = "0"
            Else
            End If
        Catch ex As Exception
            txtY.Text = "0"
        End Try
    End Sub
    ''' <summary>
    ''' The inner Try fixes the text, clamped to 0 to 100 or set to 50 when non-numeric. The outer
    ''' one stores it rounded to two decimals for the selected set.
    ''' </summary>
    Private Sub txttempCutOff_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txttempCutOff.LostFocus
        Try
            Dim x As Single
            Try
                x = CSng(txttempCutOff.Text)
                If x > 100 Then
                    txttempCutOff.Text = "100"
                ElseIf x < 0 Then
                    txttempCutOff.Text = "0"
                End If
            Catch ex As Exception
                txttempCutOff.Text = "50"
            End Try

            SetsCutOff(cboSets.SelectedIndex, 0) = Math.Round(CSng(txttempCutOff.Text), 2)
        Catch ex As Exception
            ' This is reached only if the corrected text still fails to convert. The set then gets
            ' 50.
            SetsCutOff(cboSets.SelectedIndex, 0) = 50
        End Try
    End Sub
    ''' <summary>
    ''' The dF/dT cut-off is typed as a percent, clamped to 0 to 50, and defaults to 10 when
    ''' non-numeric.
    ''' </summary>
    Private Sub txtYCutOff_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtYCutOff.LostFocus
        Try
            Dim x As Single
            Try
                x = CSng(txtYCutOff.Text)
                If x > 50 Then
                    txtYCutOff.Text = "50"
                    x = 50
                ElseIf x < 0 Then
                    txtYCutOff.Text = "0"
                    x = 0
                End If
            Catch ex As Exception
                txtYCutOff.Text = "10"
                x = 10
            End Try

            ' Converts the percent to the stored scale. For example, 10 becomes 570 * 10 / 100 =
            ' 57, which DrawButtons and cboSets_SelectedIndexChanged turn back into 10.
            x = 570 * x / 100
            SetsCutOff(cboSets.SelectedIndex, 1) = Math.Round(x, 2)

        Catch ex As Exception
            SetsCutOff(cboSets.SelectedIndex, 1) = 10
        End Try
    End Sub
    ''' <summary>
    ''' Any of the twelve boxes saves all of them for the selected set. Positions 0 to 5 are chkana1
    ''' to chkana6 and positions 6 to 11 are chkSS1 to chkSS6.
    ''' </summary>
    Private Sub chkAnalyse_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkana1.CheckedChanged, chkana3.CheckedChanged, chkana4.CheckedChanged, chkana5.CheckedChanged, chkana6.CheckedChanged, chkana2.CheckedChanged, chkSS6.CheckedChanged, chkSS1.CheckedChanged, chkSS4.CheckedChanged, chkSS2.CheckedChanged, chkSS5.CheckedChanged, chkSS3.CheckedChanged
        Dim n As Integer = cboSets.SelectedIndex
        If bLoading = False Then
            SetsAnalysis(n, 0) = chkana1.Checked
            SetsAnalysis(n, 1) = chkana2.Checked
            SetsAnalysis(n, 2) = chkana3.Checked
            SetsAnalysis(n, 3) = chkana4.Checked
            SetsAnalysis(n, 4) = chkana5.Checked
            SetsAnalysis(n, 5) = chkana6.Checked
            SetsAnalysis(n, 6) = chkSS1.Checked
            SetsAnalysis(n, 7) = chkSS2.Checked
            SetsAnalysis(n, 8) = chkSS3.Checked
            SetsAnalysis(n, 9) = chkSS4.Checked
            SetsAnalysis(n, 10) = chkSS5.Checked
            SetsAnalysis(n, 11) = chkSS6.Checked
        End If
    End Sub

    ''' <summary>
    ''' Pressing C or c on a focused well fills or toggles its column, and R or r its row. Other
    ''' keys are ignored.
    ''' </summary>
    Private Sub btnWell_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btnA6.KeyPress, btnA1.KeyPress, btnA2.KeyPress, btnA3.KeyPress, btnA4.KeyPress, btnA5.KeyPress, btnA7.KeyPress, btnA8.KeyPress, btnA9.KeyPress, btnA10.KeyPress, btnA11.KeyPress, btnA12.KeyPress, btnB1.KeyPress, btnB2.KeyPress, btnB3.KeyPress, btnB4.KeyPress, btnB5.KeyPress, btnB6.KeyPress, btnB7.KeyPress, btnB8.KeyPress, btnB9.KeyPress, btnB10.KeyPress, btnB11.KeyPress, btnB12.KeyPress, btnC1.KeyPress, btnC2.KeyPress, btnC3.KeyPress, btnC4.KeyPress, btnC5.KeyPress, btnC12.KeyPress, btnC11.KeyPress, btnE12.KeyPress, btnE11.KeyPress, btnE10.KeyPress, btnE9.KeyPress, btnE8.KeyPress, btnE7.KeyPress, btnE6.KeyPress, btnE5.KeyPress, btnE4.KeyPress, btnE3.KeyPress, btnE2.KeyPress, btnE1.KeyPress, btnD12.KeyPress, btnD11.KeyPress, btnD10.KeyPress, btnD9.KeyPress, btnD8.KeyPress, btnD7.KeyPress, btnD6.KeyPress, btnD5.KeyPress, btnD4.KeyPress, btnD3.KeyPress, btnD2.KeyPress, btnD1.KeyPress, btnC10.KeyPress, btnC9.KeyPress, btnC8.KeyPress, btnC7.KeyPress, btnC6.KeyPress, btnF10.KeyPress, btnF9.KeyPress, btnF8.KeyPress, btnF7.KeyPress, btnF6.KeyPress, btnF12.KeyPress, btnF11.KeyPress, btnF5.KeyPress, btnF4.KeyPress, btnF3.KeyPress, btnF2.KeyPress, btnF1.KeyPress, btnH12.KeyPress, btnH11.KeyPress, btnH10.KeyPress, btnH9.KeyPress, btnH8.KeyPress, btnH7.KeyPress, btnH6.KeyPress, btnH5.KeyPress, btnH4.KeyPress, btnH3.KeyPress, btnH2.KeyPress, btnH1.KeyPress, btnG12.KeyPress, btnG11.KeyPress, btnG10.KeyPress, btnG9.KeyPress, btnG8.KeyPress, btnG7.KeyPress, btnG6.KeyPress, btnG5.KeyPress, btnG4.KeyPress, btnG3.KeyPress, btnG2.KeyPress, btnG1.KeyPress
        Dim Btn As System.Windows.Forms.Button = CType(sender, System.Windows.Forms.Button)
        Dim BtnTag As String = Btn.Tag.ToString
        Dim KeyPressed As Char = e.KeyChar
        If KeyPressed = "C"c OrElse KeyPressed = "c"c Then
            Add_Col(BtnTag)
        ElseIf KeyPressed = "R"c OrElse KeyPressed = "r"c Then
            Add_Row(BtnTag)
        End If
    End Sub
#End Region

    'Draw well image
    Friend Sub Draw_Wells(ByVal File_Name As String)
        ' The bitmap is the size of gbPlate less 8 pixels in height, starting white.
        Dim bmp As New Bitmap(gbPlate.Width, gbPlate.Height - 8, System.Drawing.Imaging.PixelFormat.Format32bppRgb)
        Dim gfx As Graphics = Graphics.FromImage(bmp)
        gfx.Clear(Color.White)
        Dim brush As New SolidBrush(Color.Blue)
        Dim font As Font = btnA1.Font
        ' Btn_Colour runs first so the colours copied below match the current set data.
        Btn_Colour()
        Dim obj As Control
        For Each obj In Me.Controls
            If obj.Tag IsNot Nothing Then
                brush.Color = obj.BackColor
                ' Well positions are form coordinates, shifted by fixed offsets onto the bitmap.
                ' Each cell takes the button's current back colour, and its label takes the fore
                ' colour.
                gfx.FillRectangle(brush, obj.Left - 8, obj.Top - 16, obj.Width, obj.Height)
                brush.Color = obj.ForeColor
                ' Three-character labels such as "A10" start 3 pixels further left than
                ' two-character ones such as "A1".
                If obj.Text.Length = 3 Then
                    gfx.DrawString(obj.Text, font, brush, obj.Left - 4, obj.Top - 11)
                Else
                    gfx.DrawString(obj.Text, font, brush, obj.Left - 1, obj.Top - 11)
                End If
            End If
        Next
        ' The bitmap is saved before the brush, graphics and bitmap are disposed.
        bmp.Save(File_Name)
        brush.Dispose()
        gfx.Dispose()
        bmp.Dispose()
    End Sub
End Class
