Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public WithEvents lblFtgDepthUnits As System.Windows.Forms.Label
    Public WithEvents lblFtgLenUnits As System.Windows.Forms.Label
    Public WithEvents lblFtgLife As System.Windows.Forms.Label
    Public WithEvents cmdFtgOpts As System.Windows.Forms.Button
    Public WithEvents cmdFtgMtl As System.Windows.Forms.Button
    Public WithEvents cmdFtgGeometry As System.Windows.Forms.Button
    Public WithEvents cmdFtgStresses As System.Windows.Forms.Button
    Public WithEvents cboFtgUnits As System.Windows.Forms.ComboBox
    Public WithEvents cboFtgForm As System.Windows.Forms.ComboBox
    Public WithEvents cmdFtgDefineSPM As System.Windows.Forms.Button
    Public WithEvents cmdFtgReadSPM As System.Windows.Forms.Button
    Public WithEvents cboFtgSection As System.Windows.Forms.ComboBox
    Public WithEvents cboFtgOrient As System.Windows.Forms.ComboBox
    Public WithEvents cboFtgFlawType As System.Windows.Forms.ComboBox
    Public WithEvents cboFtgLocation As System.Windows.Forms.ComboBox
    Public WithEvents lblFtgCyclicLoad As System.Windows.Forms.Label
    Public WithEvents lblFtgLoadToStress As System.Windows.Forms.Label
    Public WithEvents lblFtgOR As System.Windows.Forms.Label
    Public WithEvents picDranolinBmp As System.Windows.Forms.PictureBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdBatchForm As System.Windows.Forms.Button
    Public WithEvents cmdLogo As System.Windows.Forms.Button

    Public WithEvents cmdSumHelp As System.Windows.Forms.Button
    Public WithEvents cmdSumSave As System.Windows.Forms.Button
    Public WithEvents cmdSumClear As System.Windows.Forms.Button
    Public WithEvents cmdSumUndo As System.Windows.Forms.Button
    Public WithEvents fraSumFrac As System.Windows.Forms.GroupBox
    Public WithEvents cmdSelectFr As System.Windows.Forms.Button
    Public WithEvents cmdSumFracChrt As System.Windows.Forms.Button
    Public WithEvents cmdSumFrac As System.Windows.Forms.Button
    Public WithEvents fraSumFtg As System.Windows.Forms.GroupBox
    Public WithEvents cmdSumFtgChrt As System.Windows.Forms.Button
    Public WithEvents cmdFatigueChart As System.Windows.Forms.Button
    Public WithEvents cmdSumFtg As System.Windows.Forms.Button
    Public WithEvents fraResLoads As System.Windows.Forms.GroupBox
    Public WithEvents cmdSumSpmChrt As System.Windows.Forms.Button
    Public WithEvents cmdSumSpm As System.Windows.Forms.Button
    Public WithEvents cmdSelectSpm As System.Windows.Forms.Button
    Public WithEvents cmdSumTitlePage As System.Windows.Forms.Button
    Public WithEvents fraSumBatch As System.Windows.Forms.GroupBox
    Public WithEvents cmdSumBatch As System.Windows.Forms.Button

    ''' <summary>
    ''' The shared tab objects are released first, and then End stops the whole program at once, so
    ''' closing this window always ends the application.
    ''' </summary>
    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        gclsRainTab = Nothing
        gclsFtgTab = Nothing
        gclsFracTab = Nothing
        gclsBatch = Nothing
        gclsReportTab = Nothing
        End
    End Sub

    ''' <summary>
    ''' The shared tab objects are created before anything else because every later step in this
    ''' routine calls into them.
    ''' </summary>
    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        'This routine initializes everthing before the user sees anything on screen
        gclsRainTab = New clsTabRainflow
        gclsFtgTab = New clsTabFtg
        gclsFracTab = New clsTabFrac
        gclsReportTab = New clsTabReport
        gclsBatch = New clsBatch

        ChkResolution() 'Verify proper monitor resolution before continuing with the rest of program
        SetVersion()

        gclsRainTab.InitializeVars()

        'show default geometry data
        Dim clsReader As New clsFileIORead
        clsReader.ReadGeoDefaults()
        ' The reader is disposed as soon as the default geometry has been read; it is not used
        ' again during load.
        clsReader.Dispose()
        clsReader = Nothing

        tabFlawCheck.Select()

        gbBatchmode = False

        gbFracFTGCalc = False

        gclsRainTab.ResetRainChart()

        'This loop will set the right units for REPOK at the startup
        'time w/in Report Screens
        gclsReportTab.iModule = -1

        'This loops will force ptd to show in correct units from startup
        'of form
        gclsFtgTab.iFTGUnits = 0
        ' Both unit indexes start at 0, the same index the unit combo boxes are set to below, so
        ' the stored units match what is shown.
        gclsFracTab.iFRACUnits = 0

        'Zero out all variables in this program
        gclsRainTab.CmdRainResetAll()

        gclsFtgTab.InitFtgVars()
        cboFtgForm.SelectedIndex = 0
        ' Keeps the stored fatigue form in step with the first entry just selected in the combo
        ' box.
        gclsFtgTab.iFtgForm = 0

        'Set default ptd units to US customary
        cboFtgUnits.SelectedIndex = 0

        gclsFracTab.InitializeFracture()

        gclsReportTab.InitializeReportVars()

        'Get place holder values into FILENAMES and Pathspecs modules
        ResetPaths()

        ' Opens the first tab, after focus was given to the tab control earlier.
        tabFlawCheck.SelectedIndex = 0
        mbResetRainTab = True
        ResetStresses()

        gclsRainTab.IsEnabledRainChrtCtrls(False)

        ' Set after InitializeFracture, so this is the fracture stress option in effect once
        ' startup finishes.
        gclsFracTab.iStressesFracOpt = 1

        'set the default selection criteria for spm points to be plotted to ranges
        cboFracForm.SelectedIndex = 0

        'set listindex to all (entire life) as default
        gclsRainTab.iListIndex = 0

        'This specifies the default punits
        cboFtgUnits.SelectedIndex = 0
        cboFracUnits.SelectedIndex = 0

        ' Startup is not in batch mode, but batch files are written by default.
        gbWriteBatchFiles = True

        ' The caption is stored last, after all other startup steps have run.
        gsTitle = Me.Text
    End Sub

End Class
