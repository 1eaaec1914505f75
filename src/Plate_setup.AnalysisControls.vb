Partial Class Plate_setup
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets methods of this class bind to these controls with Handles clauses, and a
    ''' handler stays attached when a new control is assigned to the field.
    ''' </summary>
    Friend WithEvents lblX As System.Windows.Forms.Label
    Friend WithEvents txtY As System.Windows.Forms.TextBox
    Friend WithEvents txtX As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    ''' <summary>
    ''' Both cutoff fields are TextBoxes, so their values arrive as strings and need parsing before
    ''' numeric use.
    ''' </summary>
    Friend WithEvents txttempCutOff As System.Windows.Forms.TextBox
    Friend WithEvents txtYCutOff As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The six chkana boxes are numbered 1 to 6; declaration order has no effect on behaviour.
    ''' </summary>
    Friend WithEvents chkana1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkana3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkana4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkana5 As System.Windows.Forms.CheckBox
    Friend WithEvents chkana6 As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkana2 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A ToolTip shows text for a control only after SetToolTip is called for that control.
    ''' </summary>
    Friend WithEvents ttpPlate As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' The six chkSS boxes, numbered 1 to 6, are declared out of numeric order.
    ''' </summary>
    Friend WithEvents chkSS6 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSS1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSS4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSS2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSS5 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSS3 As System.Windows.Forms.CheckBox
End Class
