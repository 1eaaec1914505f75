Option Strict Off
Option Explicit On

Partial Public Class Melting_Curve
	Inherits System.Windows.Forms.Form
	#Region "Menu Items"
    ''' <summary>
    ''' The scale items miPointFive, miPointFour and miPointThree each uncheck every sibling under
    ''' their parent before checking themselves, so they act as one exclusive choice of sngScale.
    ''' </summary>
    Friend WithEvents miOne As System.Windows.Forms.MenuItem
    Friend WithEvents miPointNine As System.Windows.Forms.MenuItem
    Friend WithEvents miPointEight As System.Windows.Forms.MenuItem
    Friend WithEvents miPointSeven As System.Windows.Forms.MenuItem
    Friend WithEvents miPointSix As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' tCycle is switched off before the plate is cleared, a new setup is started or a batch is
    ''' run.
    ''' </summary>
    Friend WithEvents tCycle As System.Windows.Forms.Timer
    Friend WithEvents miAutoCycle As System.Windows.Forms.MenuItem
    Friend WithEvents miCycleView As System.Windows.Forms.MenuItem
    Friend WithEvents miCycleManual As System.Windows.Forms.MenuItem
    Friend WithEvents BtnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents miShowShoulder As System.Windows.Forms.MenuItem
    Friend WithEvents miCreateSet As System.Windows.Forms.MenuItem
    Friend WithEvents miReset As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents miPeaks As System.Windows.Forms.MenuItem
    Friend WithEvents miShoulders As System.Windows.Forms.MenuItem
    Friend WithEvents miPeaksShoulders As System.Windows.Forms.MenuItem
    Friend WithEvents miAnalysis As System.Windows.Forms.MenuItem
    Friend WithEvents miStringency As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' SetStringency unchecks every child of miTemp and miFT, then ticks at most one item in each
    ''' from the selected set's two XY factors.
    ''' </summary>
    Friend WithEvents miTemp As System.Windows.Forms.MenuItem
    Friend WithEvents miFT As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' miT20 to miT50 are ticked when the set's first XY factor is 2 to 5 in steps of 0.5. For
    ''' example, 3.5 ticks miT35.
    ''' </summary>
    Friend WithEvents miT20 As System.Windows.Forms.MenuItem
    Friend WithEvents miT25 As System.Windows.Forms.MenuItem
    Friend WithEvents miT30 As System.Windows.Forms.MenuItem
    Friend WithEvents miT35 As System.Windows.Forms.MenuItem
    Friend WithEvents miT40 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' miFT20 to miFT50 follow the same rule using the set's second XY factor.
    ''' </summary>
    Friend WithEvents miFT20 As System.Windows.Forms.MenuItem
    Friend WithEvents miFT25 As System.Windows.Forms.MenuItem
    Friend WithEvents miFT30 As System.Windows.Forms.MenuItem
    Friend WithEvents miFT35 As System.Windows.Forms.MenuItem
    Friend WithEvents miFT40 As System.Windows.Forms.MenuItem
    Friend WithEvents miFT45 As System.Windows.Forms.MenuItem
    Friend WithEvents miFT50 As System.Windows.Forms.MenuItem
    Friend WithEvents miT50 As System.Windows.Forms.MenuItem
    Friend WithEvents miT45 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Each set chosen in the dialog is drawn aligned over the previous ones onto one new 994 by
    ''' 633 bitmap.
    ''' </summary>
    Friend WithEvents miMultiSets As System.Windows.Forms.MenuItem
    Friend WithEvents miPointFive As System.Windows.Forms.MenuItem
    Friend WithEvents miPointFour As System.Windows.Forms.MenuItem
    Friend WithEvents miPointThree As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' miPrimary and miSecondary share one click handler that reads the item's Tag. A Tag of 5
    ''' selects primary and any other selects secondary. Data are re-run only after the user
    ''' confirms.
    ''' </summary>
    Friend WithEvents miPrimary As System.Windows.Forms.MenuItem
    Friend WithEvents miSecondary As System.Windows.Forms.MenuItem
    Friend WithEvents miT15 As System.Windows.Forms.MenuItem
    Friend WithEvents miFT15 As System.Windows.Forms.MenuItem
    Friend WithEvents miTC As System.Windows.Forms.MenuItem
    Friend WithEvents miTFC As System.Windows.Forms.MenuItem
    Friend WithEvents midFdTCutOff As System.Windows.Forms.MenuItem
    Friend WithEvents miSavePlateImage As System.Windows.Forms.MenuItem
    Friend WithEvents miExclude As System.Windows.Forms.MenuItem
    Friend WithEvents miSTDEV As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The form's current bitmap is written to the chosen name. A cancelled or empty name writes
    ''' nothing.
    ''' </summary>
    Friend WithEvents miSaveImage As System.Windows.Forms.MenuItem
#End Region
End Class
