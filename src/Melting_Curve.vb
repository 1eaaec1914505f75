' Holds the state of a Windows Forms window: its menu, picture box, buttons, combo box and label,
' plus per-set arrays each sized for 96 sets (indices 0 to 95). The constructor builds the
' controls through InitializeComponent, and Dispose releases the designer's component container
' before the base form disposes itself. A tab-separated 8 by 12 template string, one cell per set,
' is kept alongside these arrays.
Partial Public Class Melting_Curve
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents mm1 As System.Windows.Forms.MainMenu
    Friend WithEvents mmFile As System.Windows.Forms.MenuItem
    Friend WithEvents mmMRun As System.Windows.Forms.MenuItem
    Friend WithEvents mmSave As System.Windows.Forms.MenuItem
    Friend WithEvents mmSaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents mmExit As System.Windows.Forms.MenuItem
    Friend WithEvents mmHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mmNone As System.Windows.Forms.MenuItem
    Friend WithEvents mmMe As System.Windows.Forms.MenuItem
    Friend WithEvents pbMeltCurve As System.Windows.Forms.PictureBox
    Friend WithEvents btnDraw As System.Windows.Forms.Button
    Friend WithEvents btnAdjust As System.Windows.Forms.Button
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mmPSave As System.Windows.Forms.MenuItem
    Friend WithEvents mmPSaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents mmPOpen As System.Windows.Forms.MenuItem
    Friend WithEvents cboSets As System.Windows.Forms.ComboBox
    Friend WithEvents btnStats As System.Windows.Forms.Button
    Friend WithEvents mmPClear As System.Windows.Forms.MenuItem
    Friend WithEvents mmExport As System.Windows.Forms.MenuItem
    Friend WithEvents mmCurrentFile As System.Windows.Forms.MenuItem
    Friend WithEvents mmAllFile As System.Windows.Forms.MenuItem
    Friend WithEvents mmPNew As System.Windows.Forms.MenuItem
    Friend WithEvents mmPView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mmBatch As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents miView As System.Windows.Forms.MenuItem
    Friend WithEvents miScale As System.Windows.Forms.MenuItem
    Private iPeak As Int32 = 5
    ''' <summary>
    ''' Graphics and Bitmap are disposable; nothing in Dispose releases them.
    ''' </summary>
    Private g As Graphics
    Private btm As Bitmap
    ''' <summary>
    ''' The temperature (0) and dF/dT (1) stringency factors of each of the 96 sets.
    ''' </summary>
    Private XYfactor(95, 1) As Single
    Dim bSelectJob As Boolean = False
    Dim bSelectPeaks As Boolean = False
    Dim bSelectPeaksShoulders As Boolean = False
    Dim bSelectShoulders As Boolean = False
    Dim bdFdTCutOff As Boolean = False
    Dim PlateFileName As String
    Dim DataFileName As String
    ''' <summary>
    ''' In Visual Basic the bounds are upper indices, so (0, 0) declares a one-element array rather
    ''' than an empty one.
    ''' </summary>
    Dim MeltData(0, 0) As Single
    Dim Temperature(0) As Single
    ''' <summary>
    ''' Bounds 6, 1 and 95 give 7 by 2 by 96 values; the last index runs over the 96 sets.
    ''' </summary>
    Dim sTF(6, 1, 95) As Single
    Dim PeakCount(95) As Int32
    ''' <summary>
    ''' A single As clause in a Visual Basic declaration types every name in the list, so all eight
    ''' variables here are Single.
    ''' </summary>
    Private sX, sXp, sXm, sY, sYp, sYm, sngAveX, sngAveY As Single
    Dim iM(95) As Single
    Dim blnShoulder As Boolean
    ''' <summary>
    ''' The (95, 5) arrays hold six values per set; ssSXmpYmp is 4 by 6 and is not indexed by set.
    ''' </summary>
    Private ssX(95, 5), ssY(95, 5), ssSXmpYmp(3, 5) As Single
    ''' <summary>
    ''' 12 analysis flags for each of the 96 sets, indexed by set first.
    ''' </summary>
    Dim SetsAnalyse(95, 11) As Boolean
    Dim SetsName(95), SetsBlank(95), SetsWells(95), SetsControls(95), SetsWellName(95) As String
    ''' <summary>
    ''' SetsDeviation and SetsCutoff keep two values per set (second index 0 or 1); SetBrightness
    ''' keeps one.
    ''' </summary>
    Dim SetsDeviation(95, 1), SetsCutoff(95, 1), SetBrightness(95) As Single
    Dim SetsColour(95) As Color
    Dim intCrudScore(95) As Int32
    Dim FaintestBrightness As Single
    Private sngScale As Single = 1
    ''' <summary>
    ''' Starts in Draw mode until something assigns another Function_To_Do value.
    ''' </summary>
    Private What_to_draw As Function_To_Do = Function_To_Do.Draw
    ''' <summary>
    ''' A header row holds tabs and column numbers 1 to 12, then rows A to H each hold 12
    ''' tab-separated tokens, and every row ends in CR LF. For example, row B, column 3 holds
    ''' ";b3;". Each token is wrapped in semicolons, so ";b1;" cannot be matched inside ";b12;" when
    ''' a token is searched for. The 8 by 12 grid gives 96 cells, matching the 96 sets.
    ''' </summary>
    Dim strResultPlate As String = vbTab & "1" & vbTab & "2" & vbTab & "3" & vbTab & "4" & vbTab & "5" & vbTab & "6" & vbTab & "7" & vbTab & "8" & vbTab & "9" & vbTab & "10" & vbTab & "11" & vbTab & "12" & vbCr & vbLf & _
