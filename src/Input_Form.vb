''' <summary>
''' A modal input dialog that shows a prompt, takes one typed value and accepts it only when it
''' passes the check for the chosen value type. The constructors store the prompt, title, starting
''' text, bounds and type in fields and fill the label and text box. The Load handler fills them
''' again from those fields and focuses the text box. The OK handler checks the trimmed text and
''' either stores it in sValue, sets DialogResult to OK and closes, or shows a message and leaves
''' the dialog open. After an OK result, callers read the value through the conversion properties.
''' </summary>
Public Class Input_Form

    Public Enum Value_Type
        tSingle
        tInteger
        tString
        email
        tDouble
    End Enum

    Private sPrompt As String
    Private sTitle As String
    ''' <summary>
    ''' Holds the starting text until OK accepts an entry, and the conversion properties read from
    ''' it.
    ''' </summary>
    Private sValue As String
    Private VT As Value_Type
    ''' <summary>
    ''' dmax and dmin are inclusive numeric limits for the number types and length limits for text.
    ''' The email case does not use them.
    ''' </summary>
    Private dmax As Double
    Private dmin As Double

    ''' <summary>
    ''' CInt parses sValue each time this is read, so a stored "3.7" reads as 4, and non-numeric
    ''' text throws here.
    ''' </summary>
    Public ReadOnly Property ToInteger() As Integer
        Get
            Return CInt(sValue)
        End Get
    End Property

    Public ReadOnly Property ToSingle() As Single
        Get
            Return CSng(sValue)
        End Get
    End Property

    Public ReadOnly Property ToDouble() As Double
        Get
            Return CDbl(sValue)
        End Get
    End Property

    Public ReadOnly Property TextToString() As String
        Get
            Return sValue
        End Get
    End Property

    ''' <summary>
    ''' Constructor for numbers and email: Maximum and Minimum bound the entered number, both
    ''' inclusive.
    ''' </summary>
    Public Sub New(ByVal Prompt As String, ByVal Value As String, ByVal Title As String, _
                    ByVal Maximum As Double, ByVal Minimum As Double, ByVal Data_Type As Value_Type)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        sPrompt = Prompt
        sTitle = Title
        sValue = Value
        VT = Data_Type
        Me.Text = Title
        lblText.Text = sPrompt
        txtInput.Text = Value
        dmax = Maximum
        dmin = Minimum

        ' The maximum is tested against the chosen type's limits, and any exception thrown here
        ' ends construction. tString and email pass with no test.
        Select Case VT
            Case Value_Type.tInteger
                If dmax > Integer.MaxValue Or dmax < Integer.MinValue Then
                    Throw New Exception("Out of range of a integer")
                End If
            Case Value_Type.tSingle
                If dmax > Single.MaxValue Or dmax < Single.MinValue Then
                    Throw New Exception("Out of range of a single")
                End If
            Case Value_Type.tDouble
                If dmax > Double.MaxValue Or dmax < Double.MinValue Then
                    Throw New Exception("Out of range of a double")
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Constructor for text: the bounds are lengths of the trimmed text, and the type is always
    ''' tString.
    ''' </summary>
    Public Sub New(ByVal Prompt As String, ByVal Value As String, ByVal Maximum_length As Integer, _
                    ByVal Minimum_length As Integer, ByVal Title As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        sPrompt = Prompt
        sTitle = Title
        sValue = Value
        VT = Value_Type.tString
        Me.Text = Title
        lblText.Text = sPrompt
        txtInput.Text = Value
        dmax = Maximum_length
        dmin = Minimum_length

    End Sub

    ''' <summary>
    ''' Each branch either accepts the entry and closes with OK, or catches any failure, parse
    ''' errors included, and shows a message while the dialog stays open.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Select Case VT
            Case Value_Type.tInteger
                Try
                    ' CInt rounds text that has a fraction, so "3.7" becomes 4 and is
                    ' range-checked as 4, while sValue keeps the text "3.7".
                    Dim i As Integer = CInt(txtInput.Text.Trim)
                    If i < dmin Or i > dmax Then
                        Throw New Exception("Range")
                    End If
                    sValue = txtInput.Text.Trim
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                Catch ex As Exception
                    ' The bounds are shown rounded by CInt, so a limit of 2.5 appears as 2.
                    MsgBox("You entered a number out of the required range" & vbCrLf & "(" & _
                    CInt(dmin) & " - " & CInt(dmax) & ")", MsgBoxStyle.Information, "Input Error")
                End Try
            Case Value_Type.tSingle
                Try
                    Dim i As Single = CSng(txtInput.Text.Trim)
                    If i < dmin Or i > dmax Then
                        Throw New Exception("Range")
                    End If
                    ' The single and double branches store the parsed number's ToString, not the
                    ' typed text.
                    sValue = i.ToString
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                Catch ex As Exception
                    MsgBox("You entered a number out of the required range" & vbCrLf & "(" & _
                    CSng(dmin) & " - " & CSng(dmax) & ")", MsgBoxStyle.Information, "Input Error")
                End Try
            Case Value_Type.tDouble
                Try
                    Dim i As Double = CDbl(txtInput.Text.Trim)
                    If i < dmin Or i > dmax Then
                        Throw New Exception("Range")
                    End If
                    sValue = i.ToString
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                Catch ex As Exception
                    MsgBox("You entered a number out of the required range" & vbCrLf & "(" & _
                    dmin & " - " & dmax & ")", MsgBoxStyle.Information, "Input Error")
                End Try
            Case Value_Type.tString
                Try
                    Dim i As Integer = txtInput.Text.Trim.Length
                    ' sValue takes the trimmed text before the length check, so a rejected entry
                    ' still replaces it.
                    sValue = txtInput.Text.Trim
                    ' The lower bound is dmin, and never below 1, so empty or all-space text is
                    ' rejected.
                    If i < 1 Or i < dmin Or i > dmax Then
                        Throw New Exception("Range")
                    End If
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                Catch ex As Exception
                    MsgBox("The text is not the expected length" & vbCrLf & "(" & _
                    CInt(dmin) & " - " & CInt(dmax) & ")", MsgBoxStyle.Information, "Input Error")
                End Try

            Case Value_Type.email
                Try
                    ' MailAddress throws on text that is not an address.
                    Dim address As New System.Net.Mail.MailAddress(txtInput.Text.Trim)
                    ' No bounds apply here, and any text that MailAddress parses is accepted.
                    sValue = txtInput.Text.Trim
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                Catch ex As Exception
                    MsgBox("The text is not an e-mail address", MsgBoxStyle.Information, "Input Error")
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' Cancel closes without any check, and callers tell it apart by DialogResult.Cancel.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Input_Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = sTitle
        lblText.Text = sPrompt
        txtInput.Text = sValue
        ' Focus goes to the text box so that typing starts there at once.
        Me.ActiveControl = txtInput
    End Sub

End Class
