Partial Public Class Melting_Curve
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Melting_Curve))
        Me.mm1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mmFile = New System.Windows.Forms.MenuItem()
        Me.mmMRun = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.mmSave = New System.Windows.Forms.MenuItem()
        Me.mmSaveAs = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.mmPOpen = New System.Windows.Forms.MenuItem()
        Me.mmPSave = New System.Windows.Forms.MenuItem()
        Me.mmPSaveAs = New System.Windows.Forms.MenuItem()
        Me.mmBatch = New System.Windows.Forms.MenuItem()
        Me.mmExit = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.mmPView = New System.Windows.Forms.MenuItem()
        Me.mmPNew = New System.Windows.Forms.MenuItem()
        Me.mmPClear = New System.Windows.Forms.MenuItem()
        Me.miView = New System.Windows.Forms.MenuItem()
        Me.miScale = New System.Windows.Forms.MenuItem()
        Me.miOne = New System.Windows.Forms.MenuItem()
        Me.miPointNine = New System.Windows.Forms.MenuItem()
        Me.miPointEight = New System.Windows.Forms.MenuItem()
        Me.miPointSeven = New System.Windows.Forms.MenuItem()
        Me.miPointSix = New System.Windows.Forms.MenuItem()
        Me.miPointFive = New System.Windows.Forms.MenuItem()
        Me.miPointFour = New System.Windows.Forms.MenuItem()
        Me.miPointThree = New System.Windows.Forms.MenuItem()
        Me.miCycleView = New System.Windows.Forms.MenuItem()
        Me.miAutoCycle = New System.Windows.Forms.MenuItem()
        Me.miCycleManual = New System.Windows.Forms.MenuItem()
        Me.miReset = New System.Windows.Forms.MenuItem()
        Me.miShowShoulder = New System.Windows.Forms.MenuItem()
        Me.miMultiSets = New System.Windows.Forms.MenuItem()
        Me.miAnalysis = New System.Windows.Forms.MenuItem()
        Me.miStringency = New System.Windows.Forms.MenuItem()
        Me.miTemp = New System.Windows.Forms.MenuItem()
        Me.miT15 = New System.Windows.Forms.MenuItem()
        Me.miT20 = New System.Windows.Forms.MenuItem()
        Me.miT25 = New System.Windows.Forms.MenuItem()
        Me.miT30 = New System.Windows.Forms.MenuItem()
        Me.miT35 = New System.Windows.Forms.MenuItem()
        Me.miT40 = New System.Windows.Forms.MenuItem()
        Me.miT45 = New System.Windows.Forms.MenuItem()
        Me.miT50 = New System.Windows.Forms.MenuItem()
        Me.miTC = New System.Windows.Forms.MenuItem()
        Me.miFT = New System.Windows.Forms.MenuItem()
        Me.miFT15 = New System.Windows.Forms.MenuItem()
        Me.miFT20 = New System.Windows.Forms.MenuItem()
        Me.miFT25 = New System.Windows.Forms.MenuItem()
        Me.miFT30 = New System.Windows.Forms.MenuItem()
        Me.miFT35 = New System.Windows.Forms.MenuItem()
        Me.miFT40 = New System.Windows.Forms.MenuItem()
        Me.miFT45 = New System.Windows.Forms.MenuItem()
        Me.miFT50 = New System.Windows.Forms.MenuItem()
        Me.miTFC = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.miCreateSet = New System.Windows.Forms.MenuItem()
        Me.miPeaks = New System.Windows.Forms.MenuItem()
        Me.miShoulders = New System.Windows.Forms.MenuItem()
        Me.miPeaksShoulders = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.miPrimary = New System.Windows.Forms.MenuItem()
        Me.miSecondary = New System.Windows.Forms.MenuItem()
        Me.midFdTCutOff = New System.Windows.Forms.MenuItem()
        Me.miExclude = New System.Windows.Forms.MenuItem()
        Me.miSTDEV = New System.Windows.Forms.MenuItem()
        Me.mmExport = New System.Windows.Forms.MenuItem()
        Me.mmCurrentFile = New System.Windows.Forms.MenuItem()
        Me.mmAllFile = New System.Windows.Forms.MenuItem()
        Me.miSaveImage = New System.Windows.Forms.MenuItem()
        Me.miSavePlateImage = New System.Windows.Forms.MenuItem()
        Me.mmHelp = New System.Windows.Forms.MenuItem()
        Me.mmNone = New System.Windows.Forms.MenuItem()
        Me.mmMe = New System.Windows.Forms.MenuItem()
        Me.pbMeltCurve = New System.Windows.Forms.PictureBox()
        Me.btnDraw = New System.Windows.Forms.Button()
        Me.btnAdjust = New System.Windows.Forms.Button()
        Me.btnStats = New System.Windows.Forms.Button()
        Me.cboSets = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tCycle = New System.Windows.Forms.Timer(Me.components)
        Me.BtnPrevious = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        CType(Me.pbMeltCurve, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mm1
        '
        Me.mm1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mmFile, Me.MenuItem2, Me.miView, Me.miAnalysis, Me.mmExport, Me.mmHelp})
        '
        'mmFile
        '
        Me.mmFile.Index = 0
        Me.mmFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mmMRun, Me.MenuItem1, Me.MenuItem3, Me.mmBatch, Me.mmExit})
        Me.mmFile.Text = "File"
        '
        'mmMRun
        '
        Me.mmMRun.Index = 0
        Me.mmMRun.Text = "Open data file..."
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mmSave, Me.mmSaveAs})
        Me.MenuItem1.Text = "Data"
        Me.MenuItem1.Visible = False
        '
        'mmSave
        '
        Me.mmSave.Index = 0
        Me.mmSave.Text = "Save "
        '
        'mmSaveAs
        '
        Me.mmSaveAs.Index = 1
        Me.mmSaveAs.Text = "Save As..."
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mmPOpen, Me.mmPSave, Me.mmPSaveAs})
        Me.MenuItem3.Text = "Plate files"
        '
        'mmPOpen
        '
        Me.mmPOpen.Index = 0
        Me.mmPOpen.Text = "Open..."
        '
        'mmPSave
        '
        Me.mmPSave.Index = 1
        Me.mmPSave.Text = "Save"
        '
        'mmPSaveAs
        '
        Me.mmPSaveAs.Index = 2
        Me.mmPSaveAs.Text = "Save as..."
        '
        'mmBatch
        '
        Me.mmBatch.Index = 3
        Me.mmBatch.Text = "Batch..."
        '
        'mmExit
        '
        Me.mmExit.Index = 4
        Me.mmExit.Text = "E&xit"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mmPView, Me.mmPNew, Me.mmPClear})
        Me.MenuItem2.Text = "Plate setup"
        '
        'mmPView
        '
        Me.mmPView.Index = 0
        Me.mmPView.Text = "View"
        '
        'mmPNew
        '
        Me.mmPNew.Index = 1
        Me.mmPNew.Text = "New..."
        '
        'mmPClear
        '
        Me.mmPClear.Index = 2
        Me.mmPClear.Text = "Clear"
        '
        'miView
        '
        Me.miView.Index = 2
        Me.miView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miScale, Me.miCycleView, Me.miShowShoulder, Me.miMultiSets})
        Me.miView.Text = "View"
        '
        'miScale
        '
        Me.miScale.Index = 0
        Me.miScale.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miOne, Me.miPointNine, Me.miPointEight, Me.miPointSeven, Me.miPointSix, Me.miPointFive, Me.miPointFour, Me.miPointThree})
        Me.miScale.Text = "Scale"
        '
        'miOne
        '
        Me.miOne.Checked = True
        Me.miOne.Index = 0
        Me.miOne.Text = "1 x"
        '
        'miPointNine
        '
        Me.miPointNine.Index = 1
        Me.miPointNine.Text = "0.9 x"
        '
        'miPointEight
        '
        Me.miPointEight.Index = 2
        Me.miPointEight.Text = "0.8 x"
        '
        'miPointSeven
        '
        Me.miPointSeven.Index = 3
        Me.miPointSeven.Text = "0.7 x"
        '
        'miPointSix
        '
        Me.miPointSix.Index = 4
        Me.miPointSix.Text = "0.6 x"
        '
        'miPointFive
        '
        Me.miPointFive.Index = 5
        Me.miPointFive.Text = "0.5 x"
        '
        'miPointFour
        '
        Me.miPointFour.Index = 6
        Me.miPointFour.Text = "0.4x"
        '
        'miPointThree
        '
        Me.miPointThree.Index = 7
        Me.miPointThree.Text = "0.3x"
        '
        'miCycleView
        '
        Me.miCycleView.Index = 1
        Me.miCycleView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miAutoCycle, Me.miCycleManual, Me.miReset})
        Me.miCycleView.Text = "Cycle"
        '
        'miAutoCycle
        '
        Me.miAutoCycle.Index = 0
        Me.miAutoCycle.Text = "Automatic"
        '
        'miCycleManual
        '
        Me.miCycleManual.Index = 1
        Me.miCycleManual.Text = "Manual"
        '
        'miReset
        '
        Me.miReset.Index = 2
        Me.miReset.Text = "Reset"
        '
        'miShowShoulder
        '
        Me.miShowShoulder.Index = 2
        Me.miShowShoulder.Text = "Show shoulders"
        '
        'miMultiSets
        '
        Me.miMultiSets.Index = 3
        Me.miMultiSets.Text = "Overlay different sets..."
        '
        'miAnalysis
        '
        Me.miAnalysis.Index = 3
        Me.miAnalysis.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miStringency, Me.MenuItem4, Me.MenuItem5, Me.midFdTCutOff, Me.miExclude, Me.miSTDEV})
        Me.miAnalysis.Text = "Analysis"
        '
        'miStringency
        '
        Me.miStringency.Index = 0
        Me.miStringency.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miTemp, Me.miFT})
        Me.miStringency.Text = "Stringency"
        '
        'miTemp
        '
        Me.miTemp.Index = 0
        Me.miTemp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miT15, Me.miT20, Me.miT25, Me.miT30, Me.miT35, Me.miT40, Me.miT45, Me.miT50, Me.miTC})
        Me.miTemp.Text = "Temperature: 4"
        '
        'miT15
        '
        Me.miT15.Index = 0
        Me.miT15.Text = "1.5"
        '
        'miT20
        '
        Me.miT20.Index = 1
        Me.miT20.Text = "2.0"
        '
        'miT25
        '
        Me.miT25.Checked = True
        Me.miT25.Index = 2
        Me.miT25.Text = "2.5"
        '
        'miT30
        '
        Me.miT30.Index = 3
        Me.miT30.Text = "3.0"
        '
        'miT35
        '
        Me.miT35.Index = 4
        Me.miT35.Text = "3.5"
        '
        'miT40
        '
        Me.miT40.Index = 5
        Me.miT40.Text = "4.0"
        '
        'miT45
        '
        Me.miT45.Index = 6
        Me.miT45.Text = "4.5"
        '
        'miT50
        '
        Me.miT50.Index = 7
        Me.miT50.Text = "5.0"
        '
        'miTC
        '
        Me.miTC.Index = 8
        Me.miTC.Text = "Custom..."
        '
        'miFT
        '
        Me.miFT.Index = 1
        Me.miFT.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miFT15, Me.miFT20, Me.miFT25, Me.miFT30, Me.miFT35, Me.miFT40, Me.miFT45, Me.miFT50, Me.miTFC})
        Me.miFT.Text = "dF/dT: 4"
        '
        'miFT15
        '
        Me.miFT15.Index = 0
        Me.miFT15.Text = "1.5"
        '
        'miFT20
        '
        Me.miFT20.Index = 1
        Me.miFT20.Text = "2.0"
        '
        'miFT25
        '
        Me.miFT25.Checked = True
        Me.miFT25.Index = 2
        Me.miFT25.Text = "2.5"
        '
        'miFT30
        '
        Me.miFT30.Index = 3
        Me.miFT30.Text = "3.0"
        '
        'miFT35
        '
        Me.miFT35.Index = 4
        Me.miFT35.Text = "3.5"
        '
        'miFT40
        '
        Me.miFT40.Index = 5
        Me.miFT40.Text = "4.0"
        '
        'miFT45
        '
        Me.miFT45.Index = 6
        Me.miFT45.Text = "4.5"
        '
        'miFT50
        '
        Me.miFT50.Index = 7
        Me.miFT50.Text = "5.0"
        '
        'miTFC
        '
        Me.miTFC.Index = 8
        Me.miTFC.Text = "Custom..."
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 1
        Me.MenuItem4.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miCreateSet, Me.miPeaks, Me.miShoulders, Me.miPeaksShoulders})
        Me.MenuItem4.Text = "Create sets"
        '
        'miCreateSet
        '
        Me.miCreateSet.Index = 0
        Me.miCreateSet.Text = "Selected curve...  "
        '
        'miPeaks
        '
        Me.miPeaks.Index = 1
        Me.miPeaks.Text = "Selected peaks..."
        '
        'miShoulders
        '
        Me.miShoulders.Enabled = False
        Me.miShoulders.Index = 2
        Me.miShoulders.Text = "Selected shoulders..."
        '
        'miPeaksShoulders
        '
        Me.miPeaksShoulders.Enabled = False
        Me.miPeaksShoulders.Index = 3
        Me.miPeaksShoulders.Text = "Selected peaks and shoulders..."
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 2
        Me.MenuItem5.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miPrimary, Me.miSecondary})
        Me.MenuItem5.Text = "Standardise peak height"
        '
        'miPrimary
        '
        Me.miPrimary.Checked = True
        Me.miPrimary.Index = 0
        Me.miPrimary.Tag = "5"
        Me.miPrimary.Text = "Primary peak"
        '
        'miSecondary
        '
        Me.miSecondary.Index = 1
        Me.miSecondary.Tag = "3"
        Me.miSecondary.Text = "Secondary peak"
        '
        'midFdTCutOff
        '
        Me.midFdTCutOff.Index = 3
        Me.midFdTCutOff.Text = "Adjust dF/dT cut off..."
        '
        'miExclude
        '
        Me.miExclude.Checked = True
        Me.miExclude.Index = 4
        Me.miExclude.Text = "Exclude data points if curve fails "
        '
        'miSTDEV
        '
        Me.miSTDEV.Checked = True
        Me.miSTDEV.Index = 5
        Me.miSTDEV.Text = "Use Standard deviations"
        '
        'mmExport
        '
        Me.mmExport.Enabled = False
        Me.mmExport.Index = 4
        Me.mmExport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mmCurrentFile, Me.mmAllFile, Me.miSaveImage, Me.miSavePlateImage})
        Me.mmExport.Text = "Export"
        '
        'mmCurrentFile
        '
        Me.mmCurrentFile.Index = 0
        Me.mmCurrentFile.Text = "Current set to file"
        '
        'mmAllFile
        '
        Me.mmAllFile.Index = 1
        Me.mmAllFile.Text = "All sets to file"
        '
        'miSaveImage
        '
        Me.miSaveImage.Index = 2
        Me.miSaveImage.Text = "Save curve image..."
        '
        'miSavePlateImage
        '
        Me.miSavePlateImage.Index = 3
        Me.miSavePlateImage.Text = "Save plate image..."
        '
        'mmHelp
        '
        Me.mmHelp.Index = 5
        Me.mmHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mmNone, Me.mmMe})
        Me.mmHelp.Text = "Help"
        '
        'mmNone
        '
        Me.mmNone.Index = 0
        Me.mmNone.Text = "There is none"
        Me.mmNone.Visible = False
        '
        'mmMe
        '
        Me.mmMe.Index = 1
        Me.mmMe.Text = "All rights Dr I.M. Velrolia"
        '
        'pbMeltCurve
        '
        Me.pbMeltCurve.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.pbMeltCurve.BackColor = System.Drawing.SystemColors.Window
        Me.pbMeltCurve.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbMeltCurve.Location = New System.Drawing.Point(8, 8)
        Me.pbMeltCurve.Name = "pbMeltCurve"
        Me.pbMeltCurve.Size = New System.Drawing.Size(664, 384)
        Me.pbMeltCurve.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbMeltCurve.TabIndex = 2
        Me.pbMeltCurve.TabStop = False
        '
        'btnDraw
        '
        Me.btnDraw.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.btnDraw.Enabled = False
        Me.btnDraw.Location = New System.Drawing.Point(592, 400)
        Me.btnDraw.Name = "btnDraw"
        Me.btnDraw.Size = New System.Drawing.Size(75, 25)
        Me.btnDraw.TabIndex = 5
        Me.btnDraw.Text = "Raw data"
        '
        'btnAdjust
        '
        Me.btnAdjust.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.btnAdjust.Enabled = False
        Me.btnAdjust.Location = New System.Drawing.Point(512, 400)
        Me.btnAdjust.Name = "btnAdjust"
        Me.btnAdjust.Size = New System.Drawing.Size(75, 25)
        Me.btnAdjust.TabIndex = 6
        Me.btnAdjust.Text = "Normalise"
        '
        'btnStats
        '
        Me.btnStats.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.btnStats.Enabled = False
        Me.btnStats.Location = New System.Drawing.Point(432, 400)
        Me.btnStats.Name = "btnStats"
        Me.btnStats.Size = New System.Drawing.Size(75, 25)
        Me.btnStats.TabIndex = 7
        Me.btnStats.Text = "Peaks"
        '
        'cboSets
        '
        Me.cboSets.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.cboSets.Enabled = False
        Me.cboSets.Location = New System.Drawing.Point(74, 400)
        Me.cboSets.Name = "cboSets"
        Me.cboSets.Size = New System.Drawing.Size(190, 21)
        Me.cboSets.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.Label1.Location = New System.Drawing.Point(12, 400)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 24)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Select set"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tCycle
        '
        Me.tCycle.Interval = 1000
        '
        'BtnPrevious
        '
        Me.BtnPrevious.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.BtnPrevious.Enabled = False
        Me.BtnPrevious.Location = New System.Drawing.Point(272, 400)
        Me.BtnPrevious.Name = "BtnPrevious"
        Me.BtnPrevious.Size = New System.Drawing.Size(75, 25)
        Me.BtnPrevious.TabIndex = 12
        Me.BtnPrevious.Text = "Previous"
        '
        'btnNext
        '
        Me.btnNext.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.btnNext.Enabled = False
        Me.btnNext.Location = New System.Drawing.Point(352, 400)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(75, 25)
        Me.btnNext.TabIndex = 11
        Me.btnNext.Text = "Next"
        '
        'Melting_Curve
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(678, 430)
        Me.Controls.Add(Me.BtnPrevious)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboSets)
        Me.Controls.Add(Me.btnStats)
        Me.Controls.Add(Me.btnAdjust)
        Me.Controls.Add(Me.btnDraw)
        Me.Controls.Add(Me.pbMeltCurve)
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mm1
        Me.Name = "Melting_Curve"
        Me.Opacity = 0.01
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Melting curves"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.pbMeltCurve, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region
    ''' <summary>
    ''' Runs for every close request, including mmExit_Click through Close; the handler never sets
    ''' e.Cancel, so the form closes once the fade loop ends.
    ''' </summary>
    Private Sub Melting_Curve_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'fade out the form
        Dim i As Integer
        ' Fade out in 50 steps of 0.02. DoEvents lets each opacity step show before the form
        ' closes.
        For i = 99 To 1 Step -2
            ' Steps run 0.99, 0.97 and so on down to 0.01, which is the same opacity the designer
            ' gives the form before the fade-in in Melting_Curve_Load.
            Me.Opacity = CSng(i / 100)
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(1)
        Next
    End Sub

    ''' <summary>
    ''' Runs once before the form first shows. It warns about the launch zone, hides five menu
    ''' items, fills defaults for every set and then fades the form in. The stringency handlers and
    ''' the redraws read these per-set arrays through GetSetIndex, so the arrays are filled before
    ''' any menu can be used.
    ''' </summary>
    Private Sub Melting_Curve_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the Internet, Intranet, NoZone and Untrusted zones raise a warning. Any other zone
        ' starts silently.
        Dim zone As Security.Policy.Zone = Security.Policy.Zone.CreateFromUrl(My.Application.Info.DirectoryPath)
        ' Both sides are upper-cased, so the Case labels match the SecurityZone enum names
        ' whatever their casing.
        Select Case zone.SecurityZone.ToString.ToUpper
            Case "Internet".ToUpper, "Intranet".ToUpper
                MsgBox("The programme is running from the " & zone.SecurityZone.ToString & "." & vbCrLf & _
                       "Depending on your computer settings the programme may not be able to open and/or save files." & vbCrLf & _
                       "If the programme does not respond when you try to open or save a file move the programme file to your desktop and retry.", _
                       MsgBoxStyle.Information, "Untrusted site")
            Case "NoZone".ToUpper
                MsgBox("The programme cann't workout where it is running from." & vbCrLf & _
                       "Depending on your computer settings the programme may not be able to open and/or save files." & vbCrLf & _
                       "If the programme does not respond when you try to open or save a file move the programme file to your desktop and retry.", _
                       MsgBoxStyle.Information, "Untrusted site")
            Case "Untrusted".ToUpper
                MsgBox("The programme is running from an Untrusted zone." & vbCrLf & _
                       "Depending on your computer settings the programme may not be able to open and/or save files." & vbCrLf & _
                       "If the programme does not respond when you try to open or save a file move the programme file to your desktop and retry.", _
                       MsgBoxStyle.Information, "Untrusted site")
        End Select
        miShowShoulder.Visible = Off
        miPeaksShoulders.Visible = Off
        miShoulders.Visible = Off
        miExclude.Visible = Off
        miSTDEV.Visible = Off
        Dim i As Integer
        ' Defaults for all 96 sets, indices 0 to 95.
        For i = 0 To 95
            ' Each set starts with all six analyse flags, columns 0 to 5, set to True.
            SetsAnalyse(i, 0) = True
            SetsAnalyse(i, 1) = True
            SetsAnalyse(i, 2) = True
            SetsAnalyse(i, 3) = True
            SetsAnalyse(i, 4) = True
            SetsAnalyse(i, 5) = True
            ' Names are one-based for display: index 0 becomes "Set 1" and index 95 becomes "Set
            ' 96".
            SetsName(i) = "Set " + (i + 1).ToString
            ' A set's colour starts as the form's own back colour.
            SetsColour(i) = Me.BackColor
            SetsWells(i) = ":"
            SetsBlank(i) = ":"
            SetsControls(i) = ":"
            ' The deviation defaults are 0.07 and 10.
            SetsDeviation(i, 0) = 7 * 0.01
            SetsDeviation(i, 1) = 10
            SetsCutoff(i, 0) = 0
            ' The cutoff range defaults to 0 to 5.7.
            SetsCutoff(i, 1) = 50 * 0.114
            ' Column 0 feeds the miTemp caption in Xtick and column 1 feeds the miFT caption in
            ' Ytick. Both start at 2.5, which matches miT25 and miFT25, the items the designer
            ' checks.
            XYfactor(i, 0) = 2.5
            XYfactor(i, 1) = 2.5
        Next
        ' The form starts at opacity 0.01 and fades in over 49 steps, ending at 0.98.
        For i = 1 To 49 'fade in the form.
            Me.Opacity = CSng(i / 50)
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(1)
        Next
    End Sub

    Private Sub mmPSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mmPSave.Click
        ' Differs from mmPSaveAs_Click only in the False passed as the second argument to
        ' SaveFile.
        SaveFile(FileFunction.PlateSetup, False)
    End Sub

    Private Sub mmPSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mmPSaveAs.Click
        SaveFile(FileFunction.PlateSetup, True)
    End Sub

    Private Sub mmMRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mmMRun.Click
        ' Stop automatic cycling before a new file replaces the data it steps through.
        tCycle.Enabled = False
        miAutoCycle.Checked = False
        ' This is the same call btnDraw_Click makes when no run is loaded.
        MRun(False)
    End Sub

    Private Sub mmExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mmExit.Click
        ' Close raises FormClosing, so leaving through the menu also plays the fade-out.
        Close()
    End Sub

    Private Sub btnDraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDraw.Click
        ' An upper bound below 10 is taken to mean no run is loaded yet, so the user is asked for
        ' a data file instead.
        If MeltData.GetUpperBound(0) < 10 Then
            MRun(False)
        Else
            ' The raw view uses the parameterless Draw, which is not handed btm, unlike the
            ' normalised view in btnAdjust_Click.
            Draw()
        End If
        ' cboSets_SelectedIndexChanged and the mouse handlers redraw according to this mode.
        What_to_draw = Function_To_Do.Draw
    End Sub

    Private Sub btnAdjust_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdjust.Click
        ' The size must stay 994 x 633 to match the mouse scaling in pbMeltCurve_MouseDown and
        ' pbMeltCurve_MouseMove.
        btm = New Bitmap(994, 633, Imaging.PixelFormat.Format32bppArgb)
        ' Only the Graphics is disposed. btm stays alive because it becomes the displayed image
        ' and the base that pbMeltCurve_MouseMove copies to draw the selection rectangle.
        Dim gx As Graphics = Graphics.FromImage(btm)
        Draw(gx, btm)
        gx.Dispose()
        ' The image shown before is disposed once it is replaced.
        Dim shown As Image = pbMeltCurve.Image
        pbMeltCurve.Image = btm
        If shown IsNot Nothing AndAlso shown IsNot btm Then shown.Dispose()
        What_to_draw = Function_To_Do.Analysis
    End Sub


    ''' <summary>
    ''' Xtick, Ytick, miExclude_Click and miSTDEV_Click all recalculate by clicking this button, so
    ''' each change of stringency or analysis option redraws here for the set that GetSetIndex
    ''' returns.
    ''' </summary>
    Private Sub btnStats_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStats.Click
        btm = New Bitmap(994, 633, Imaging.PixelFormat.Format32bppArgb)
        Dim gx As Graphics = Graphics.FromImage(btm)
        Create_Set(GetSetIndex, False, gx, btm)
        gx.Dispose()
        Dim shown As Image = pbMeltCurve.Image
        pbMeltCurve.Image = btm
        If shown IsNot Nothing AndAlso shown IsNot btm Then shown.Dispose()
        What_to_draw = Function_To_Do.Stats
    End Sub

    Private Sub mmPOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mmPOpen.Click
        OpenFile(FileFunction.PlateSetup)
    End Sub

    Private Sub cboSets_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSets.SelectedIndexChanged
        iTick = -1
        Dim shown As Image = pbMeltCurve.Image
        btm = New Bitmap(994, 633, Imaging.PixelFormat.Format32bppArgb)
        Dim gx As Graphics = Graphics.FromImage(btm)
        Select Case What_to_draw
            Case Function_To_Do.Analysis
                Draw(gx, btm)
                pbMeltCurve.Image = btm
            Case Function_To_Do.Draw
                ' In the raw view this branch does not draw on the fresh btm. If the parameterless
                ' Draw leaves pbMeltCurve.Image unchanged, the check after the Select keeps the
                ' old image instead of disposing it.
                Draw()
            Case Function_To_Do.Stats
                Create_Set(GetSetIndex, False, gx, btm)
                pbMeltCurve.Image = btm
        End Select
        gx.Dispose()
        ' The image shown before is disposed once it is replaced.
        If shown IsNot Nothing AndAlso shown IsNot pbMeltCurve.Image Then shown.Dispose()
        ' The stringency menus are refreshed after the redraw to show the values of the newly
        ' selected set.
        SetStringency(GetSetIndex())
    End Sub

    ''' <summary>
    ''' Each press rebuilds btm for the current view, so the drag in pbMeltCurve_MouseMove starts
    ''' from an unmarked image, and then records the start corner in ix and iy. When bSelectJob is
    ''' not set, the press does nothing.
    ''' </summary>
    Private Sub pbMeltCurve_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbMeltCurve.MouseDown
        If bSelectJob Then
            btm = New Bitmap(994, 633, Imaging.PixelFormat.Format32bppArgb)
            g = Graphics.FromImage(btm)
            Select Case What_to_draw
                ' A click on the raw view switches to the normalised view before the selection
                ' starts, and the later set and peak actions follow that mode.
                Case Function_To_Do.Draw
                    What_to_draw = Function_To_Do.Analysis
                    Draw(g, btm)
                    ' Focus moves to the button of the view now shown: btnAdjust for the
                    ' normalised view and btnStats for the peaks view.
                    btnAdjust.Focus()
                Case Function_To_Do.Stats
                    Create_Set(GetSetIndex, False, g, btm)
                    pbMeltCurve.Image = btm
                    btnStats.Focus()
                Case Function_To_Do.Analysis
                    Draw(g, btm)
                    pbMeltCurve.Image = btm
                    btnAdjust.Focus()
            End Select
            ' The picture box stretches its image, so mouse positions are scaled to the 994 x 633
            ' bitmap. With a 664-pixel-wide box, e.X = 332 becomes 332 * 994 / 664 = 497.
            ix = e.X * (994 / pbMeltCurve.Width)
            ' The Y axis scales the same way: with a 384-pixel-high box, e.Y = 192 becomes 192 *
            ' 633 / 384 = 316.5 before it is stored in iy.
            iy = e.Y * (633 / pbMeltCurve.Height)
        End If
    End Sub

    Private Sub pbMeltCurve_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbMeltCurve.MouseMove
        ' Only a left-button drag draws the selection rectangle.
        If e.Button <> Windows.Forms.MouseButtons.Left Then Return
        If bSelectJob Then
            Dim xright As Integer
            Dim xleft As Integer
            Dim ydown As Integer
            Dim yup As Integer
            ' The current corner is scaled like the start corner in pbMeltCurve_MouseDown, so both
            ' lie in bitmap coordinates.
            iex = e.X * (994 / pbMeltCurve.Width)
            iey = e.Y * (633 / pbMeltCurve.Height)
            ' Order the corners so the width and height passed to DrawRectangle are never
            ' negative, whichever way the user drags.
            If ix > iex Then
                xright = ix
                xleft = iex
            Else
                xleft = ix
                xright = iex
            End If
            If iy > iey Then
                ydown = iy
                yup = iey
            Else
                yup = iy
                ydown = iey
            End If
            ' The rectangle is drawn on a copy, so btm stays unmarked and each move redraws from
            ' the clean image instead of piling up old rectangles. The copy shown before is
            ' disposed once it is replaced; btm itself is kept.
            Dim b As Bitmap = btm.Clone
            Dim gb As Graphics = Graphics.FromImage(b)
            ' A drag from (100, 50) to (40, 80) gives xleft 40, xright 100, yup 50 and ydown 80,
            ' so the rectangle is 60 by 30 at (40, 50). Pens.Red is a shared stock pen, so it is
            ' not disposed here.
            gb.DrawRectangle(Pens.Red, xleft, yup, xright - xleft, ydown - yup)
            gb.Dispose()
            Dim shown As Image = pbMeltCurve.Image
            pbMeltCurve.Image = b
            If shown IsNot Nothing AndAlso shown IsNot btm Then shown.Dispose()
        End If
    End Sub

End Class