"A" & vbTab & ";a1;" & vbTab & ";a2;" & vbTab & ";a3;" & vbTab & ";a4;" & vbTab & ";a5;" & vbTab & ";a6;" & vbTab & ";a7;" & vbTab & ";a8;" & vbTab & ";a9;" & vbTab & ";a10;" & vbTab & ";a11;" & vbTab & ";a12;" & vbCr & vbLf & _
"B" & vbTab & ";b1;" & vbTab & ";b2;" & vbTab & ";b3;" & vbTab & ";b4;" & vbTab & ";b5;" & vbTab & ";b6;" & vbTab & ";b7;" & vbTab & ";b8;" & vbTab & ";b9;" & vbTab & ";b10;" & vbTab & ";b11;" & vbTab & ";b12;" & vbCr & vbLf & _
"C" & vbTab & ";c1;" & vbTab & ";c2;" & vbTab & ";c3;" & vbTab & ";c4;" & vbTab & ";c5;" & vbTab & ";c6;" & vbTab & ";c7;" & vbTab & ";c8;" & vbTab & ";c9;" & vbTab & ";c10;" & vbTab & ";c11;" & vbTab & ";c12;" & vbCr & vbLf & _
"D" & vbTab & ";d1;" & vbTab & ";d2;" & vbTab & ";d3;" & vbTab & ";d4;" & vbTab & ";d5;" & vbTab & ";d6;" & vbTab & ";d7;" & vbTab & ";d8;" & vbTab & ";d9;" & vbTab & ";d10;" & vbTab & ";d11;" & vbTab & ";d12;" & vbCr & vbLf & _
"E" & vbTab & ";e1;" & vbTab & ";e2;" & vbTab & ";e3;" & vbTab & ";e4;" & vbTab & ";e5;" & vbTab & ";e6;" & vbTab & ";e7;" & vbTab & ";e8;" & vbTab & ";e9;" & vbTab & ";e10;" & vbTab & ";e11;" & vbTab & ";e12;" & vbCr & vbLf & _
"F" & vbTab & ";f1;" & vbTab & ";f2;" & vbTab & ";f3;" & vbTab & ";f4;" & vbTab & ";f5;" & vbTab & ";f6;" & vbTab & ";f7;" & vbTab & ";f8;" & vbTab & ";f9;" & vbTab & ";f10;" & vbTab & ";f11;" & vbTab & ";f12;" & vbCr & vbLf & _
"G" & vbTab & ";g1;" & vbTab & ";g2;" & vbTab & ";g3;" & vbTab & ";g4;" & vbTab & ";g5;" & vbTab & ";g6;" & vbTab & ";g7;" & vbTab & ";g8;" & vbTab & ";g9;" & vbTab & ";g10;" & vbTab & ";g11;" & vbTab & ";g12;" & vbCr & vbLf & _
"H" & vbTab & ";h1;" & vbTab & ";h2;" & vbTab & ";h3;" & vbTab & ";h4;" & vbTab & ";h5;" & vbTab & ";h6;" & vbTab & ";h7;" & vbTab & ";h8;" & vbTab & ";h9;" & vbTab & ";h10;" & vbTab & ";h11;" & vbTab & ";h12;" & vbCr & vbLf
    Dim tempPlate As String
    Dim iTick As Int32 = -1
    Dim ix, iy, iex, iey As Int32
    ''' <summary>
    ''' The palette has 26 colours, indices 0 to 25; an index of 26 or more raises
    ''' IndexOutOfRangeException.
    ''' </summary>
    Dim This_Colour() As Color = {Color.Aqua, Color.DodgerBlue, Color.Brown, Color.Chocolate, Color.Firebrick, Color.DeepSkyBlue, Color.Gray, Color.HotPink, Color.Indigo, Color.IndianRed, Color.Khaki, Color.LawnGreen, Color.Magenta, Color.Maroon, Color.Navy, Color.Orange, Color.Plum, Color.Purple, Color.RoyalBlue, Color.SteelBlue, Color.Tan, Color.Tomato, Color.Violet, Color.Wheat, Color.Yellow, Color.PowderBlue}
    Private Exclude As Boolean = True
    Private STDEV As Boolean = True
    Private ShoulderInOutput As Boolean
    Private avX, avY, sdX, sdY As Single
    Private Off As Boolean
#End Region

    ''' <summary>
    ''' Visual Basic runs the field initializers above after MyBase.New and before
    ''' InitializeComponent, so defaults such as iPeak = 5 and sngScale = 1 are set before any
    ''' control exists.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call, not when the form is
        ' finalized.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form's Dispose runs on both paths so that its window handle and child controls
        ' are released.
        MyBase.Dispose(disposing)
    End Sub

End Class
