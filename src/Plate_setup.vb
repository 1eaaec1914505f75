Partial Public Class Plate_setup
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Buttons named by row letter A to E and column 1 to 12. WithEvents lets Handles clauses bind
    ''' their Click and other events, and the declaration order has no effect on layout or event
    ''' wiring.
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
    ''' Field initializers run before the constructor body, so this is already True while
    ''' InitializeComponent runs and stays True until other code clears it.
    ''' </summary>
    Dim bLoading As Boolean = True

    'make public variables
    Public SetsName(95) As String
    ''' <summary>
    ''' Every per-index array below has upper bound 95, giving 96 slots indexed 0 to 95, so a loop
    ''' must run To 95 and not To 96. String slots start as Nothing, not as empty strings.
    ''' </summary>
    Public SetsBlank(95) As String
    Public SetsWells(95) As String
    ''' <summary>
    ''' Unset slots hold the default Color value, Color.Empty, until assigned.
    ''' </summary>
    Public SetsColour(95) As Drawing.Color
    Public SetsControl() As String = New String(95) {}
    Public SetsWellName() As String = New String(95) {}
    ''' <summary>
    ''' The second dimension has upper bound 1, so each index carries exactly two Single values, at
    ''' 0 and 1, both starting at 0.
    ''' </summary>
    Public SetsDeviation(95, 1) As Single
    Public SetsCutOff(95, 1) As Single
    Public setsPlateName As String
    ''' <summary>
    ''' Each index carries twelve flags, columns 0 to 11, all False until set.
    ''' </summary>
    Public SetsAnalysis(95, 11) As Boolean
    ''' <summary>
    ''' Two Single values per index, at 0 and 1, sized to match the other per-index arrays.
    ''' </summary>
    Public XY(95, 1) As Single
    Dim BlankNames() As String = New String(95) {}
    Dim ControlNames() As String = New String(95) {}
    ''' <summary>
    ''' Starts False, the Boolean default, because it has no initializer.
    ''' </summary>
    Dim Off As Boolean

    ''' <summary>
    ''' InitializeComponent runs first, so any setup added here that touches the buttons must come
    ''' after it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is disposed only on the explicit Dispose path and only if it
        ' was created; on the finalizer path disposing is False and no other managed objects are
        ' touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Form dispose runs in both paths, even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

End Class
