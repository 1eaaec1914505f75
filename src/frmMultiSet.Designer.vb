Partial Class frmMultiSet
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents gpPickSets As System.Windows.Forms.GroupBox
    Friend WithEvents btnDone As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents chkLstSet As System.Windows.Forms.CheckedListBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.gpPickSets = New System.Windows.Forms.GroupBox
        Me.chkLstSet = New System.Windows.Forms.CheckedListBox
        Me.btnDone = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.gpPickSets.SuspendLayout()
        Me.SuspendLayout()
        '
        'gpPickSets
        '
        Me.gpPickSets.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gpPickSets.Controls.Add(Me.chkLstSet)
        Me.gpPickSets.Location = New System.Drawing.Point(8, 8)
        Me.gpPickSets.Name = "gpPickSets"
        Me.gpPickSets.Size = New System.Drawing.Size(272, 216)
        Me.gpPickSets.TabIndex = 0
        Me.gpPickSets.TabStop = False
        Me.gpPickSets.Text = "Pick sets"
        '
        'chkLstSet
        '
        Me.chkLstSet.Location = New System.Drawing.Point(6, 19)
        Me.chkLstSet.Name = "chkLstSet"
        Me.chkLstSet.Size = New System.Drawing.Size(260, 184)
        Me.chkLstSet.TabIndex = 0
        '
        'btnDone
        '
        Me.btnDone.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnDone.Location = New System.Drawing.Point(208, 232)
        Me.btnDone.Name = "btnDone"
        Me.btnDone.Size = New System.Drawing.Size(72, 24)
        Me.btnDone.TabIndex = 1
        Me.btnDone.Text = "Draw"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(128, 232)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 24)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'frmMultiSet
        '
        Me.AcceptButton = Me.btnDone
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnDone)
        Me.Controls.Add(Me.gpPickSets)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmMultiSet"
        Me.Text = "Multiple set selection"
        Me.gpPickSets.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
