Partial Public Class Plate_setup
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' One button per well, rows A to H by columns 1 to 12, 96 in all. Because they are WithEvents,
    ''' assigning a new control to one of these fields moves its Handles-clause handlers to the new
    ''' control.
    ''' </summary>
    Friend WithEvents btnA6 As System.Windows.Forms.Button
    Friend WithEvents btnA1 As System.Windows.Forms.Button
    Friend WithEvents btnA2 As System.Windows.Forms.Button
    Friend WithEvents btnA3 As System.Windows.Forms.Button
    Friend WithEvents btnA4 As System.Windows.Forms.Button
    Friend WithEvents btnA5 As System.Windows.Forms.Button
    Friend WithEvents btnA7 As System.Windows.Forms.Button
    Friend WithEvents btnA8 As System.Windows.Forms.Button
    Friend WithEvents btnA9 As System.Windows.Forms.Button
    Friend WithEvents btnA10 As System.Windows.Forms.Button
    Friend WithEvents btnA11 As System.Windows.Forms.Button
    Friend WithEvents btnA12 As System.Windows.Forms.Button
    Friend WithEvents btnB1 As System.Windows.Forms.Button
    Friend WithEvents btnB2 As System.Windows.Forms.Button
    Friend WithEvents btnB3 As System.Windows.Forms.Button
    Friend WithEvents btnB4 As System.Windows.Forms.Button
    Friend WithEvents btnB5 As System.Windows.Forms.Button
    Friend WithEvents btnB6 As System.Windows.Forms.Button
    Friend WithEvents btnB7 As System.Windows.Forms.Button
    Friend WithEvents btnB8 As System.Windows.Forms.Button
    Friend WithEvents btnB9 As System.Windows.Forms.Button
    Friend WithEvents btnB10 As System.Windows.Forms.Button
    Friend WithEvents btnB11 As System.Windows.Forms.Button
    Friend WithEvents btnB12 As System.Windows.Forms.Button
    Friend WithEvents btnC1 As System.Windows.Forms.Button
    Friend WithEvents btnC2 As System.Windows.Forms.Button
    Friend WithEvents btnC3 As System.Windows.Forms.Button
    Friend WithEvents btnC4 As System.Windows.Forms.Button
    Friend WithEvents btnC5 As System.Windows.Forms.Button
    Friend WithEvents btnC12 As System.Windows.Forms.Button
    Friend WithEvents btnC11 As System.Windows.Forms.Button
    Friend WithEvents btnE12 As System.Windows.Forms.Button
    Friend WithEvents btnE11 As System.Windows.Forms.Button
    Friend WithEvents btnE10 As System.Windows.Forms.Button
    Friend WithEvents btnE9 As System.Windows.Forms.Button
    Friend WithEvents btnE8 As System.Windows.Forms.Button
    Friend WithEvents btnE7 As System.Windows.Forms.Button
    Friend WithEvents btnE6 As System.Windows.Forms.Button
    Friend WithEvents btnE5 As System.Windows.Forms.Button
    Friend WithEvents btnE4 As System.Windows.Forms.Button
    Friend WithEvents btnE3 As System.Windows.Forms.Button
    Friend WithEvents btnE2 As System.Windows.Forms.Button
    Friend WithEvents btnE1 As System.Windows.Forms.Button
    Friend WithEvents btnD12 As System.Windows.Forms.Button
    Friend WithEvents btnD11 As System.Windows.Forms.Button
    Friend WithEvents btnD10 As System.Windows.Forms.Button
    Friend WithEvents btnD9 As System.Windows.Forms.Button
    Friend WithEvents btnD8 As System.Windows.Forms.Button
    Friend WithEvents btnD7 As System.Windows.Forms.Button
    Friend WithEvents btnD6 As System.Windows.Forms.Button
    Friend WithEvents btnD5 As System.Windows.Forms.Button
    Friend WithEvents btnD4 As System.Windows.Forms.Button
    Friend WithEvents btnD3 As System.Windows.Forms.Button
    Friend WithEvents btnD2 As System.Windows.Forms.Button
    Friend WithEvents btnD1 As System.Windows.Forms.Button
    Friend WithEvents btnC10 As System.Windows.Forms.Button
    Friend WithEvents btnC9 As System.Windows.Forms.Button
    Friend WithEvents btnC8 As System.Windows.Forms.Button
    Friend WithEvents btnC7 As System.Windows.Forms.Button
    Friend WithEvents btnC6 As System.Windows.Forms.Button

    ''' <summary>
    ''' Field initialisers run before the body of Sub New, so this is already True while
    ''' InitializeComponent raises events for the controls it sets up.
    ''' </summary>
    Dim bLoading As Boolean = True

    'make public variables
    Public SetsName(95) As String
    ''' <summary>
    ''' An upper bound of 95 gives 96 slots, indices 0 to 95, one per well. Index 96 throws
    ''' IndexOutOfRangeException. Elements start as Nothing, not as empty strings, so read them with
    ''' that in mind.
    ''' </summary>
    Public SetsBlank(95) As String
    Public SetsWells(95) As String
    ''' <summary>
    ''' Unset entries hold the default Color, which equals Color.Empty, not a visible colour.
    ''' </summary>
    Public SetsColour(95) As Drawing.Color
    ''' <summary>
    ''' This has the same size and starting contents as the arrays declared with a bound, so both
    ''' forms can be indexed the same way.
    ''' </summary>
    Public SetsControl() As String = New String(95) {}
    Public SetsWellName() As String = New String(95) {}
    ''' <summary>
    ''' This is 96 rows by 2 columns. Both bounds are inclusive, so valid indices are (0 to 95, 0 to
    ''' 1), and every value starts at 0.
    ''' </summary>
    Public SetsDeviation(95, 1) As Single
    Public SetsCutOff(95, 1) As Single
    Public setsPlateName As String
    ''' <summary>
    ''' This is 96 rows by 12 columns, and every entry starts as False.
    ''' </summary>
    Public SetsAnalysis(95, 11) As Boolean
    ''' <summary>
    ''' The shape is 96 by 2, matching SetsDeviation and SetsCutOff, and values start at 0.
    ''' </summary>
    Public XY(95, 1) As Single
    ''' <summary>
    ''' These private arrays match the public ones in size, so the same index range applies.
    ''' </summary>
    Dim BlankNames() As String = New String(95) {}
    Dim ControlNames() As String = New String(95) {}
    ''' <summary>
    ''' This starts as False.
    ''' </summary>
    Dim Off As Boolean

    ''' <summary>
    ''' Every WithEvents control field is Nothing until InitializeComponent returns, so no control
    ''' can be touched before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when no container was created. When disposing is False the call
        ' comes from finalisation, and managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This is reached whether or not components existed, so the base form always releases its
        ' own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
