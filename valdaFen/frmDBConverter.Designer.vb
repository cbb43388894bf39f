Partial Class frmDBConverter
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDBConverter))
        Me.txtFieldLengthAccess = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lblColumnAccess = New System.Windows.Forms.Label()
        Me.lstAccessTable = New System.Windows.Forms.ListBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.gridData = New System.Windows.Forms.DataGrid()
        Me.lblRecordCountAccess = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtFieldTypeAccess = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtDestDBName = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.mnuHelpSelection_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpSelection_6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.optDataProtec = New System.Windows.Forms.RadioButton()
        Me.optDataDelete = New System.Windows.Forms.RadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.optSrcBenutzerDSN = New System.Windows.Forms.RadioButton()
        Me.optSrcSystemDSN = New System.Windows.Forms.RadioButton()
        Me.chkAllTablesSrc = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbSrcDriver = New System.Windows.Forms.ComboBox()
        Me.cmbSrcDBtype = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnSrcDNSreload = New System.Windows.Forms.Button()
        Me.cmbSrcDSN = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmdDisconnectSrcDB = New System.Windows.Forms.Button()
        Me.cmdConnectSrcDB = New System.Windows.Forms.Button()
        Me.cmdExecuteAccess = New System.Windows.Forms.Button()
        Me.txtSQLAccess = New System.Windows.Forms.TextBox()
        Me.txtSrcDBName = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbAccessTables = New System.Windows.Forms.ComboBox()
        Me.chkSrcClickToRun = New System.Windows.Forms.CheckBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCheck4Updates = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSetAutoUpdateCheck = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCreateNoInstallPackage = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmbMySQLTables = New System.Windows.Forms.ComboBox()
        Me.lstMySQLTable = New System.Windows.Forms.ListBox()
        Me.rdoDBtyp_2 = New System.Windows.Forms.RadioButton()
        Me.rdoDBtyp_0 = New System.Windows.Forms.RadioButton()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.rdoDBtyp_1 = New System.Windows.Forms.RadioButton()
        Me.chkCreateIndexMySQL = New System.Windows.Forms.CheckBox()
        Me.rdoDbAction_1 = New System.Windows.Forms.RadioButton()
        Me.rdoDbAction_2 = New System.Windows.Forms.RadioButton()
        Me.rdoDbAction_3 = New System.Windows.Forms.RadioButton()
        Me.rdoDbAction_4 = New System.Windows.Forms.RadioButton()
        Me.rdoDbAction_0 = New System.Windows.Forms.RadioButton()
        Me.gridDataMySQL = New System.Windows.Forms.DataGrid()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtSQLMysql = New System.Windows.Forms.TextBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.txtNewDBnameDestination = New System.Windows.Forms.TextBox()
        Me.chkAllTablesDest = New System.Windows.Forms.CheckBox()
        Me.chkDestClickToRun = New System.Windows.Forms.CheckBox()
        Me.optDestSystemDSN = New System.Windows.Forms.RadioButton()
        Me.optDestBenutzerDSN = New System.Windows.Forms.RadioButton()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.rdoCreateDBschema = New System.Windows.Forms.RadioButton()
        Me.rdoNotCreateDBschema = New System.Windows.Forms.RadioButton()
        Me.chkSimulateConversion = New System.Windows.Forms.CheckBox()
        Me.btnDestDNSreload = New System.Windows.Forms.Button()
        Me.cmdDisconnectDestDB = New System.Windows.Forms.Button()
        Me.cmdExecuteMySQL = New System.Windows.Forms.Button()
        Me.cmdConnectDestDB = New System.Windows.Forms.Button()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.imgTLgreen = New System.Windows.Forms.PictureBox()
        Me.btnShowReport = New System.Windows.Forms.Button()
        Me.btnODBC64bitConfig = New System.Windows.Forms.Button()
        Me.btnODBC32bitConfig = New System.Windows.Forms.Button()
        Me.btnPasswordShowDestination = New System.Windows.Forms.Button()
        Me.btnConnectStringDest = New System.Windows.Forms.Button()
        Me.btnPasswordShowSource = New System.Windows.Forms.Button()
        Me.btnConnectStringSrc = New System.Windows.Forms.Button()
        Me.btnApplyLanguage = New System.Windows.Forms.Button()
        Me.btnEditMapping = New System.Windows.Forms.Button()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtNewTableDestination = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtExistingDBnameSource = New System.Windows.Forms.TextBox()
        Me.btnEditMappingGraphical = New System.Windows.Forms.Button()
        Me.picPI = New System.Windows.Forms.PictureBox()
        Me.btnCheckRelationshipsON = New System.Windows.Forms.Button()
        Me.btnCheckRelationshipsOFF = New System.Windows.Forms.Button()
        Me.lblShowCheckRelationshipsON_OFF = New System.Windows.Forms.Label()
        Me.chkAllowSpecialChars = New System.Windows.Forms.CheckBox()
        Me.chkAllowSpaces = New System.Windows.Forms.CheckBox()
        Me.chkAllowUpperCaseLetters = New System.Windows.Forms.CheckBox()
        Me.btnDSNcredentials = New btEasterEggButton.btEasterEggButton()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtCultureDateFormatSource = New System.Windows.Forms.TextBox()
        Me.txtCultureDateFormatTarget = New System.Windows.Forms.TextBox()
        Me.btnAbortProcessing = New System.Windows.Forms.Button()
        Me.tabDBconfig = New System.Windows.Forms.TabPage()
        Me.chkAllowBlankTimestamp = New System.Windows.Forms.CheckBox()
        Me.chkChangeTimestamp2TextColumnFormat = New System.Windows.Forms.CheckBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.chkUseGenericCultureSettings = New System.Windows.Forms.CheckBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.cmbCultureDBtypeTarget = New System.Windows.Forms.ComboBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.cmbCultureDBtypeSource = New System.Windows.Forms.ComboBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.chkFixDTformatTarget = New System.Windows.Forms.CheckBox()
        Me.cmbCultureNameSource = New System.Windows.Forms.ComboBox()
        Me.chkFixDTformatSource = New System.Windows.Forms.CheckBox()
        Me.cmbCultureNameTarget = New System.Windows.Forms.ComboBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.grpDatabaseCursor = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optcnnCursorLocation0 = New System.Windows.Forms.RadioButton()
        Me.optcnnCursorLocation1 = New System.Windows.Forms.RadioButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.optrstCursorLocation0 = New System.Windows.Forms.RadioButton()
        Me.optrstCursorLocation1 = New System.Windows.Forms.RadioButton()
        Me.lblLanguage = New System.Windows.Forms.Label()
        Me.cmbLanguage = New System.Windows.Forms.ComboBox()
        Me.btnRestoreLastSession = New System.Windows.Forms.Button()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txtNewDsnNameDestination = New System.Windows.Forms.TextBox()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtFieldTypeMySQL = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblRecordCountMySQL = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblColumnMySQL = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtFieldLengthMySQL = New System.Windows.Forms.Label()
        Me.sbDatum = New System.Windows.Forms.StatusBarPanel()
        Me.sbMsg = New System.Windows.Forms.StatusBarPanel()
        Me.fraButtons = New System.Windows.Forms.GroupBox()
        Me.grpTableTypeMySQL = New System.Windows.Forms.GroupBox()
        Me.imgTLred = New System.Windows.Forms.PictureBox()
        Me.imgTLdefault = New System.Windows.Forms.PictureBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusBar()
        Me.sbZeit = New System.Windows.Forms.StatusBarPanel()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.grbDBschema = New System.Windows.Forms.GroupBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cmbDestDriver = New System.Windows.Forms.ComboBox()
        Me.cmbDestDBtype = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbDestDSN = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuLicence = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShop = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLicenceFileEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabDBconnect = New System.Windows.Forms.TabControl()
        Me.tabDBConverter = New System.Windows.Forms.TabPage()
        Me.picDataConnectionPlugged = New System.Windows.Forms.PictureBox()
        Me.picDataConnectionUnplugged = New System.Windows.Forms.PictureBox()
        Me.picDataTransfer = New System.Windows.Forms.PictureBox()
        Me.tabDBDSNdata = New System.Windows.Forms.TabPage()
        Me.lblConnectStringDest = New System.Windows.Forms.Label()
        Me.lblConnectStringSrc = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.txtDriverDestination = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtDsnDestination = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtPasswordDestination = New System.Windows.Forms.TextBox()
        Me.txtServerNameDestination = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtUsernameDestination = New System.Windows.Forms.TextBox()
        Me.txtDatabaseDestination = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.txtDriverSource = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtPasswordSource = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtUsernameSource = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtDatabaseSource = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtServerNameSource = New System.Windows.Forms.TextBox()
        Me.txtDsnSource = New System.Windows.Forms.TextBox()
        Me.tbbDBMappings = New System.Windows.Forms.TabPage()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.btnDeleteUnselectedMappingRelation = New System.Windows.Forms.Button()
        Me.btnCreateMappingMulti = New System.Windows.Forms.Button()
        Me.btnReadFromDB = New System.Windows.Forms.Button()
        Me.btnCheckMappingRelation = New System.Windows.Forms.Button()
        Me.btnAZsort_TargetAttribute = New System.Windows.Forms.Button()
        Me.btnAZsort_SourceAttribute = New System.Windows.Forms.Button()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.lstStagging = New System.Windows.Forms.ListBox()
        Me.btnUpdAttribute_TargetAttribute = New System.Windows.Forms.Button()
        Me.btnExitMappingFile = New System.Windows.Forms.Button()
        Me.chkReleaseDialogFields = New System.Windows.Forms.CheckBox()
        Me.btnClearChecks_TargetAttribute = New System.Windows.Forms.Button()
        Me.btnSetChecks_TargetAttribute = New System.Windows.Forms.Button()
        Me.btnSaveMappingFile = New System.Windows.Forms.Button()
        Me.btnUpdAttribute_SourceAttribute = New System.Windows.Forms.Button()
        Me.btnClearChecks_SourceAttribute = New System.Windows.Forms.Button()
        Me.btnSetChecks_SourceAttribute = New System.Windows.Forms.Button()
        Me.btnDeleteLine_TargetAttribute = New System.Windows.Forms.Button()
        Me.btnAddAttribute_TargetAttribute = New System.Windows.Forms.Button()
        Me.txtTargetAttribute = New System.Windows.Forms.TextBox()
        Me.btnDeleteLine_SourceAttribute = New System.Windows.Forms.Button()
        Me.btnAddAttribute_SourceAttribute = New System.Windows.Forms.Button()
        Me.txtSourceAttribute = New System.Windows.Forms.TextBox()
        Me.lblTargetTableName = New System.Windows.Forms.Label()
        Me.cmbTargetTableName = New System.Windows.Forms.ComboBox()
        Me.lblSourceTableName = New System.Windows.Forms.Label()
        Me.cmbSourceTableName = New System.Windows.Forms.ComboBox()
        Me.lstTargetAttribute = New System.Windows.Forms.ListBox()
        Me.lstSourceAttribute = New System.Windows.Forms.ListBox()
        Me.lblMappingNameSemi = New System.Windows.Forms.Label()
        Me.cmbMappingNameGraphically = New System.Windows.Forms.ComboBox()
        Me.btnCreateMapping = New System.Windows.Forms.Button()
        Me.picAttributeRelations = New System.Windows.Forms.PictureBox()
        Me.lstMappingLines = New System.Windows.Forms.ListBox()
        Me.lblMappingNameList = New System.Windows.Forms.Label()
        Me.lblMappingName = New System.Windows.Forms.Label()
        Me.cmbMappingName = New System.Windows.Forms.ComboBox()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.lblLicenceMsg = New System.Windows.Forms.Label()
        Me.btAboutBox = New btAbout.btAboutBox()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.gridData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.gridDataMySQL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgTLgreen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDBconfig.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.grpDatabaseCursor.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.Frame5.SuspendLayout()
        CType(Me.sbDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbMsg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraButtons.SuspendLayout()
        Me.grpTableTypeMySQL.SuspendLayout()
        CType(Me.imgTLred, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgTLdefault, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbZeit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame2.SuspendLayout()
        Me.grbDBschema.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.tabDBconnect.SuspendLayout()
        Me.tabDBConverter.SuspendLayout()
        CType(Me.picDataConnectionPlugged, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDataConnectionUnplugged, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDataTransfer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDBDSNdata.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.tbbDBMappings.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        CType(Me.picAttributeRelations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtFieldLengthAccess
        '
        Me.txtFieldLengthAccess.BackColor = System.Drawing.SystemColors.Control
        Me.txtFieldLengthAccess.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtFieldLengthAccess.Location = New System.Drawing.Point(84, 32)
        Me.txtFieldLengthAccess.Name = "txtFieldLengthAccess"
        Me.txtFieldLengthAccess.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFieldLengthAccess.Size = New System.Drawing.Size(73, 16)
        Me.txtFieldLengthAccess.TabIndex = 45
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.SystemColors.Control
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(4, 32)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(76, 16)
        Me.Label23.TabIndex = 44
        Me.Label23.Text = "Datenlänge:"
        '
        'lblColumnAccess
        '
        Me.lblColumnAccess.BackColor = System.Drawing.SystemColors.Control
        Me.lblColumnAccess.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblColumnAccess.Location = New System.Drawing.Point(84, 72)
        Me.lblColumnAccess.Name = "lblColumnAccess"
        Me.lblColumnAccess.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblColumnAccess.Size = New System.Drawing.Size(73, 16)
        Me.lblColumnAccess.TabIndex = 43
        '
        'lstAccessTable
        '
        Me.lstAccessTable.BackColor = System.Drawing.SystemColors.Window
        Me.lstAccessTable.Enabled = False
        Me.lstAccessTable.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstAccessTable.Location = New System.Drawing.Point(8, 224)
        Me.lstAccessTable.Name = "lstAccessTable"
        Me.lstAccessTable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstAccessTable.Size = New System.Drawing.Size(169, 69)
        Me.lstAccessTable.TabIndex = 7
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Black
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label21.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label21.Location = New System.Drawing.Point(8, 136)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(340, 4)
        Me.Label21.TabIndex = 236
        Me.Label21.Text = "Label21"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(4, 72)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(76, 16)
        Me.Label10.TabIndex = 42
        Me.Label10.Text = "Anz. Spalten:"
        '
        'gridData
        '
        Me.gridData.DataMember = ""
        Me.gridData.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.gridData.Location = New System.Drawing.Point(8, 296)
        Me.gridData.Name = "gridData"
        Me.gridData.Size = New System.Drawing.Size(340, 216)
        Me.gridData.TabIndex = 46
        '
        'lblRecordCountAccess
        '
        Me.lblRecordCountAccess.BackColor = System.Drawing.SystemColors.Control
        Me.lblRecordCountAccess.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRecordCountAccess.Location = New System.Drawing.Point(84, 52)
        Me.lblRecordCountAccess.Name = "lblRecordCountAccess"
        Me.lblRecordCountAccess.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRecordCountAccess.Size = New System.Drawing.Size(73, 16)
        Me.lblRecordCountAccess.TabIndex = 41
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.txtFieldLengthAccess)
        Me.Frame3.Controls.Add(Me.Label23)
        Me.Frame3.Controls.Add(Me.lblColumnAccess)
        Me.Frame3.Controls.Add(Me.Label10)
        Me.Frame3.Controls.Add(Me.lblRecordCountAccess)
        Me.Frame3.Controls.Add(Me.Label9)
        Me.Frame3.Controls.Add(Me.txtFieldTypeAccess)
        Me.Frame3.Controls.Add(Me.Label8)
        Me.Frame3.Enabled = False
        Me.Frame3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(184, 200)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(164, 92)
        Me.Frame3.TabIndex = 37
        Me.Frame3.TabStop = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(4, 52)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(76, 16)
        Me.Label9.TabIndex = 40
        Me.Label9.Text = "Anzahl Zeilen:"
        '
        'txtFieldTypeAccess
        '
        Me.txtFieldTypeAccess.BackColor = System.Drawing.SystemColors.Control
        Me.txtFieldTypeAccess.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtFieldTypeAccess.Location = New System.Drawing.Point(84, 12)
        Me.txtFieldTypeAccess.Name = "txtFieldTypeAccess"
        Me.txtFieldTypeAccess.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFieldTypeAccess.Size = New System.Drawing.Size(73, 16)
        Me.txtFieldTypeAccess.TabIndex = 39
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(4, 12)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(76, 16)
        Me.Label8.TabIndex = 38
        Me.Label8.Text = "Datentyp:"
        '
        'txtDestDBName
        '
        Me.txtDestDBName.AcceptsReturn = True
        Me.txtDestDBName.BackColor = System.Drawing.SystemColors.Window
        Me.txtDestDBName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDestDBName.Enabled = False
        Me.txtDestDBName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDestDBName.Location = New System.Drawing.Point(100, 88)
        Me.txtDestDBName.MaxLength = 0
        Me.txtDestDBName.Name = "txtDestDBName"
        Me.txtDestDBName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDestDBName.Size = New System.Drawing.Size(180, 20)
        Me.txtDestDBName.TabIndex = 21
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(8, 112)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(92, 20)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "Tabelle"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 88)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(92, 20)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Datenbankname"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Black
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label11.Location = New System.Drawing.Point(8, 196)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(340, 4)
        Me.Label11.TabIndex = 237
        Me.Label11.Text = "Label11"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label17.Enabled = False
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(8, 204)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(168, 20)
        Me.Label17.TabIndex = 236
        Me.Label17.Text = "Feldnamen"
        '
        'mnuHelpSelection_0
        '
        Me.mnuHelpSelection_0.Name = "mnuHelpSelection_0"
        Me.mnuHelpSelection_0.Size = New System.Drawing.Size(108, 22)
        Me.mnuHelpSelection_0.Text = "&Inhalt"
        '
        'mnuHelpSelection_6
        '
        Me.mnuHelpSelection_6.Name = "mnuHelpSelection_6"
        Me.mnuHelpSelection_6.Size = New System.Drawing.Size(108, 22)
        Me.mnuHelpSelection_6.Text = "&Über..."
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpSelection_0, Me.mnuHelpSelection_6})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "&Hilfe"
        '
        'mnuSaveReport
        '
        Me.mnuSaveReport.Name = "mnuSaveReport"
        Me.mnuSaveReport.Size = New System.Drawing.Size(293, 22)
        Me.mnuSaveReport.Text = "&Zeige Report"
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.Size = New System.Drawing.Size(293, 22)
        Me.mnuFileExit.Text = "Be&enden"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.GroupBox7)
        Me.Frame1.Controls.Add(Me.GroupBox5)
        Me.Frame1.Controls.Add(Me.chkAllTablesSrc)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.Controls.Add(Me.cmbSrcDriver)
        Me.Frame1.Controls.Add(Me.cmbSrcDBtype)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.btnSrcDNSreload)
        Me.Frame1.Controls.Add(Me.cmbSrcDSN)
        Me.Frame1.Controls.Add(Me.Label13)
        Me.Frame1.Controls.Add(Me.cmdDisconnectSrcDB)
        Me.Frame1.Controls.Add(Me.Label11)
        Me.Frame1.Controls.Add(Me.cmdConnectSrcDB)
        Me.Frame1.Controls.Add(Me.lstAccessTable)
        Me.Frame1.Controls.Add(Me.Label21)
        Me.Frame1.Controls.Add(Me.gridData)
        Me.Frame1.Controls.Add(Me.Frame3)
        Me.Frame1.Controls.Add(Me.cmdExecuteAccess)
        Me.Frame1.Controls.Add(Me.txtSQLAccess)
        Me.Frame1.Controls.Add(Me.txtSrcDBName)
        Me.Frame1.Controls.Add(Me.Label12)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.cmbAccessTables)
        Me.Frame1.Controls.Add(Me.chkSrcClickToRun)
        Me.Frame1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(4, 2)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(356, 556)
        Me.Frame1.TabIndex = 62
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Quellendatenbank"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.optDataProtec)
        Me.GroupBox7.Controls.Add(Me.optDataDelete)
        Me.GroupBox7.Location = New System.Drawing.Point(224, 144)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(120, 48)
        Me.GroupBox7.TabIndex = 253
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Quellendaten"
        '
        'optDataProtec
        '
        Me.optDataProtec.BackColor = System.Drawing.SystemColors.Control
        Me.optDataProtec.Checked = True
        Me.optDataProtec.Enabled = False
        Me.optDataProtec.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optDataProtec.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDataProtec.Location = New System.Drawing.Point(8, 12)
        Me.optDataProtec.Name = "optDataProtec"
        Me.optDataProtec.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDataProtec.Size = New System.Drawing.Size(112, 17)
        Me.optDataProtec.TabIndex = 19
        Me.optDataProtec.TabStop = True
        Me.optDataProtec.Text = "Daten behalten"
        Me.ToolTip1.SetToolTip(Me.optDataProtec, "Ursprungsdaten bleiben erhalten")
        Me.optDataProtec.UseVisualStyleBackColor = False
        '
        'optDataDelete
        '
        Me.optDataDelete.BackColor = System.Drawing.SystemColors.Control
        Me.optDataDelete.Enabled = False
        Me.optDataDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optDataDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDataDelete.Location = New System.Drawing.Point(8, 28)
        Me.optDataDelete.Name = "optDataDelete"
        Me.optDataDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDataDelete.Size = New System.Drawing.Size(112, 17)
        Me.optDataDelete.TabIndex = 18
        Me.optDataDelete.TabStop = True
        Me.optDataDelete.Text = "Daten löschen"
        Me.ToolTip1.SetToolTip(Me.optDataDelete, "Ursprungsdaten werden gelöscht")
        Me.optDataDelete.UseVisualStyleBackColor = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.optSrcBenutzerDSN)
        Me.GroupBox5.Controls.Add(Me.optSrcSystemDSN)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 144)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(120, 48)
        Me.GroupBox5.TabIndex = 71
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "DSN-Typ"
        '
        'optSrcBenutzerDSN
        '
        Me.optSrcBenutzerDSN.BackColor = System.Drawing.SystemColors.Control
        Me.optSrcBenutzerDSN.Checked = True
        Me.optSrcBenutzerDSN.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optSrcBenutzerDSN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSrcBenutzerDSN.Location = New System.Drawing.Point(8, 12)
        Me.optSrcBenutzerDSN.Name = "optSrcBenutzerDSN"
        Me.optSrcBenutzerDSN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSrcBenutzerDSN.Size = New System.Drawing.Size(112, 17)
        Me.optSrcBenutzerDSN.TabIndex = 252
        Me.optSrcBenutzerDSN.TabStop = True
        Me.optSrcBenutzerDSN.Text = "Benutzer-DSN"
        Me.ToolTip1.SetToolTip(Me.optSrcBenutzerDSN, "Benutzer-DSN verwenden")
        Me.optSrcBenutzerDSN.UseVisualStyleBackColor = False
        '
        'optSrcSystemDSN
        '
        Me.optSrcSystemDSN.BackColor = System.Drawing.SystemColors.Control
        Me.optSrcSystemDSN.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optSrcSystemDSN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSrcSystemDSN.Location = New System.Drawing.Point(8, 28)
        Me.optSrcSystemDSN.Name = "optSrcSystemDSN"
        Me.optSrcSystemDSN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSrcSystemDSN.Size = New System.Drawing.Size(112, 17)
        Me.optSrcSystemDSN.TabIndex = 251
        Me.optSrcSystemDSN.TabStop = True
        Me.optSrcSystemDSN.Text = "System-DSN"
        Me.ToolTip1.SetToolTip(Me.optSrcSystemDSN, "System-DSN verwenden")
        Me.optSrcSystemDSN.UseVisualStyleBackColor = False
        '
        'chkAllTablesSrc
        '
        Me.chkAllTablesSrc.AutoSize = True
        Me.chkAllTablesSrc.Location = New System.Drawing.Point(288, 116)
        Me.chkAllTablesSrc.Name = "chkAllTablesSrc"
        Me.chkAllTablesSrc.Size = New System.Drawing.Size(43, 17)
        Me.chkAllTablesSrc.TabIndex = 249
        Me.chkAllTablesSrc.Text = "Alle"
        Me.ToolTip1.SetToolTip(Me.chkAllTablesSrc, "Alle Tabellen verarbeiten")
        Me.chkAllTablesSrc.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(8, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(92, 20)
        Me.Label6.TabIndex = 243
        Me.Label6.Text = "ODBC-Treiber"
        '
        'cmbSrcDriver
        '
        Me.cmbSrcDriver.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSrcDriver.FormattingEnabled = True
        Me.cmbSrcDriver.Location = New System.Drawing.Point(100, 40)
        Me.cmbSrcDriver.Name = "cmbSrcDriver"
        Me.cmbSrcDriver.Size = New System.Drawing.Size(180, 21)
        Me.cmbSrcDriver.Sorted = True
        Me.cmbSrcDriver.TabIndex = 195
        '
        'cmbSrcDBtype
        '
        Me.cmbSrcDBtype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSrcDBtype.Location = New System.Drawing.Point(100, 16)
        Me.cmbSrcDBtype.Name = "cmbSrcDBtype"
        Me.cmbSrcDBtype.Size = New System.Drawing.Size(180, 21)
        Me.cmbSrcDBtype.Sorted = True
        Me.cmbSrcDBtype.TabIndex = 242
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(92, 20)
        Me.Label3.TabIndex = 241
        Me.Label3.Text = "Datenbanktyp"
        '
        'btnSrcDNSreload
        '
        Me.btnSrcDNSreload.BackColor = System.Drawing.SystemColors.Control
        Me.btnSrcDNSreload.BackgroundImage = My.Resources.Resources.reload_refresh
        Me.btnSrcDNSreload.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSrcDNSreload.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSrcDNSreload.Location = New System.Drawing.Point(280, 64)
        Me.btnSrcDNSreload.Name = "btnSrcDNSreload"
        Me.btnSrcDNSreload.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSrcDNSreload.Size = New System.Drawing.Size(22, 22)
        Me.btnSrcDNSreload.TabIndex = 240
        Me.btnSrcDNSreload.TabStop = False
        Me.btnSrcDNSreload.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btnSrcDNSreload, "DSN-Liste aktualisieren.")
        Me.btnSrcDNSreload.UseVisualStyleBackColor = False
        '
        'cmbSrcDSN
        '
        Me.cmbSrcDSN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSrcDSN.Location = New System.Drawing.Point(100, 64)
        Me.cmbSrcDSN.Name = "cmbSrcDSN"
        Me.cmbSrcDSN.Size = New System.Drawing.Size(180, 21)
        Me.cmbSrcDSN.Sorted = True
        Me.cmbSrcDSN.TabIndex = 239
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(8, 64)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(92, 20)
        Me.Label13.TabIndex = 238
        Me.Label13.Text = "DSN"
        '
        'cmdDisconnectSrcDB
        '
        Me.cmdDisconnectSrcDB.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDisconnectSrcDB.BackgroundImage = My.Resources.Resources.toggle_on
        Me.cmdDisconnectSrcDB.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdDisconnectSrcDB.Enabled = False
        Me.cmdDisconnectSrcDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDisconnectSrcDB.Location = New System.Drawing.Point(316, 12)
        Me.cmdDisconnectSrcDB.Name = "cmdDisconnectSrcDB"
        Me.cmdDisconnectSrcDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDisconnectSrcDB.Size = New System.Drawing.Size(32, 32)
        Me.cmdDisconnectSrcDB.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.cmdDisconnectSrcDB, "Datenbankverbindung trennen.")
        Me.cmdDisconnectSrcDB.UseVisualStyleBackColor = True
        '
        'cmdConnectSrcDB
        '
        Me.cmdConnectSrcDB.BackColor = System.Drawing.SystemColors.Control
        Me.cmdConnectSrcDB.BackgroundImage = My.Resources.Resources.toggle_off
        Me.cmdConnectSrcDB.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdConnectSrcDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdConnectSrcDB.Location = New System.Drawing.Point(316, 12)
        Me.cmdConnectSrcDB.Name = "cmdConnectSrcDB"
        Me.cmdConnectSrcDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdConnectSrcDB.Size = New System.Drawing.Size(32, 32)
        Me.cmdConnectSrcDB.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.cmdConnectSrcDB, "Datenbankverbindung herstellen.")
        Me.cmdConnectSrcDB.UseVisualStyleBackColor = True
        '
        'cmdExecuteAccess
        '
        Me.cmdExecuteAccess.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExecuteAccess.BackgroundImage = My.Resources.Resources.flash
        Me.cmdExecuteAccess.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdExecuteAccess.Enabled = False
        Me.cmdExecuteAccess.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExecuteAccess.Location = New System.Drawing.Point(316, 516)
        Me.cmdExecuteAccess.Name = "cmdExecuteAccess"
        Me.cmdExecuteAccess.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExecuteAccess.Size = New System.Drawing.Size(32, 32)
        Me.cmdExecuteAccess.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.cmdExecuteAccess, "Das SELECT Statement ausführen")
        Me.cmdExecuteAccess.UseVisualStyleBackColor = False
        '
        'txtSQLAccess
        '
        Me.txtSQLAccess.AcceptsReturn = True
        Me.txtSQLAccess.BackColor = System.Drawing.SystemColors.Window
        Me.txtSQLAccess.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSQLAccess.Enabled = False
        Me.txtSQLAccess.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSQLAccess.Location = New System.Drawing.Point(8, 516)
        Me.txtSQLAccess.MaxLength = 0
        Me.txtSQLAccess.Multiline = True
        Me.txtSQLAccess.Name = "txtSQLAccess"
        Me.txtSQLAccess.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSQLAccess.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSQLAccess.Size = New System.Drawing.Size(304, 33)
        Me.txtSQLAccess.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.txtSQLAccess, "Geben Sie hier Ihr eigenes SELECT Statement ein")
        '
        'txtSrcDBName
        '
        Me.txtSrcDBName.AcceptsReturn = True
        Me.txtSrcDBName.BackColor = System.Drawing.SystemColors.Window
        Me.txtSrcDBName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSrcDBName.Enabled = False
        Me.txtSrcDBName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSrcDBName.Location = New System.Drawing.Point(100, 88)
        Me.txtSrcDBName.MaxLength = 0
        Me.txtSrcDBName.Name = "txtSrcDBName"
        Me.txtSrcDBName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSrcDBName.Size = New System.Drawing.Size(180, 20)
        Me.txtSrcDBName.TabIndex = 1
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(8, 88)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(92, 20)
        Me.Label12.TabIndex = 44
        Me.Label12.Text = "Datenbankname"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Enabled = False
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 204)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(168, 20)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Feldnamen"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 112)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(92, 20)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Tabelle"
        '
        'cmbAccessTables
        '
        Me.cmbAccessTables.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAccessTables.Enabled = False
        Me.cmbAccessTables.Location = New System.Drawing.Point(100, 112)
        Me.cmbAccessTables.Name = "cmbAccessTables"
        Me.cmbAccessTables.Size = New System.Drawing.Size(180, 21)
        Me.cmbAccessTables.Sorted = True
        Me.cmbAccessTables.TabIndex = 6
        '
        'chkSrcClickToRun
        '
        Me.chkSrcClickToRun.AutoSize = True
        Me.chkSrcClickToRun.Location = New System.Drawing.Point(288, 44)
        Me.chkSrcClickToRun.Name = "chkSrcClickToRun"
        Me.chkSrcClickToRun.Size = New System.Drawing.Size(47, 17)
        Me.chkSrcClickToRun.TabIndex = 250
        Me.chkSrcClickToRun.Text = "C2R"
        Me.ToolTip1.SetToolTip(Me.chkSrcClickToRun, "MS Office ClickToRun Installation")
        Me.chkSrcClickToRun.UseVisualStyleBackColor = True
        Me.chkSrcClickToRun.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 30000
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 3000
        '
        'txtStatus
        '
        Me.txtStatus.Location = New System.Drawing.Point(836, 10)
        Me.txtStatus.Multiline = True
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtStatus.Size = New System.Drawing.Size(92, 64)
        Me.txtStatus.TabIndex = 66
        Me.txtStatus.Visible = False
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSaveReport, Me.mnuCheck4Updates, Me.mnuSetAutoUpdateCheck, Me.mnuCreateNoInstallPackage, Me.mnuFileExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(46, 20)
        Me.mnuFile.Text = "&Datei"
        '
        'mnuCheck4Updates
        '
        Me.mnuCheck4Updates.Name = "mnuCheck4Updates"
        Me.mnuCheck4Updates.Size = New System.Drawing.Size(293, 22)
        Me.mnuCheck4Updates.Text = "Nach Updates suchen"
        '
        'mnuSetAutoUpdateCheck
        '
        Me.mnuSetAutoUpdateCheck.Name = "mnuSetAutoUpdateCheck"
        Me.mnuSetAutoUpdateCheck.Size = New System.Drawing.Size(293, 22)
        Me.mnuSetAutoUpdateCheck.Text = "Automatische Update-Prüfung (EIN/AUS)"
        '
        'mnuCreateNoInstallPackage
        '
        Me.mnuCreateNoInstallPackage.Name = "mnuCreateNoInstallPackage"
        Me.mnuCreateNoInstallPackage.Size = New System.Drawing.Size(293, 22)
        Me.mnuCreateNoInstallPackage.Text = "Create NoInstall Package"
        '
        'cmbMySQLTables
        '
        Me.cmbMySQLTables.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMySQLTables.Enabled = False
        Me.cmbMySQLTables.Location = New System.Drawing.Point(100, 112)
        Me.cmbMySQLTables.Name = "cmbMySQLTables"
        Me.cmbMySQLTables.Size = New System.Drawing.Size(180, 21)
        Me.cmbMySQLTables.Sorted = True
        Me.cmbMySQLTables.TabIndex = 30
        '
        'lstMySQLTable
        '
        Me.lstMySQLTable.BackColor = System.Drawing.SystemColors.Window
        Me.lstMySQLTable.Enabled = False
        Me.lstMySQLTable.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstMySQLTable.Location = New System.Drawing.Point(8, 224)
        Me.lstMySQLTable.Name = "lstMySQLTable"
        Me.lstMySQLTable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstMySQLTable.Size = New System.Drawing.Size(169, 69)
        Me.lstMySQLTable.TabIndex = 32
        '
        'rdoDBtyp_2
        '
        Me.rdoDBtyp_2.BackColor = System.Drawing.SystemColors.Control
        Me.rdoDBtyp_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoDBtyp_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdoDBtyp_2.Location = New System.Drawing.Point(8, 52)
        Me.rdoDBtyp_2.Name = "rdoDBtyp_2"
        Me.rdoDBtyp_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rdoDBtyp_2.Size = New System.Drawing.Size(76, 17)
        Me.rdoDBtyp_2.TabIndex = 238
        Me.rdoDBtyp_2.TabStop = True
        Me.rdoDBtyp_2.Text = "InnoDB"
        Me.ToolTip1.SetToolTip(Me.rdoDBtyp_2, "Tabellen vom Typ: InnoDB erstellen")
        Me.rdoDBtyp_2.UseVisualStyleBackColor = False
        '
        'rdoDBtyp_0
        '
        Me.rdoDBtyp_0.BackColor = System.Drawing.SystemColors.Control
        Me.rdoDBtyp_0.Checked = True
        Me.rdoDBtyp_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoDBtyp_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdoDBtyp_0.Location = New System.Drawing.Point(8, 20)
        Me.rdoDBtyp_0.Name = "rdoDBtyp_0"
        Me.rdoDBtyp_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rdoDBtyp_0.Size = New System.Drawing.Size(76, 17)
        Me.rdoDBtyp_0.TabIndex = 237
        Me.rdoDBtyp_0.TabStop = True
        Me.rdoDBtyp_0.Text = "Standard"
        Me.ToolTip1.SetToolTip(Me.rdoDBtyp_0, "Tabellen im Typ: Standard erstellen")
        Me.rdoDBtyp_0.UseVisualStyleBackColor = False
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Black
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label15.Location = New System.Drawing.Point(8, 196)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(340, 4)
        Me.Label15.TabIndex = 235
        Me.Label15.Text = "Label15"
        '
        'rdoDBtyp_1
        '
        Me.rdoDBtyp_1.BackColor = System.Drawing.SystemColors.Control
        Me.rdoDBtyp_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoDBtyp_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdoDBtyp_1.Location = New System.Drawing.Point(8, 36)
        Me.rdoDBtyp_1.Name = "rdoDBtyp_1"
        Me.rdoDBtyp_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rdoDBtyp_1.Size = New System.Drawing.Size(76, 17)
        Me.rdoDBtyp_1.TabIndex = 236
        Me.rdoDBtyp_1.TabStop = True
        Me.rdoDBtyp_1.Text = "MyISAM"
        Me.ToolTip1.SetToolTip(Me.rdoDBtyp_1, "Tabellen vom Typ: MyISAM erstellen")
        Me.rdoDBtyp_1.UseVisualStyleBackColor = False
        '
        'chkCreateIndexMySQL
        '
        Me.chkCreateIndexMySQL.Checked = True
        Me.chkCreateIndexMySQL.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCreateIndexMySQL.Enabled = False
        Me.chkCreateIndexMySQL.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkCreateIndexMySQL.Location = New System.Drawing.Point(8, 172)
        Me.chkCreateIndexMySQL.Name = "chkCreateIndexMySQL"
        Me.chkCreateIndexMySQL.Size = New System.Drawing.Size(92, 16)
        Me.chkCreateIndexMySQL.TabIndex = 239
        Me.chkCreateIndexMySQL.Text = "Index erstellen"
        Me.ToolTip1.SetToolTip(Me.chkCreateIndexMySQL, "Tabellen-Indices erzeugen")
        '
        'rdoDbAction_1
        '
        Me.rdoDbAction_1.BackColor = System.Drawing.SystemColors.Control
        Me.rdoDbAction_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoDbAction_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdoDbAction_1.Location = New System.Drawing.Point(8, 32)
        Me.rdoDbAction_1.Name = "rdoDbAction_1"
        Me.rdoDbAction_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rdoDbAction_1.Size = New System.Drawing.Size(100, 17)
        Me.rdoDbAction_1.TabIndex = 239
        Me.rdoDbAction_1.Text = "Struktur erstellen"
        Me.ToolTip1.SetToolTip(Me.rdoDbAction_1, "Nur die Tabellenstrutur erstellen (ohne Daten)")
        Me.rdoDbAction_1.UseVisualStyleBackColor = False
        '
        'rdoDbAction_2
        '
        Me.rdoDbAction_2.BackColor = System.Drawing.SystemColors.Control
        Me.rdoDbAction_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoDbAction_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdoDbAction_2.Location = New System.Drawing.Point(8, 48)
        Me.rdoDbAction_2.Name = "rdoDbAction_2"
        Me.rdoDbAction_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rdoDbAction_2.Size = New System.Drawing.Size(100, 17)
        Me.rdoDbAction_2.TabIndex = 240
        Me.rdoDbAction_2.Text = "Inhalt kopieren"
        Me.ToolTip1.SetToolTip(Me.rdoDbAction_2, "Nur den gesamten Tabelleninhalt kopieren")
        Me.rdoDbAction_2.UseVisualStyleBackColor = False
        '
        'rdoDbAction_3
        '
        Me.rdoDbAction_3.BackColor = System.Drawing.SystemColors.Control
        Me.rdoDbAction_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoDbAction_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdoDbAction_3.Location = New System.Drawing.Point(8, 64)
        Me.rdoDbAction_3.Name = "rdoDbAction_3"
        Me.rdoDbAction_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rdoDbAction_3.Size = New System.Drawing.Size(100, 17)
        Me.rdoDbAction_3.TabIndex = 241
        Me.rdoDbAction_3.Text = "Zeile kopieren"
        Me.ToolTip1.SetToolTip(Me.rdoDbAction_3, "Die gewählte Datenzeile koperen")
        Me.rdoDbAction_3.UseVisualStyleBackColor = False
        '
        'rdoDbAction_4
        '
        Me.rdoDbAction_4.BackColor = System.Drawing.SystemColors.Control
        Me.rdoDbAction_4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoDbAction_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdoDbAction_4.Location = New System.Drawing.Point(8, 80)
        Me.rdoDbAction_4.Name = "rdoDbAction_4"
        Me.rdoDbAction_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rdoDbAction_4.Size = New System.Drawing.Size(100, 17)
        Me.rdoDbAction_4.TabIndex = 242
        Me.rdoDbAction_4.Text = "DB kopieren"
        Me.ToolTip1.SetToolTip(Me.rdoDbAction_4, "Die gesamte Datenbank kopieren")
        Me.rdoDbAction_4.UseVisualStyleBackColor = False
        '
        'rdoDbAction_0
        '
        Me.rdoDbAction_0.BackColor = System.Drawing.SystemColors.Control
        Me.rdoDbAction_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoDbAction_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdoDbAction_0.Location = New System.Drawing.Point(8, 16)
        Me.rdoDbAction_0.Name = "rdoDbAction_0"
        Me.rdoDbAction_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rdoDbAction_0.Size = New System.Drawing.Size(100, 17)
        Me.rdoDbAction_0.TabIndex = 238
        Me.rdoDbAction_0.Text = "Tabelle kopieren"
        Me.ToolTip1.SetToolTip(Me.rdoDbAction_0, "Die gesamte Tabelle kopieren")
        Me.rdoDbAction_0.UseVisualStyleBackColor = False
        '
        'gridDataMySQL
        '
        Me.gridDataMySQL.DataMember = ""
        Me.gridDataMySQL.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.gridDataMySQL.Location = New System.Drawing.Point(8, 296)
        Me.gridDataMySQL.Name = "gridDataMySQL"
        Me.gridDataMySQL.Size = New System.Drawing.Size(340, 216)
        Me.gridDataMySQL.TabIndex = 47
        '
        'txtSQLMysql
        '
        Me.txtSQLMysql.AcceptsReturn = True
        Me.txtSQLMysql.BackColor = System.Drawing.SystemColors.Window
        Me.txtSQLMysql.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSQLMysql.Enabled = False
        Me.txtSQLMysql.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSQLMysql.Location = New System.Drawing.Point(8, 516)
        Me.txtSQLMysql.MaxLength = 0
        Me.txtSQLMysql.Multiline = True
        Me.txtSQLMysql.Name = "txtSQLMysql"
        Me.txtSQLMysql.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSQLMysql.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSQLMysql.Size = New System.Drawing.Size(304, 33)
        Me.txtSQLMysql.TabIndex = 36
        Me.ToolTip1.SetToolTip(Me.txtSQLMysql, "Geben Sie hier Ihr eigenes SELECT Statement ein")
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.BackgroundImage = My.Resources.Resources.save_48
        Me.btnSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSave.Location = New System.Drawing.Point(8, 528)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSave.Size = New System.Drawing.Size(32, 32)
        Me.btnSave.TabIndex = 209
        Me.btnSave.Text = " "
        Me.ToolTip1.SetToolTip(Me.btnSave, "Speichern der Datenbankverbindungselemente")
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'txtNewDBnameDestination
        '
        Me.txtNewDBnameDestination.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtNewDBnameDestination.Location = New System.Drawing.Point(120, 20)
        Me.txtNewDBnameDestination.Name = "txtNewDBnameDestination"
        Me.txtNewDBnameDestination.Size = New System.Drawing.Size(224, 20)
        Me.txtNewDBnameDestination.TabIndex = 251
        Me.ToolTip1.SetToolTip(Me.txtNewDBnameDestination, "Neuer Datenbankname im Ziel-Server")
        '
        'chkAllTablesDest
        '
        Me.chkAllTablesDest.AutoSize = True
        Me.chkAllTablesDest.Location = New System.Drawing.Point(288, 116)
        Me.chkAllTablesDest.Name = "chkAllTablesDest"
        Me.chkAllTablesDest.Size = New System.Drawing.Size(43, 17)
        Me.chkAllTablesDest.TabIndex = 248
        Me.chkAllTablesDest.Text = "Alle"
        Me.ToolTip1.SetToolTip(Me.chkAllTablesDest, "Alle Tabellen verarbeiten")
        Me.chkAllTablesDest.UseVisualStyleBackColor = True
        '
        'chkDestClickToRun
        '
        Me.chkDestClickToRun.AutoSize = True
        Me.chkDestClickToRun.Location = New System.Drawing.Point(288, 44)
        Me.chkDestClickToRun.Name = "chkDestClickToRun"
        Me.chkDestClickToRun.Size = New System.Drawing.Size(47, 17)
        Me.chkDestClickToRun.TabIndex = 251
        Me.chkDestClickToRun.Text = "C2R"
        Me.ToolTip1.SetToolTip(Me.chkDestClickToRun, "MS Office ClickToRun Installation")
        Me.chkDestClickToRun.UseVisualStyleBackColor = True
        Me.chkDestClickToRun.Visible = False
        '
        'optDestSystemDSN
        '
        Me.optDestSystemDSN.BackColor = System.Drawing.SystemColors.Control
        Me.optDestSystemDSN.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optDestSystemDSN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDestSystemDSN.Location = New System.Drawing.Point(8, 28)
        Me.optDestSystemDSN.Name = "optDestSystemDSN"
        Me.optDestSystemDSN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDestSystemDSN.Size = New System.Drawing.Size(112, 17)
        Me.optDestSystemDSN.TabIndex = 253
        Me.optDestSystemDSN.TabStop = True
        Me.optDestSystemDSN.Text = "System-DSN"
        Me.ToolTip1.SetToolTip(Me.optDestSystemDSN, "System-DSN verwenden")
        Me.optDestSystemDSN.UseVisualStyleBackColor = False
        '
        'optDestBenutzerDSN
        '
        Me.optDestBenutzerDSN.BackColor = System.Drawing.SystemColors.Control
        Me.optDestBenutzerDSN.Checked = True
        Me.optDestBenutzerDSN.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optDestBenutzerDSN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDestBenutzerDSN.Location = New System.Drawing.Point(8, 12)
        Me.optDestBenutzerDSN.Name = "optDestBenutzerDSN"
        Me.optDestBenutzerDSN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDestBenutzerDSN.Size = New System.Drawing.Size(112, 17)
        Me.optDestBenutzerDSN.TabIndex = 254
        Me.optDestBenutzerDSN.TabStop = True
        Me.optDestBenutzerDSN.Text = "Benutzer-DSN"
        Me.ToolTip1.SetToolTip(Me.optDestBenutzerDSN, "Benutzer-DSN verwenden")
        Me.optDestBenutzerDSN.UseVisualStyleBackColor = False
        '
        'Label39
        '
        Me.Label39.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label39.Location = New System.Drawing.Point(8, 20)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(112, 19)
        Me.Label39.TabIndex = 250
        Me.Label39.Text = "DB-/Schemaname"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label39, "Neuer Datenbankname im Ziel-Server")
        '
        'rdoCreateDBschema
        '
        Me.rdoCreateDBschema.BackColor = System.Drawing.SystemColors.Control
        Me.rdoCreateDBschema.Checked = True
        Me.rdoCreateDBschema.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoCreateDBschema.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdoCreateDBschema.Location = New System.Drawing.Point(8, 12)
        Me.rdoCreateDBschema.Name = "rdoCreateDBschema"
        Me.rdoCreateDBschema.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rdoCreateDBschema.Size = New System.Drawing.Size(112, 17)
        Me.rdoCreateDBschema.TabIndex = 19
        Me.rdoCreateDBschema.TabStop = True
        Me.rdoCreateDBschema.Text = "Erstellen"
        Me.ToolTip1.SetToolTip(Me.rdoCreateDBschema, "Ursprungsdaten bleiben erhalten")
        Me.rdoCreateDBschema.UseVisualStyleBackColor = False
        '
        'rdoNotCreateDBschema
        '
        Me.rdoNotCreateDBschema.BackColor = System.Drawing.SystemColors.Control
        Me.rdoNotCreateDBschema.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoNotCreateDBschema.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdoNotCreateDBschema.Location = New System.Drawing.Point(8, 28)
        Me.rdoNotCreateDBschema.Name = "rdoNotCreateDBschema"
        Me.rdoNotCreateDBschema.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rdoNotCreateDBschema.Size = New System.Drawing.Size(112, 17)
        Me.rdoNotCreateDBschema.TabIndex = 18
        Me.rdoNotCreateDBschema.TabStop = True
        Me.rdoNotCreateDBschema.Text = "Nicht erstellen"
        Me.ToolTip1.SetToolTip(Me.rdoNotCreateDBschema, "Ursprungsdaten werden gelöscht")
        Me.rdoNotCreateDBschema.UseVisualStyleBackColor = False
        '
        'chkSimulateConversion
        '
        Me.chkSimulateConversion.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSimulateConversion.Location = New System.Drawing.Point(8, 144)
        Me.chkSimulateConversion.Name = "chkSimulateConversion"
        Me.chkSimulateConversion.Size = New System.Drawing.Size(92, 16)
        Me.chkSimulateConversion.TabIndex = 243
        Me.chkSimulateConversion.Text = "Nur Simulation"
        Me.ToolTip1.SetToolTip(Me.chkSimulateConversion, "Nur Simulation der Datenkonvertierung durchführen.")
        '
        'btnDestDNSreload
        '
        Me.btnDestDNSreload.BackColor = System.Drawing.SystemColors.Control
        Me.btnDestDNSreload.BackgroundImage = My.Resources.Resources.reload_refresh
        Me.btnDestDNSreload.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDestDNSreload.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDestDNSreload.Location = New System.Drawing.Point(280, 64)
        Me.btnDestDNSreload.Name = "btnDestDNSreload"
        Me.btnDestDNSreload.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDestDNSreload.Size = New System.Drawing.Size(22, 22)
        Me.btnDestDNSreload.TabIndex = 243
        Me.btnDestDNSreload.TabStop = False
        Me.btnDestDNSreload.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btnDestDNSreload, "DSN-Liste aktualisieren.")
        Me.btnDestDNSreload.UseVisualStyleBackColor = False
        '
        'cmdDisconnectDestDB
        '
        Me.cmdDisconnectDestDB.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDisconnectDestDB.BackgroundImage = My.Resources.Resources.toggle_on
        Me.cmdDisconnectDestDB.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdDisconnectDestDB.Enabled = False
        Me.cmdDisconnectDestDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDisconnectDestDB.Location = New System.Drawing.Point(316, 12)
        Me.cmdDisconnectDestDB.Name = "cmdDisconnectDestDB"
        Me.cmdDisconnectDestDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDisconnectDestDB.Size = New System.Drawing.Size(32, 32)
        Me.cmdDisconnectDestDB.TabIndex = 29
        Me.ToolTip1.SetToolTip(Me.cmdDisconnectDestDB, "Datenbankverbindung trennen.")
        Me.cmdDisconnectDestDB.UseVisualStyleBackColor = True
        '
        'cmdExecuteMySQL
        '
        Me.cmdExecuteMySQL.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExecuteMySQL.BackgroundImage = My.Resources.Resources.flash
        Me.cmdExecuteMySQL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdExecuteMySQL.Enabled = False
        Me.cmdExecuteMySQL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExecuteMySQL.Location = New System.Drawing.Point(316, 516)
        Me.cmdExecuteMySQL.Name = "cmdExecuteMySQL"
        Me.cmdExecuteMySQL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExecuteMySQL.Size = New System.Drawing.Size(32, 32)
        Me.cmdExecuteMySQL.TabIndex = 35
        Me.ToolTip1.SetToolTip(Me.cmdExecuteMySQL, "Das SELECT Statement ausführen")
        Me.cmdExecuteMySQL.UseVisualStyleBackColor = True
        '
        'cmdConnectDestDB
        '
        Me.cmdConnectDestDB.BackColor = System.Drawing.SystemColors.Control
        Me.cmdConnectDestDB.BackgroundImage = My.Resources.Resources.toggle_off
        Me.cmdConnectDestDB.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdConnectDestDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdConnectDestDB.Location = New System.Drawing.Point(316, 12)
        Me.cmdConnectDestDB.Name = "cmdConnectDestDB"
        Me.cmdConnectDestDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdConnectDestDB.Size = New System.Drawing.Size(32, 32)
        Me.cmdConnectDestDB.TabIndex = 28
        Me.ToolTip1.SetToolTip(Me.cmdConnectDestDB, "Datenbankverbindung herstellen.")
        Me.cmdConnectDestDB.UseVisualStyleBackColor = True
        '
        'btnStart
        '
        Me.btnStart.BackColor = System.Drawing.SystemColors.Control
        Me.btnStart.BackgroundImage = My.Resources.Resources.running_48
        Me.btnStart.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnStart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnStart.Location = New System.Drawing.Point(36, 108)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnStart.Size = New System.Drawing.Size(32, 32)
        Me.btnStart.TabIndex = 241
        Me.ToolTip1.SetToolTip(Me.btnStart, "Die gewählte Aktion ausführen/starten")
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'imgTLgreen
        '
        Me.imgTLgreen.Image = CType(resources.GetObject("imgTLgreen.Image"), System.Drawing.Image)
        Me.imgTLgreen.Location = New System.Drawing.Point(32, 340)
        Me.imgTLgreen.Name = "imgTLgreen"
        Me.imgTLgreen.Size = New System.Drawing.Size(40, 20)
        Me.imgTLgreen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgTLgreen.TabIndex = 180
        Me.imgTLgreen.TabStop = False
        Me.ToolTip1.SetToolTip(Me.imgTLgreen, "Statusanzeige der Prüfung")
        '
        'btnShowReport
        '
        Me.btnShowReport.BackColor = System.Drawing.SystemColors.Control
        Me.btnShowReport.BackgroundImage = My.Resources.Resources.report
        Me.btnShowReport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnShowReport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnShowReport.Location = New System.Drawing.Point(36, 372)
        Me.btnShowReport.Name = "btnShowReport"
        Me.btnShowReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnShowReport.Size = New System.Drawing.Size(32, 32)
        Me.btnShowReport.TabIndex = 56
        Me.ToolTip1.SetToolTip(Me.btnShowReport, "Status Report anzeigen")
        Me.btnShowReport.UseVisualStyleBackColor = True
        '
        'btnODBC64bitConfig
        '
        Me.btnODBC64bitConfig.BackColor = System.Drawing.SystemColors.Control
        Me.btnODBC64bitConfig.BackgroundImage = My.Resources.Resources.ODBC_64bit_48
        Me.btnODBC64bitConfig.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnODBC64bitConfig.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnODBC64bitConfig.Location = New System.Drawing.Point(60, 320)
        Me.btnODBC64bitConfig.Name = "btnODBC64bitConfig"
        Me.btnODBC64bitConfig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnODBC64bitConfig.Size = New System.Drawing.Size(32, 32)
        Me.btnODBC64bitConfig.TabIndex = 248
        Me.ToolTip1.SetToolTip(Me.btnODBC64bitConfig, "ODBC-Datenquellen einrichten (64-Bit)")
        Me.btnODBC64bitConfig.UseVisualStyleBackColor = True
        '
        'btnODBC32bitConfig
        '
        Me.btnODBC32bitConfig.BackColor = System.Drawing.SystemColors.Control
        Me.btnODBC32bitConfig.BackgroundImage = My.Resources.Resources.ODBC_32bit_48
        Me.btnODBC32bitConfig.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnODBC32bitConfig.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnODBC32bitConfig.Location = New System.Drawing.Point(20, 320)
        Me.btnODBC32bitConfig.Name = "btnODBC32bitConfig"
        Me.btnODBC32bitConfig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnODBC32bitConfig.Size = New System.Drawing.Size(32, 32)
        Me.btnODBC32bitConfig.TabIndex = 247
        Me.ToolTip1.SetToolTip(Me.btnODBC32bitConfig, "ODBC-Datenquellen einrichten (32-Bit)")
        Me.btnODBC32bitConfig.UseVisualStyleBackColor = True
        '
        'btnPasswordShowDestination
        '
        Me.btnPasswordShowDestination.BackgroundImage = My.Resources.Resources.Eye_Invisible
        Me.btnPasswordShowDestination.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnPasswordShowDestination.Location = New System.Drawing.Point(348, 140)
        Me.btnPasswordShowDestination.Name = "btnPasswordShowDestination"
        Me.btnPasswordShowDestination.Size = New System.Drawing.Size(20, 20)
        Me.btnPasswordShowDestination.TabIndex = 480
        Me.btnPasswordShowDestination.Tag = "PasswordShowDestination"
        Me.ToolTip1.SetToolTip(Me.btnPasswordShowDestination, "Show password clearly")
        Me.btnPasswordShowDestination.UseVisualStyleBackColor = True
        '
        'btnConnectStringDest
        '
        Me.btnConnectStringDest.BackColor = System.Drawing.SystemColors.Control
        Me.btnConnectStringDest.BackgroundImage = My.Resources.Resources.ConnectString
        Me.btnConnectStringDest.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnConnectStringDest.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnConnectStringDest.Location = New System.Drawing.Point(120, 168)
        Me.btnConnectStringDest.Name = "btnConnectStringDest"
        Me.btnConnectStringDest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnConnectStringDest.Size = New System.Drawing.Size(32, 32)
        Me.btnConnectStringDest.TabIndex = 42
        Me.ToolTip1.SetToolTip(Me.btnConnectStringDest, "Zeige Connect String")
        Me.btnConnectStringDest.UseVisualStyleBackColor = True
        '
        'btnPasswordShowSource
        '
        Me.btnPasswordShowSource.BackgroundImage = My.Resources.Resources.Eye_Invisible
        Me.btnPasswordShowSource.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnPasswordShowSource.Location = New System.Drawing.Point(348, 140)
        Me.btnPasswordShowSource.Name = "btnPasswordShowSource"
        Me.btnPasswordShowSource.Size = New System.Drawing.Size(20, 20)
        Me.btnPasswordShowSource.TabIndex = 481
        Me.btnPasswordShowSource.Tag = "PasswordShowSource"
        Me.ToolTip1.SetToolTip(Me.btnPasswordShowSource, "Show password clearly")
        Me.btnPasswordShowSource.UseVisualStyleBackColor = True
        '
        'btnConnectStringSrc
        '
        Me.btnConnectStringSrc.BackColor = System.Drawing.SystemColors.Control
        Me.btnConnectStringSrc.BackgroundImage = My.Resources.Resources.ConnectString
        Me.btnConnectStringSrc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnConnectStringSrc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnConnectStringSrc.Location = New System.Drawing.Point(120, 168)
        Me.btnConnectStringSrc.Name = "btnConnectStringSrc"
        Me.btnConnectStringSrc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnConnectStringSrc.Size = New System.Drawing.Size(32, 32)
        Me.btnConnectStringSrc.TabIndex = 42
        Me.ToolTip1.SetToolTip(Me.btnConnectStringSrc, "Zeige Connect String")
        Me.btnConnectStringSrc.UseVisualStyleBackColor = True
        '
        'btnApplyLanguage
        '
        Me.btnApplyLanguage.BackColor = System.Drawing.SystemColors.Control
        Me.btnApplyLanguage.BackgroundImage = My.Resources.Resources.Apply
        Me.btnApplyLanguage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnApplyLanguage.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnApplyLanguage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnApplyLanguage.Location = New System.Drawing.Point(224, 168)
        Me.btnApplyLanguage.Name = "btnApplyLanguage"
        Me.btnApplyLanguage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnApplyLanguage.Size = New System.Drawing.Size(20, 20)
        Me.btnApplyLanguage.TabIndex = 449
        Me.ToolTip1.SetToolTip(Me.btnApplyLanguage, "Apply Language")
        Me.btnApplyLanguage.UseVisualStyleBackColor = False
        '
        'btnEditMapping
        '
        Me.btnEditMapping.BackgroundImage = My.Resources.Resources.edit
        Me.btnEditMapping.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnEditMapping.Location = New System.Drawing.Point(300, 4)
        Me.btnEditMapping.Name = "btnEditMapping"
        Me.btnEditMapping.Size = New System.Drawing.Size(20, 20)
        Me.btnEditMapping.TabIndex = 481
        Me.ToolTip1.SetToolTip(Me.btnEditMapping, "Edit Configuration File")
        Me.btnEditMapping.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label41.Location = New System.Drawing.Point(8, 44)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(112, 19)
        Me.Label41.TabIndex = 252
        Me.Label41.Text = "Neuer Tabellenname"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label41, "Neuer Tabellenname")
        '
        'txtNewTableDestination
        '
        Me.txtNewTableDestination.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtNewTableDestination.Location = New System.Drawing.Point(120, 44)
        Me.txtNewTableDestination.Name = "txtNewTableDestination"
        Me.txtNewTableDestination.Size = New System.Drawing.Size(224, 20)
        Me.txtNewTableDestination.TabIndex = 253
        Me.ToolTip1.SetToolTip(Me.txtNewTableDestination, "Neuer Datenbankname im Ziel-Server")
        '
        'Label42
        '
        Me.Label42.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label42.Location = New System.Drawing.Point(8, 20)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(112, 19)
        Me.Label42.TabIndex = 250
        Me.Label42.Text = "DB-/Schemaname"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label42, "Neuer Datenbankname im Ziel-Server")
        '
        'txtExistingDBnameSource
        '
        Me.txtExistingDBnameSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtExistingDBnameSource.Location = New System.Drawing.Point(120, 20)
        Me.txtExistingDBnameSource.Name = "txtExistingDBnameSource"
        Me.txtExistingDBnameSource.Size = New System.Drawing.Size(224, 20)
        Me.txtExistingDBnameSource.TabIndex = 251
        Me.ToolTip1.SetToolTip(Me.txtExistingDBnameSource, "Neuer Datenbankname im Ziel-Server")
        '
        'btnEditMappingGraphical
        '
        Me.btnEditMappingGraphical.BackgroundImage = My.Resources.Resources.EditGraphically
        Me.btnEditMappingGraphical.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnEditMappingGraphical.Location = New System.Drawing.Point(324, 4)
        Me.btnEditMappingGraphical.Name = "btnEditMappingGraphical"
        Me.btnEditMappingGraphical.Size = New System.Drawing.Size(20, 20)
        Me.btnEditMappingGraphical.TabIndex = 483
        Me.ToolTip1.SetToolTip(Me.btnEditMappingGraphical, "Edit Configuration File")
        Me.btnEditMappingGraphical.UseVisualStyleBackColor = True
        '
        'picPI
        '
        Me.picPI.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picPI.Image = My.Resources.Resources.Letter_Pi_20
        Me.picPI.Location = New System.Drawing.Point(824, 28)
        Me.picPI.Margin = New System.Windows.Forms.Padding(2)
        Me.picPI.Name = "picPI"
        Me.picPI.Size = New System.Drawing.Size(16, 16)
        Me.picPI.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picPI.TabIndex = 481
        Me.picPI.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picPI, "There is still time for a cup of coffee ;-)")
        '
        'btnCheckRelationshipsON
        '
        Me.btnCheckRelationshipsON.BackColor = System.Drawing.SystemColors.Control
        Me.btnCheckRelationshipsON.BackgroundImage = My.Resources.Resources.toggle_on
        Me.btnCheckRelationshipsON.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCheckRelationshipsON.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCheckRelationshipsON.Location = New System.Drawing.Point(448, 52)
        Me.btnCheckRelationshipsON.Name = "btnCheckRelationshipsON"
        Me.btnCheckRelationshipsON.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCheckRelationshipsON.Size = New System.Drawing.Size(32, 32)
        Me.btnCheckRelationshipsON.TabIndex = 552
        Me.ToolTip1.SetToolTip(Me.btnCheckRelationshipsON, "Check Attribute Relationships ON/OFF" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.btnCheckRelationshipsON.UseVisualStyleBackColor = True
        '
        'btnCheckRelationshipsOFF
        '
        Me.btnCheckRelationshipsOFF.BackColor = System.Drawing.SystemColors.Control
        Me.btnCheckRelationshipsOFF.BackgroundImage = My.Resources.Resources.toggle_off
        Me.btnCheckRelationshipsOFF.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCheckRelationshipsOFF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCheckRelationshipsOFF.Location = New System.Drawing.Point(448, 52)
        Me.btnCheckRelationshipsOFF.Name = "btnCheckRelationshipsOFF"
        Me.btnCheckRelationshipsOFF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCheckRelationshipsOFF.Size = New System.Drawing.Size(32, 32)
        Me.btnCheckRelationshipsOFF.TabIndex = 551
        Me.ToolTip1.SetToolTip(Me.btnCheckRelationshipsOFF, "Check Attribute Relationships AUS/AN")
        Me.btnCheckRelationshipsOFF.UseVisualStyleBackColor = True
        '
        'lblShowCheckRelationshipsON_OFF
        '
        Me.lblShowCheckRelationshipsON_OFF.AutoSize = True
        Me.lblShowCheckRelationshipsON_OFF.Location = New System.Drawing.Point(484, 60)
        Me.lblShowCheckRelationshipsON_OFF.Name = "lblShowCheckRelationshipsON_OFF"
        Me.lblShowCheckRelationshipsON_OFF.Size = New System.Drawing.Size(178, 13)
        Me.lblShowCheckRelationshipsON_OFF.TabIndex = 553
        Me.lblShowCheckRelationshipsON_OFF.Text = "Show/Check Attribute Relationships"
        Me.ToolTip1.SetToolTip(Me.lblShowCheckRelationshipsON_OFF, "Show Check Attribute Relationships")
        '
        'chkAllowSpecialChars
        '
        Me.chkAllowSpecialChars.AutoSize = True
        Me.chkAllowSpecialChars.Location = New System.Drawing.Point(8, 244)
        Me.chkAllowSpecialChars.Name = "chkAllowSpecialChars"
        Me.chkAllowSpecialChars.Size = New System.Drawing.Size(141, 17)
        Me.chkAllowSpecialChars.TabIndex = 450
        Me.chkAllowSpecialChars.Text = "Sonderzeichen zulassen"
        Me.ToolTip1.SetToolTip(Me.chkAllowSpecialChars, "Sonderzeichen in Tabellen/Spalten zulassen")
        Me.chkAllowSpecialChars.UseVisualStyleBackColor = True
        '
        'chkAllowSpaces
        '
        Me.chkAllowSpaces.AutoSize = True
        Me.chkAllowSpaces.Location = New System.Drawing.Point(8, 220)
        Me.chkAllowSpaces.Name = "chkAllowSpaces"
        Me.chkAllowSpaces.Size = New System.Drawing.Size(128, 17)
        Me.chkAllowSpaces.TabIndex = 451
        Me.chkAllowSpaces.Text = "Leerzeichen zulassen"
        Me.ToolTip1.SetToolTip(Me.chkAllowSpaces, "Leerzeichen in Tabellen/Spalten zulassen")
        Me.chkAllowSpaces.UseVisualStyleBackColor = True
        '
        'chkAllowUpperCaseLetters
        '
        Me.chkAllowUpperCaseLetters.AutoSize = True
        Me.chkAllowUpperCaseLetters.Location = New System.Drawing.Point(8, 196)
        Me.chkAllowUpperCaseLetters.Name = "chkAllowUpperCaseLetters"
        Me.chkAllowUpperCaseLetters.Size = New System.Drawing.Size(149, 17)
        Me.chkAllowUpperCaseLetters.TabIndex = 452
        Me.chkAllowUpperCaseLetters.Text = "Großbuchstaben zulassen"
        Me.ToolTip1.SetToolTip(Me.chkAllowUpperCaseLetters, "Großbuchstaben in Tabellen/Spalten zulassen")
        Me.chkAllowUpperCaseLetters.UseVisualStyleBackColor = True
        Me.chkAllowUpperCaseLetters.Visible = False
        '
        'btnDSNcredentials
        '
        Me.btnDSNcredentials.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDSNcredentials.btAcceleratePicture = 1800
        Me.btnDSNcredentials.btDownPicture = My.Resources.Resources.bt_w
        Me.btnDSNcredentials.btHoverPicture = My.Resources.Resources.Config2
        Me.btnDSNcredentials.Location = New System.Drawing.Point(404, 4)
        Me.btnDSNcredentials.Name = "btnDSNcredentials"
        Me.btnDSNcredentials.Size = New System.Drawing.Size(32, 32)
        Me.btnDSNcredentials.TabIndex = 494
        Me.ToolTip1.SetToolTip(Me.btnDSNcredentials, "Database Configuration")
        '
        'Label47
        '
        Me.Label47.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label47.Location = New System.Drawing.Point(4, 172)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(108, 20)
        Me.Label47.TabIndex = 461
        Me.Label47.Text = "Datumsformat (Z)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label47, "Date/Time Format (Out)")
        '
        'Label48
        '
        Me.Label48.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label48.Location = New System.Drawing.Point(4, 92)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(108, 20)
        Me.Label48.TabIndex = 459
        Me.Label48.Text = "Datumsformat (Q)"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label48, "Date/Time Format (In)")
        '
        'txtCultureDateFormatSource
        '
        Me.txtCultureDateFormatSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtCultureDateFormatSource.Location = New System.Drawing.Point(112, 92)
        Me.txtCultureDateFormatSource.Name = "txtCultureDateFormatSource"
        Me.txtCultureDateFormatSource.Size = New System.Drawing.Size(108, 20)
        Me.txtCultureDateFormatSource.TabIndex = 462
        Me.ToolTip1.SetToolTip(Me.txtCultureDateFormatSource, "Date/Time Format (In)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'txtCultureDateFormatTarget
        '
        Me.txtCultureDateFormatTarget.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtCultureDateFormatTarget.Location = New System.Drawing.Point(112, 172)
        Me.txtCultureDateFormatTarget.Name = "txtCultureDateFormatTarget"
        Me.txtCultureDateFormatTarget.Size = New System.Drawing.Size(108, 20)
        Me.txtCultureDateFormatTarget.TabIndex = 463
        Me.ToolTip1.SetToolTip(Me.txtCultureDateFormatTarget, "Date/Time Format (Out)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'btnAbortProcessing
        '
        Me.btnAbortProcessing.BackColor = System.Drawing.SystemColors.Control
        Me.btnAbortProcessing.BackgroundImage = My.Resources.Resources._stop
        Me.btnAbortProcessing.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAbortProcessing.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAbortProcessing.Location = New System.Drawing.Point(36, 280)
        Me.btnAbortProcessing.Name = "btnAbortProcessing"
        Me.btnAbortProcessing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAbortProcessing.Size = New System.Drawing.Size(32, 32)
        Me.btnAbortProcessing.TabIndex = 244
        Me.ToolTip1.SetToolTip(Me.btnAbortProcessing, "Migrationsprozess abbrechen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.btnAbortProcessing.UseVisualStyleBackColor = True
        Me.btnAbortProcessing.Visible = False
        '
        'tabDBconfig
        '
        Me.tabDBconfig.BackColor = System.Drawing.SystemColors.Control
        Me.tabDBconfig.Controls.Add(Me.chkAllowBlankTimestamp)
        Me.tabDBconfig.Controls.Add(Me.chkChangeTimestamp2TextColumnFormat)
        Me.tabDBconfig.Controls.Add(Me.GroupBox11)
        Me.tabDBconfig.Controls.Add(Me.grpDatabaseCursor)
        Me.tabDBconfig.Controls.Add(Me.chkAllowUpperCaseLetters)
        Me.tabDBconfig.Controls.Add(Me.chkAllowSpaces)
        Me.tabDBconfig.Controls.Add(Me.chkAllowSpecialChars)
        Me.tabDBconfig.Controls.Add(Me.lblLanguage)
        Me.tabDBconfig.Controls.Add(Me.cmbLanguage)
        Me.tabDBconfig.Controls.Add(Me.btnSave)
        Me.tabDBconfig.Controls.Add(Me.btnApplyLanguage)
        Me.tabDBconfig.Location = New System.Drawing.Point(4, 22)
        Me.tabDBconfig.Name = "tabDBconfig"
        Me.tabDBconfig.Size = New System.Drawing.Size(840, 566)
        Me.tabDBconfig.TabIndex = 2
        Me.tabDBconfig.Text = "Konfiguration"
        Me.ToolTip1.SetToolTip(Me.tabDBconfig, "Konfigurationseinstellungen")
        '
        'chkAllowBlankTimestamp
        '
        Me.chkAllowBlankTimestamp.AutoSize = True
        Me.chkAllowBlankTimestamp.Location = New System.Drawing.Point(8, 292)
        Me.chkAllowBlankTimestamp.Name = "chkAllowBlankTimestamp"
        Me.chkAllowBlankTimestamp.Size = New System.Drawing.Size(230, 17)
        Me.chkAllowBlankTimestamp.TabIndex = 468
        Me.chkAllowBlankTimestamp.Text = "Leere Zeitstempelwerte in Spalten zulassen"
        Me.ToolTip1.SetToolTip(Me.chkAllowBlankTimestamp, "Leere Zeitstempelwerte in Spalten zulassen")
        Me.chkAllowBlankTimestamp.UseVisualStyleBackColor = True
        '
        'chkChangeTimestamp2TextColumnFormat
        '
        Me.chkChangeTimestamp2TextColumnFormat.AutoSize = True
        Me.chkChangeTimestamp2TextColumnFormat.Location = New System.Drawing.Point(8, 268)
        Me.chkChangeTimestamp2TextColumnFormat.Name = "chkChangeTimestamp2TextColumnFormat"
        Me.chkChangeTimestamp2TextColumnFormat.Size = New System.Drawing.Size(214, 17)
        Me.chkChangeTimestamp2TextColumnFormat.TabIndex = 467
        Me.chkChangeTimestamp2TextColumnFormat.Text = "Zeitstempel in Textspaltenformat ändern"
        Me.ToolTip1.SetToolTip(Me.chkChangeTimestamp2TextColumnFormat, "Zeitstempel in Textspaltenformat ändern (TIMESTAMP zu TEXT)")
        Me.chkChangeTimestamp2TextColumnFormat.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.chkUseGenericCultureSettings)
        Me.GroupBox11.Controls.Add(Me.Label52)
        Me.GroupBox11.Controls.Add(Me.cmbCultureDBtypeTarget)
        Me.GroupBox11.Controls.Add(Me.Label51)
        Me.GroupBox11.Controls.Add(Me.cmbCultureDBtypeSource)
        Me.GroupBox11.Controls.Add(Me.Label50)
        Me.GroupBox11.Controls.Add(Me.Label43)
        Me.GroupBox11.Controls.Add(Me.chkFixDTformatTarget)
        Me.GroupBox11.Controls.Add(Me.cmbCultureNameSource)
        Me.GroupBox11.Controls.Add(Me.chkFixDTformatSource)
        Me.GroupBox11.Controls.Add(Me.cmbCultureNameTarget)
        Me.GroupBox11.Controls.Add(Me.txtCultureDateFormatTarget)
        Me.GroupBox11.Controls.Add(Me.Label46)
        Me.GroupBox11.Controls.Add(Me.txtCultureDateFormatSource)
        Me.GroupBox11.Controls.Add(Me.Label48)
        Me.GroupBox11.Controls.Add(Me.Label47)
        Me.GroupBox11.Location = New System.Drawing.Point(8, 316)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(456, 200)
        Me.GroupBox11.TabIndex = 466
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Kultureinstellungen"
        '
        'chkUseGenericCultureSettings
        '
        Me.chkUseGenericCultureSettings.AutoSize = True
        Me.chkUseGenericCultureSettings.Location = New System.Drawing.Point(4, 20)
        Me.chkUseGenericCultureSettings.Name = "chkUseGenericCultureSettings"
        Me.chkUseGenericCultureSettings.Size = New System.Drawing.Size(225, 17)
        Me.chkUseGenericCultureSettings.TabIndex = 471
        Me.chkUseGenericCultureSettings.Text = "Allgemeine Kultureinstellungen verwenden"
        Me.ToolTip1.SetToolTip(Me.chkUseGenericCultureSettings, "Datums- und Zeitformat fixieren (Eingabe)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.chkUseGenericCultureSettings.UseVisualStyleBackColor = True
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.Color.Black
        Me.Label52.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label52.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label52.Location = New System.Drawing.Point(4, 116)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(448, 4)
        Me.Label52.TabIndex = 470
        Me.Label52.Text = "Label52"
        '
        'cmbCultureDBtypeTarget
        '
        Me.cmbCultureDBtypeTarget.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCultureDBtypeTarget.Location = New System.Drawing.Point(112, 124)
        Me.cmbCultureDBtypeTarget.Name = "cmbCultureDBtypeTarget"
        Me.cmbCultureDBtypeTarget.Size = New System.Drawing.Size(180, 21)
        Me.cmbCultureDBtypeTarget.Sorted = True
        Me.cmbCultureDBtypeTarget.TabIndex = 469
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.SystemColors.Control
        Me.Label51.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label51.Location = New System.Drawing.Point(4, 124)
        Me.Label51.Name = "Label51"
        Me.Label51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label51.Size = New System.Drawing.Size(108, 20)
        Me.Label51.TabIndex = 468
        Me.Label51.Text = "Kultur-DB-Typ (Z)"
        Me.ToolTip1.SetToolTip(Me.Label51, "Culture DB-Typ (Ziel)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'cmbCultureDBtypeSource
        '
        Me.cmbCultureDBtypeSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCultureDBtypeSource.Location = New System.Drawing.Point(112, 44)
        Me.cmbCultureDBtypeSource.Name = "cmbCultureDBtypeSource"
        Me.cmbCultureDBtypeSource.Size = New System.Drawing.Size(180, 21)
        Me.cmbCultureDBtypeSource.Sorted = True
        Me.cmbCultureDBtypeSource.TabIndex = 467
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.SystemColors.Control
        Me.Label50.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label50.Location = New System.Drawing.Point(4, 44)
        Me.Label50.Name = "Label50"
        Me.Label50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label50.Size = New System.Drawing.Size(108, 20)
        Me.Label50.TabIndex = 466
        Me.Label50.Text = "Kultur-DB-Typ (Q)"
        Me.ToolTip1.SetToolTip(Me.Label50, "Culture DB-Typ (Quelle)")
        '
        'Label43
        '
        Me.Label43.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label43.Location = New System.Drawing.Point(4, 68)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(108, 20)
        Me.Label43.TabIndex = 455
        Me.Label43.Text = "Kulturname (Q)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkFixDTformatTarget
        '
        Me.chkFixDTformatTarget.AutoSize = True
        Me.chkFixDTformatTarget.Location = New System.Drawing.Point(224, 176)
        Me.chkFixDTformatTarget.Name = "chkFixDTformatTarget"
        Me.chkFixDTformatTarget.Size = New System.Drawing.Size(198, 17)
        Me.chkFixDTformatTarget.TabIndex = 465
        Me.chkFixDTformatTarget.Text = "Datums- und Zeitformat fixieren (Ziel)"
        Me.ToolTip1.SetToolTip(Me.chkFixDTformatTarget, "Datums- und Zeitformat fixieren (Ziel)")
        Me.chkFixDTformatTarget.UseVisualStyleBackColor = True
        '
        'cmbCultureNameSource
        '
        Me.cmbCultureNameSource.FormattingEnabled = True
        Me.cmbCultureNameSource.Location = New System.Drawing.Point(112, 68)
        Me.cmbCultureNameSource.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbCultureNameSource.Name = "cmbCultureNameSource"
        Me.cmbCultureNameSource.Size = New System.Drawing.Size(108, 21)
        Me.cmbCultureNameSource.TabIndex = 454
        '
        'chkFixDTformatSource
        '
        Me.chkFixDTformatSource.AutoSize = True
        Me.chkFixDTformatSource.Location = New System.Drawing.Point(224, 96)
        Me.chkFixDTformatSource.Name = "chkFixDTformatSource"
        Me.chkFixDTformatSource.Size = New System.Drawing.Size(211, 17)
        Me.chkFixDTformatSource.TabIndex = 464
        Me.chkFixDTformatSource.Text = "Datums- und Zeitformat fixieren (Quelle)"
        Me.ToolTip1.SetToolTip(Me.chkFixDTformatSource, "Datums- und Zeitformat fixieren (Quelle)")
        Me.chkFixDTformatSource.UseVisualStyleBackColor = True
        '
        'cmbCultureNameTarget
        '
        Me.cmbCultureNameTarget.FormattingEnabled = True
        Me.cmbCultureNameTarget.Location = New System.Drawing.Point(112, 148)
        Me.cmbCultureNameTarget.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbCultureNameTarget.Name = "cmbCultureNameTarget"
        Me.cmbCultureNameTarget.Size = New System.Drawing.Size(108, 21)
        Me.cmbCultureNameTarget.TabIndex = 456
        '
        'Label46
        '
        Me.Label46.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label46.Location = New System.Drawing.Point(4, 148)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(108, 20)
        Me.Label46.TabIndex = 457
        Me.Label46.Text = "Kulturname (Z)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpDatabaseCursor
        '
        Me.grpDatabaseCursor.Controls.Add(Me.GroupBox1)
        Me.grpDatabaseCursor.Controls.Add(Me.PictureBox1)
        Me.grpDatabaseCursor.Controls.Add(Me.Label34)
        Me.grpDatabaseCursor.Controls.Add(Me.GroupBox2)
        Me.grpDatabaseCursor.Location = New System.Drawing.Point(4, 4)
        Me.grpDatabaseCursor.Name = "grpDatabaseCursor"
        Me.grpDatabaseCursor.Size = New System.Drawing.Size(652, 156)
        Me.grpDatabaseCursor.TabIndex = 453
        Me.grpDatabaseCursor.TabStop = False
        Me.grpDatabaseCursor.Text = "Datenbank-Cursor"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optcnnCursorLocation0)
        Me.GroupBox1.Controls.Add(Me.optcnnCursorLocation1)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(184, 63)
        Me.GroupBox1.TabIndex = 206
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Datenbankverbindung"
        '
        'optcnnCursorLocation0
        '
        Me.optcnnCursorLocation0.Checked = True
        Me.optcnnCursorLocation0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optcnnCursorLocation0.Location = New System.Drawing.Point(8, 15)
        Me.optcnnCursorLocation0.Name = "optcnnCursorLocation0"
        Me.optcnnCursorLocation0.Size = New System.Drawing.Size(164, 20)
        Me.optcnnCursorLocation0.TabIndex = 191
        Me.optcnnCursorLocation0.TabStop = True
        Me.optcnnCursorLocation0.Text = "Client (lokaler PC)"
        '
        'optcnnCursorLocation1
        '
        Me.optcnnCursorLocation1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optcnnCursorLocation1.Location = New System.Drawing.Point(8, 37)
        Me.optcnnCursorLocation1.Name = "optcnnCursorLocation1"
        Me.optcnnCursorLocation1.Size = New System.Drawing.Size(164, 20)
        Me.optcnnCursorLocation1.TabIndex = 192
        Me.optcnnCursorLocation1.Text = "Server (Server-System)"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = My.Resources.Resources.Info
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Location = New System.Drawing.Point(204, 13)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 208
        Me.PictureBox1.TabStop = False
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.SystemColors.Control
        Me.Label34.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label34.Location = New System.Drawing.Point(244, 16)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label34.Size = New System.Drawing.Size(396, 108)
        Me.Label34.TabIndex = 202
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.optrstCursorLocation0)
        Me.GroupBox2.Controls.Add(Me.optrstCursorLocation1)
        Me.GroupBox2.Location = New System.Drawing.Point(4, 87)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(184, 63)
        Me.GroupBox2.TabIndex = 207
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Datenabfrage"
        '
        'optrstCursorLocation0
        '
        Me.optrstCursorLocation0.Checked = True
        Me.optrstCursorLocation0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optrstCursorLocation0.Location = New System.Drawing.Point(8, 15)
        Me.optrstCursorLocation0.Name = "optrstCursorLocation0"
        Me.optrstCursorLocation0.Size = New System.Drawing.Size(164, 20)
        Me.optrstCursorLocation0.TabIndex = 191
        Me.optrstCursorLocation0.TabStop = True
        Me.optrstCursorLocation0.Text = "Client (lokaler PC)"
        '
        'optrstCursorLocation1
        '
        Me.optrstCursorLocation1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optrstCursorLocation1.Location = New System.Drawing.Point(8, 37)
        Me.optrstCursorLocation1.Name = "optrstCursorLocation1"
        Me.optrstCursorLocation1.Size = New System.Drawing.Size(164, 20)
        Me.optrstCursorLocation1.TabIndex = 192
        Me.optrstCursorLocation1.Text = "Server (Server-System)"
        '
        'lblLanguage
        '
        Me.lblLanguage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLanguage.Location = New System.Drawing.Point(8, 168)
        Me.lblLanguage.Name = "lblLanguage"
        Me.lblLanguage.Size = New System.Drawing.Size(108, 20)
        Me.lblLanguage.TabIndex = 448
        Me.lblLanguage.Text = "Language Settings"
        Me.lblLanguage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbLanguage
        '
        Me.cmbLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLanguage.FormattingEnabled = True
        Me.cmbLanguage.Location = New System.Drawing.Point(116, 168)
        Me.cmbLanguage.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbLanguage.Name = "cmbLanguage"
        Me.cmbLanguage.Size = New System.Drawing.Size(108, 21)
        Me.cmbLanguage.TabIndex = 447
        '
        'btnRestoreLastSession
        '
        Me.btnRestoreLastSession.BackColor = System.Drawing.SystemColors.Control
        Me.btnRestoreLastSession.BackgroundImage = My.Resources.Resources.restore
        Me.btnRestoreLastSession.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnRestoreLastSession.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRestoreLastSession.Location = New System.Drawing.Point(404, 106)
        Me.btnRestoreLastSession.Name = "btnRestoreLastSession"
        Me.btnRestoreLastSession.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnRestoreLastSession.Size = New System.Drawing.Size(32, 32)
        Me.btnRestoreLastSession.TabIndex = 245
        Me.ToolTip1.SetToolTip(Me.btnRestoreLastSession, "Letzte Sitzung wiederherstellen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.btnRestoreLastSession.UseVisualStyleBackColor = True
        '
        'Label49
        '
        Me.Label49.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label49.Location = New System.Drawing.Point(8, 68)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(112, 19)
        Me.Label49.TabIndex = 254
        Me.Label49.Text = "Neuer DSN-Name"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label49, "Neuer DSN-Name im Ziel-Server" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'txtNewDsnNameDestination
        '
        Me.txtNewDsnNameDestination.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtNewDsnNameDestination.Location = New System.Drawing.Point(120, 68)
        Me.txtNewDsnNameDestination.Name = "txtNewDsnNameDestination"
        Me.txtNewDsnNameDestination.Size = New System.Drawing.Size(224, 20)
        Me.txtNewDsnNameDestination.TabIndex = 255
        Me.ToolTip1.SetToolTip(Me.txtNewDsnNameDestination, "Neuer DSN-Name im Ziel-Server" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.Label20)
        Me.Frame5.Controls.Add(Me.txtFieldTypeMySQL)
        Me.Frame5.Controls.Add(Me.Label18)
        Me.Frame5.Controls.Add(Me.lblRecordCountMySQL)
        Me.Frame5.Controls.Add(Me.Label16)
        Me.Frame5.Controls.Add(Me.lblColumnMySQL)
        Me.Frame5.Controls.Add(Me.Label24)
        Me.Frame5.Controls.Add(Me.txtFieldLengthMySQL)
        Me.Frame5.Enabled = False
        Me.Frame5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(184, 200)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(164, 92)
        Me.Frame5.TabIndex = 45
        Me.Frame5.TabStop = False
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(4, 12)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(76, 16)
        Me.Label20.TabIndex = 51
        Me.Label20.Text = "Datentyp:"
        '
        'txtFieldTypeMySQL
        '
        Me.txtFieldTypeMySQL.BackColor = System.Drawing.SystemColors.Control
        Me.txtFieldTypeMySQL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtFieldTypeMySQL.Location = New System.Drawing.Point(84, 12)
        Me.txtFieldTypeMySQL.Name = "txtFieldTypeMySQL"
        Me.txtFieldTypeMySQL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFieldTypeMySQL.Size = New System.Drawing.Size(73, 16)
        Me.txtFieldTypeMySQL.TabIndex = 50
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(4, 52)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(76, 16)
        Me.Label18.TabIndex = 49
        Me.Label18.Text = "Anzahl Zeilen:"
        '
        'lblRecordCountMySQL
        '
        Me.lblRecordCountMySQL.BackColor = System.Drawing.SystemColors.Control
        Me.lblRecordCountMySQL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRecordCountMySQL.Location = New System.Drawing.Point(84, 52)
        Me.lblRecordCountMySQL.Name = "lblRecordCountMySQL"
        Me.lblRecordCountMySQL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRecordCountMySQL.Size = New System.Drawing.Size(73, 16)
        Me.lblRecordCountMySQL.TabIndex = 48
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(4, 72)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(76, 16)
        Me.Label16.TabIndex = 47
        Me.Label16.Text = "Anz. Spalten:"
        '
        'lblColumnMySQL
        '
        Me.lblColumnMySQL.BackColor = System.Drawing.SystemColors.Control
        Me.lblColumnMySQL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblColumnMySQL.Location = New System.Drawing.Point(84, 72)
        Me.lblColumnMySQL.Name = "lblColumnMySQL"
        Me.lblColumnMySQL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblColumnMySQL.Size = New System.Drawing.Size(73, 16)
        Me.lblColumnMySQL.TabIndex = 46
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(4, 32)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(76, 16)
        Me.Label24.TabIndex = 240
        Me.Label24.Text = "Datenlänge:"
        '
        'txtFieldLengthMySQL
        '
        Me.txtFieldLengthMySQL.BackColor = System.Drawing.SystemColors.Control
        Me.txtFieldLengthMySQL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtFieldLengthMySQL.Location = New System.Drawing.Point(84, 32)
        Me.txtFieldLengthMySQL.Name = "txtFieldLengthMySQL"
        Me.txtFieldLengthMySQL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFieldLengthMySQL.Size = New System.Drawing.Size(73, 16)
        Me.txtFieldLengthMySQL.TabIndex = 241
        '
        'sbDatum
        '
        Me.sbDatum.Name = "sbDatum"
        Me.sbDatum.Text = "01.01.2017"
        Me.sbDatum.Width = 65
        '
        'sbMsg
        '
        Me.sbMsg.Name = "sbMsg"
        Me.sbMsg.Width = 555
        '
        'fraButtons
        '
        Me.fraButtons.BackColor = System.Drawing.SystemColors.Control
        Me.fraButtons.Controls.Add(Me.btnAbortProcessing)
        Me.fraButtons.Controls.Add(Me.chkSimulateConversion)
        Me.fraButtons.Controls.Add(Me.btnStart)
        Me.fraButtons.Controls.Add(Me.grpTableTypeMySQL)
        Me.fraButtons.Controls.Add(Me.imgTLgreen)
        Me.fraButtons.Controls.Add(Me.btnShowReport)
        Me.fraButtons.Controls.Add(Me.imgTLred)
        Me.fraButtons.Controls.Add(Me.imgTLdefault)
        Me.fraButtons.Controls.Add(Me.chkCreateIndexMySQL)
        Me.fraButtons.Controls.Add(Me.rdoDbAction_1)
        Me.fraButtons.Controls.Add(Me.rdoDbAction_2)
        Me.fraButtons.Controls.Add(Me.rdoDbAction_3)
        Me.fraButtons.Controls.Add(Me.rdoDbAction_4)
        Me.fraButtons.Controls.Add(Me.rdoDbAction_0)
        Me.fraButtons.Controls.Add(Me.Label14)
        Me.fraButtons.Enabled = False
        Me.fraButtons.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.fraButtons.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraButtons.Location = New System.Drawing.Point(364, 138)
        Me.fraButtons.Name = "fraButtons"
        Me.fraButtons.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraButtons.Size = New System.Drawing.Size(112, 420)
        Me.fraButtons.TabIndex = 64
        Me.fraButtons.TabStop = False
        '
        'grpTableTypeMySQL
        '
        Me.grpTableTypeMySQL.Controls.Add(Me.rdoDBtyp_2)
        Me.grpTableTypeMySQL.Controls.Add(Me.rdoDBtyp_1)
        Me.grpTableTypeMySQL.Controls.Add(Me.rdoDBtyp_0)
        Me.grpTableTypeMySQL.Enabled = False
        Me.grpTableTypeMySQL.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpTableTypeMySQL.Location = New System.Drawing.Point(8, 196)
        Me.grpTableTypeMySQL.Name = "grpTableTypeMySQL"
        Me.grpTableTypeMySQL.Size = New System.Drawing.Size(96, 76)
        Me.grpTableTypeMySQL.TabIndex = 238
        Me.grpTableTypeMySQL.TabStop = False
        Me.grpTableTypeMySQL.Text = "Tabellen-Typ"
        '
        'imgTLred
        '
        Me.imgTLred.Image = CType(resources.GetObject("imgTLred.Image"), System.Drawing.Image)
        Me.imgTLred.Location = New System.Drawing.Point(32, 340)
        Me.imgTLred.Name = "imgTLred"
        Me.imgTLred.Size = New System.Drawing.Size(40, 20)
        Me.imgTLred.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgTLred.TabIndex = 181
        Me.imgTLred.TabStop = False
        '
        'imgTLdefault
        '
        Me.imgTLdefault.Image = CType(resources.GetObject("imgTLdefault.Image"), System.Drawing.Image)
        Me.imgTLdefault.Location = New System.Drawing.Point(32, 340)
        Me.imgTLdefault.Name = "imgTLdefault"
        Me.imgTLdefault.Size = New System.Drawing.Size(40, 20)
        Me.imgTLdefault.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgTLdefault.TabIndex = 182
        Me.imgTLdefault.TabStop = False
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Black
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label14.Location = New System.Drawing.Point(4, 164)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(96, 4)
        Me.Label14.TabIndex = 235
        Me.Label14.Text = "Label14"
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 616)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbZeit, Me.sbDatum, Me.sbMsg})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(848, 20)
        Me.StatusBar1.TabIndex = 65
        '
        'sbZeit
        '
        Me.sbZeit.Name = "sbZeit"
        Me.sbZeit.Text = "00:00"
        Me.sbZeit.Width = 40
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.grbDBschema)
        Me.Frame2.Controls.Add(Me.GroupBox6)
        Me.Frame2.Controls.Add(Me.Label40)
        Me.Frame2.Controls.Add(Me.chkAllTablesDest)
        Me.Frame2.Controls.Add(Me.Label22)
        Me.Frame2.Controls.Add(Me.cmbDestDriver)
        Me.Frame2.Controls.Add(Me.cmbDestDBtype)
        Me.Frame2.Controls.Add(Me.Label5)
        Me.Frame2.Controls.Add(Me.btnDestDNSreload)
        Me.Frame2.Controls.Add(Me.cmbDestDSN)
        Me.Frame2.Controls.Add(Me.Label19)
        Me.Frame2.Controls.Add(Me.cmdDisconnectDestDB)
        Me.Frame2.Controls.Add(Me.cmbMySQLTables)
        Me.Frame2.Controls.Add(Me.lstMySQLTable)
        Me.Frame2.Controls.Add(Me.Label15)
        Me.Frame2.Controls.Add(Me.gridDataMySQL)
        Me.Frame2.Controls.Add(Me.Frame5)
        Me.Frame2.Controls.Add(Me.txtSQLMysql)
        Me.Frame2.Controls.Add(Me.cmdExecuteMySQL)
        Me.Frame2.Controls.Add(Me.cmdConnectDestDB)
        Me.Frame2.Controls.Add(Me.txtDestDBName)
        Me.Frame2.Controls.Add(Me.Label7)
        Me.Frame2.Controls.Add(Me.Label4)
        Me.Frame2.Controls.Add(Me.Label17)
        Me.Frame2.Controls.Add(Me.chkDestClickToRun)
        Me.Frame2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(480, 2)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(356, 556)
        Me.Frame2.TabIndex = 63
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Zieldatenbank"
        '
        'grbDBschema
        '
        Me.grbDBschema.Controls.Add(Me.rdoCreateDBschema)
        Me.grbDBschema.Controls.Add(Me.rdoNotCreateDBschema)
        Me.grbDBschema.Location = New System.Drawing.Point(224, 144)
        Me.grbDBschema.Name = "grbDBschema"
        Me.grbDBschema.Size = New System.Drawing.Size(120, 48)
        Me.grbDBschema.TabIndex = 254
        Me.grbDBschema.TabStop = False
        Me.grbDBschema.Text = "Datenbank Schema"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.optDestBenutzerDSN)
        Me.GroupBox6.Controls.Add(Me.optDestSystemDSN)
        Me.GroupBox6.Location = New System.Drawing.Point(8, 144)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(120, 48)
        Me.GroupBox6.TabIndex = 255
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "DSN-Typ"
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.Black
        Me.Label40.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label40.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label40.Location = New System.Drawing.Point(8, 136)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(340, 4)
        Me.Label40.TabIndex = 252
        Me.Label40.Text = "Label40"
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(8, 40)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(92, 20)
        Me.Label22.TabIndex = 247
        Me.Label22.Text = "ODBC-Treiber"
        '
        'cmbDestDriver
        '
        Me.cmbDestDriver.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDestDriver.FormattingEnabled = True
        Me.cmbDestDriver.Location = New System.Drawing.Point(100, 40)
        Me.cmbDestDriver.Name = "cmbDestDriver"
        Me.cmbDestDriver.Size = New System.Drawing.Size(180, 21)
        Me.cmbDestDriver.Sorted = True
        Me.cmbDestDriver.TabIndex = 246
        '
        'cmbDestDBtype
        '
        Me.cmbDestDBtype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDestDBtype.Location = New System.Drawing.Point(100, 16)
        Me.cmbDestDBtype.Name = "cmbDestDBtype"
        Me.cmbDestDBtype.Size = New System.Drawing.Size(180, 21)
        Me.cmbDestDBtype.Sorted = True
        Me.cmbDestDBtype.TabIndex = 245
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(8, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(92, 20)
        Me.Label5.TabIndex = 244
        Me.Label5.Text = "Datenbanktyp"
        '
        'cmbDestDSN
        '
        Me.cmbDestDSN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDestDSN.Location = New System.Drawing.Point(100, 64)
        Me.cmbDestDSN.Name = "cmbDestDSN"
        Me.cmbDestDSN.Size = New System.Drawing.Size(180, 21)
        Me.cmbDestDSN.Sorted = True
        Me.cmbDestDSN.TabIndex = 242
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(8, 64)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(92, 20)
        Me.Label19.TabIndex = 241
        Me.Label19.Text = "DSN"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuLicence, Me.mnuHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(848, 24)
        Me.MenuStrip1.TabIndex = 69
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuLicence
        '
        Me.mnuLicence.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShop, Me.mnuLicenceFileEdit})
        Me.mnuLicence.Name = "mnuLicence"
        Me.mnuLicence.Size = New System.Drawing.Size(51, 20)
        Me.mnuLicence.Text = "Lizenz"
        '
        'mnuShop
        '
        Me.mnuShop.Name = "mnuShop"
        Me.mnuShop.Size = New System.Drawing.Size(191, 22)
        Me.mnuShop.Text = "Shop"
        '
        'mnuLicenceFileEdit
        '
        Me.mnuLicenceFileEdit.Name = "mnuLicenceFileEdit"
        Me.mnuLicenceFileEdit.Size = New System.Drawing.Size(191, 22)
        Me.mnuLicenceFileEdit.Text = "Lizenzdatei bearbeiten"
        '
        'tabDBconnect
        '
        Me.tabDBconnect.Controls.Add(Me.tabDBConverter)
        Me.tabDBconnect.Controls.Add(Me.tabDBDSNdata)
        Me.tabDBconnect.Controls.Add(Me.tabDBconfig)
        Me.tabDBconnect.Controls.Add(Me.tbbDBMappings)
        Me.tabDBconnect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabDBconnect.Location = New System.Drawing.Point(0, 24)
        Me.tabDBconnect.Name = "tabDBconnect"
        Me.tabDBconnect.SelectedIndex = 0
        Me.tabDBconnect.Size = New System.Drawing.Size(848, 592)
        Me.tabDBconnect.TabIndex = 192
        '
        'tabDBConverter
        '
        Me.tabDBConverter.BackColor = System.Drawing.SystemColors.Control
        Me.tabDBConverter.Controls.Add(Me.btnRestoreLastSession)
        Me.tabDBConverter.Controls.Add(Me.btnDSNcredentials)
        Me.tabDBConverter.Controls.Add(Me.Frame1)
        Me.tabDBConverter.Controls.Add(Me.picDataConnectionPlugged)
        Me.tabDBConverter.Controls.Add(Me.Frame2)
        Me.tabDBConverter.Controls.Add(Me.picDataConnectionUnplugged)
        Me.tabDBConverter.Controls.Add(Me.fraButtons)
        Me.tabDBConverter.Controls.Add(Me.picDataTransfer)
        Me.tabDBConverter.Controls.Add(Me.txtStatus)
        Me.tabDBConverter.Location = New System.Drawing.Point(4, 22)
        Me.tabDBConverter.Name = "tabDBConverter"
        Me.tabDBConverter.Size = New System.Drawing.Size(840, 566)
        Me.tabDBConverter.TabIndex = 0
        Me.tabDBConverter.Text = "Datenbank Konverter"
        '
        'picDataConnectionPlugged
        '
        Me.picDataConnectionPlugged.Image = My.Resources.Resources.socket_unplugged
        Me.picDataConnectionPlugged.Location = New System.Drawing.Point(376, 44)
        Me.picDataConnectionPlugged.Name = "picDataConnectionPlugged"
        Me.picDataConnectionPlugged.Size = New System.Drawing.Size(88, 60)
        Me.picDataConnectionPlugged.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picDataConnectionPlugged.TabIndex = 67
        Me.picDataConnectionPlugged.TabStop = False
        Me.picDataConnectionPlugged.Visible = False
        '
        'picDataConnectionUnplugged
        '
        Me.picDataConnectionUnplugged.Image = My.Resources.Resources.socket_plugged
        Me.picDataConnectionUnplugged.Location = New System.Drawing.Point(376, 44)
        Me.picDataConnectionUnplugged.Name = "picDataConnectionUnplugged"
        Me.picDataConnectionUnplugged.Size = New System.Drawing.Size(88, 60)
        Me.picDataConnectionUnplugged.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picDataConnectionUnplugged.TabIndex = 70
        Me.picDataConnectionUnplugged.TabStop = False
        '
        'picDataTransfer
        '
        Me.picDataTransfer.Image = CType(resources.GetObject("picDataTransfer.Image"), System.Drawing.Image)
        Me.picDataTransfer.Location = New System.Drawing.Point(4, 558)
        Me.picDataTransfer.Name = "picDataTransfer"
        Me.picDataTransfer.Size = New System.Drawing.Size(832, 4)
        Me.picDataTransfer.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picDataTransfer.TabIndex = 68
        Me.picDataTransfer.TabStop = False
        Me.picDataTransfer.Visible = False
        '
        'tabDBDSNdata
        '
        Me.tabDBDSNdata.BackColor = System.Drawing.SystemColors.Control
        Me.tabDBDSNdata.Controls.Add(Me.btnODBC64bitConfig)
        Me.tabDBDSNdata.Controls.Add(Me.btnODBC32bitConfig)
        Me.tabDBDSNdata.Controls.Add(Me.lblConnectStringDest)
        Me.tabDBDSNdata.Controls.Add(Me.lblConnectStringSrc)
        Me.tabDBDSNdata.Controls.Add(Me.GroupBox4)
        Me.tabDBDSNdata.Controls.Add(Me.GroupBox3)
        Me.tabDBDSNdata.Location = New System.Drawing.Point(4, 22)
        Me.tabDBDSNdata.Name = "tabDBDSNdata"
        Me.tabDBDSNdata.Size = New System.Drawing.Size(840, 566)
        Me.tabDBDSNdata.TabIndex = 1
        Me.tabDBDSNdata.Text = "DSN-Credentials"
        Me.tabDBDSNdata.Visible = False
        '
        'lblConnectStringDest
        '
        Me.lblConnectStringDest.AutoSize = True
        Me.lblConnectStringDest.Location = New System.Drawing.Point(20, 380)
        Me.lblConnectStringDest.Name = "lblConnectStringDest"
        Me.lblConnectStringDest.Size = New System.Drawing.Size(0, 13)
        Me.lblConnectStringDest.TabIndex = 42
        '
        'lblConnectStringSrc
        '
        Me.lblConnectStringSrc.AutoSize = True
        Me.lblConnectStringSrc.Location = New System.Drawing.Point(20, 356)
        Me.lblConnectStringSrc.Name = "lblConnectStringSrc"
        Me.lblConnectStringSrc.Size = New System.Drawing.Size(0, 13)
        Me.lblConnectStringSrc.TabIndex = 42
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.GroupBox8)
        Me.GroupBox4.Controls.Add(Me.btnPasswordShowDestination)
        Me.GroupBox4.Controls.Add(Me.btnConnectStringDest)
        Me.GroupBox4.Controls.Add(Me.txtDriverDestination)
        Me.GroupBox4.Controls.Add(Me.Label27)
        Me.GroupBox4.Controls.Add(Me.Label25)
        Me.GroupBox4.Controls.Add(Me.txtDsnDestination)
        Me.GroupBox4.Controls.Add(Me.Label35)
        Me.GroupBox4.Controls.Add(Me.txtPasswordDestination)
        Me.GroupBox4.Controls.Add(Me.txtServerNameDestination)
        Me.GroupBox4.Controls.Add(Me.Label36)
        Me.GroupBox4.Controls.Add(Me.Label38)
        Me.GroupBox4.Controls.Add(Me.txtUsernameDestination)
        Me.GroupBox4.Controls.Add(Me.txtDatabaseDestination)
        Me.GroupBox4.Controls.Add(Me.Label37)
        Me.GroupBox4.Location = New System.Drawing.Point(388, 4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(376, 308)
        Me.GroupBox4.TabIndex = 41
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Destination"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label49)
        Me.GroupBox8.Controls.Add(Me.txtNewDsnNameDestination)
        Me.GroupBox8.Controls.Add(Me.Label41)
        Me.GroupBox8.Controls.Add(Me.txtNewTableDestination)
        Me.GroupBox8.Controls.Add(Me.Label39)
        Me.GroupBox8.Controls.Add(Me.txtNewDBnameDestination)
        Me.GroupBox8.Location = New System.Drawing.Point(8, 208)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(364, 92)
        Me.GroupBox8.TabIndex = 249
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "OnNew-Konfigurationseinstellungen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'txtDriverDestination
        '
        Me.txtDriverDestination.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtDriverDestination.Location = New System.Drawing.Point(120, 20)
        Me.txtDriverDestination.Name = "txtDriverDestination"
        Me.txtDriverDestination.Size = New System.Drawing.Size(224, 20)
        Me.txtDriverDestination.TabIndex = 248
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.SystemColors.Control
        Me.Label27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(8, 20)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(112, 20)
        Me.Label27.TabIndex = 247
        Me.Label27.Text = "ODBC-Treiber"
        '
        'Label25
        '
        Me.Label25.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(8, 44)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(112, 19)
        Me.Label25.TabIndex = 42
        Me.Label25.Text = "DSN"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDsnDestination
        '
        Me.txtDsnDestination.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtDsnDestination.Location = New System.Drawing.Point(120, 44)
        Me.txtDsnDestination.Name = "txtDsnDestination"
        Me.txtDsnDestination.Size = New System.Drawing.Size(224, 20)
        Me.txtDsnDestination.TabIndex = 49
        '
        'Label35
        '
        Me.Label35.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label35.Location = New System.Drawing.Point(8, 68)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(112, 19)
        Me.Label35.TabIndex = 44
        Me.Label35.Text = "Servername"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPasswordDestination
        '
        Me.txtPasswordDestination.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtPasswordDestination.Location = New System.Drawing.Point(120, 140)
        Me.txtPasswordDestination.Name = "txtPasswordDestination"
        Me.txtPasswordDestination.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswordDestination.Size = New System.Drawing.Size(224, 20)
        Me.txtPasswordDestination.TabIndex = 54
        '
        'txtServerNameDestination
        '
        Me.txtServerNameDestination.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtServerNameDestination.Location = New System.Drawing.Point(120, 68)
        Me.txtServerNameDestination.Name = "txtServerNameDestination"
        Me.txtServerNameDestination.Size = New System.Drawing.Size(224, 20)
        Me.txtServerNameDestination.TabIndex = 51
        '
        'Label36
        '
        Me.Label36.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label36.Location = New System.Drawing.Point(8, 92)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(112, 19)
        Me.Label36.TabIndex = 45
        Me.Label36.Text = "Datenbankname"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label38
        '
        Me.Label38.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label38.Location = New System.Drawing.Point(8, 140)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(112, 19)
        Me.Label38.TabIndex = 47
        Me.Label38.Text = "Passwort"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtUsernameDestination
        '
        Me.txtUsernameDestination.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtUsernameDestination.Location = New System.Drawing.Point(120, 116)
        Me.txtUsernameDestination.Name = "txtUsernameDestination"
        Me.txtUsernameDestination.Size = New System.Drawing.Size(224, 20)
        Me.txtUsernameDestination.TabIndex = 53
        '
        'txtDatabaseDestination
        '
        Me.txtDatabaseDestination.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtDatabaseDestination.Location = New System.Drawing.Point(120, 92)
        Me.txtDatabaseDestination.Name = "txtDatabaseDestination"
        Me.txtDatabaseDestination.Size = New System.Drawing.Size(224, 20)
        Me.txtDatabaseDestination.TabIndex = 52
        '
        'Label37
        '
        Me.Label37.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label37.Location = New System.Drawing.Point(8, 116)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(112, 19)
        Me.Label37.TabIndex = 46
        Me.Label37.Text = "Benutzername"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.GroupBox9)
        Me.GroupBox3.Controls.Add(Me.btnPasswordShowSource)
        Me.GroupBox3.Controls.Add(Me.txtDriverSource)
        Me.GroupBox3.Controls.Add(Me.btnConnectStringSrc)
        Me.GroupBox3.Controls.Add(Me.Label33)
        Me.GroupBox3.Controls.Add(Me.Label26)
        Me.GroupBox3.Controls.Add(Me.Label31)
        Me.GroupBox3.Controls.Add(Me.txtPasswordSource)
        Me.GroupBox3.Controls.Add(Me.Label30)
        Me.GroupBox3.Controls.Add(Me.txtUsernameSource)
        Me.GroupBox3.Controls.Add(Me.Label29)
        Me.GroupBox3.Controls.Add(Me.txtDatabaseSource)
        Me.GroupBox3.Controls.Add(Me.Label28)
        Me.GroupBox3.Controls.Add(Me.txtServerNameSource)
        Me.GroupBox3.Controls.Add(Me.txtDsnSource)
        Me.GroupBox3.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(376, 308)
        Me.GroupBox3.TabIndex = 40
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Source"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Label42)
        Me.GroupBox9.Controls.Add(Me.txtExistingDBnameSource)
        Me.GroupBox9.Location = New System.Drawing.Point(8, 208)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(364, 92)
        Me.GroupBox9.TabIndex = 254
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "OnNew-Konfigurationseinstellungen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'txtDriverSource
        '
        Me.txtDriverSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtDriverSource.Location = New System.Drawing.Point(120, 20)
        Me.txtDriverSource.Name = "txtDriverSource"
        Me.txtDriverSource.Size = New System.Drawing.Size(224, 20)
        Me.txtDriverSource.TabIndex = 246
        '
        'Label33
        '
        Me.Label33.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label33.Location = New System.Drawing.Point(8, 44)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(112, 19)
        Me.Label33.TabIndex = 26
        Me.Label33.Text = "DSN"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.SystemColors.Control
        Me.Label26.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(8, 20)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(112, 20)
        Me.Label26.TabIndex = 245
        Me.Label26.Text = "ODBC-Treiber"
        '
        'Label31
        '
        Me.Label31.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(8, 68)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(112, 19)
        Me.Label31.TabIndex = 28
        Me.Label31.Text = "Servername"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPasswordSource
        '
        Me.txtPasswordSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtPasswordSource.Location = New System.Drawing.Point(120, 140)
        Me.txtPasswordSource.Name = "txtPasswordSource"
        Me.txtPasswordSource.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswordSource.Size = New System.Drawing.Size(224, 20)
        Me.txtPasswordSource.TabIndex = 38
        '
        'Label30
        '
        Me.Label30.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label30.Location = New System.Drawing.Point(8, 92)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(112, 19)
        Me.Label30.TabIndex = 29
        Me.Label30.Text = "Datenbankname"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtUsernameSource
        '
        Me.txtUsernameSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtUsernameSource.Location = New System.Drawing.Point(120, 116)
        Me.txtUsernameSource.Name = "txtUsernameSource"
        Me.txtUsernameSource.Size = New System.Drawing.Size(224, 20)
        Me.txtUsernameSource.TabIndex = 37
        '
        'Label29
        '
        Me.Label29.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(8, 116)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(112, 19)
        Me.Label29.TabIndex = 30
        Me.Label29.Text = "Benutzername"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDatabaseSource
        '
        Me.txtDatabaseSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtDatabaseSource.Location = New System.Drawing.Point(120, 92)
        Me.txtDatabaseSource.Name = "txtDatabaseSource"
        Me.txtDatabaseSource.Size = New System.Drawing.Size(224, 20)
        Me.txtDatabaseSource.TabIndex = 36
        '
        'Label28
        '
        Me.Label28.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(8, 140)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(112, 19)
        Me.Label28.TabIndex = 31
        Me.Label28.Text = "Passwort"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtServerNameSource
        '
        Me.txtServerNameSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtServerNameSource.Location = New System.Drawing.Point(120, 68)
        Me.txtServerNameSource.Name = "txtServerNameSource"
        Me.txtServerNameSource.Size = New System.Drawing.Size(224, 20)
        Me.txtServerNameSource.TabIndex = 35
        '
        'txtDsnSource
        '
        Me.txtDsnSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtDsnSource.Location = New System.Drawing.Point(120, 44)
        Me.txtDsnSource.Name = "txtDsnSource"
        Me.txtDsnSource.Size = New System.Drawing.Size(224, 20)
        Me.txtDsnSource.TabIndex = 33
        '
        'tbbDBMappings
        '
        Me.tbbDBMappings.BackColor = System.Drawing.SystemColors.Control
        Me.tbbDBMappings.Controls.Add(Me.GroupBox10)
        Me.tbbDBMappings.Controls.Add(Me.btnEditMappingGraphical)
        Me.tbbDBMappings.Controls.Add(Me.lstMappingLines)
        Me.tbbDBMappings.Controls.Add(Me.btnEditMapping)
        Me.tbbDBMappings.Controls.Add(Me.lblMappingNameList)
        Me.tbbDBMappings.Controls.Add(Me.lblMappingName)
        Me.tbbDBMappings.Controls.Add(Me.cmbMappingName)
        Me.tbbDBMappings.Location = New System.Drawing.Point(4, 22)
        Me.tbbDBMappings.Name = "tbbDBMappings"
        Me.tbbDBMappings.Size = New System.Drawing.Size(840, 566)
        Me.tbbDBMappings.TabIndex = 3
        Me.tbbDBMappings.Text = "Datenbank Mappings"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.lblShowCheckRelationshipsON_OFF)
        Me.GroupBox10.Controls.Add(Me.btnCheckRelationshipsON)
        Me.GroupBox10.Controls.Add(Me.btnCheckRelationshipsOFF)
        Me.GroupBox10.Controls.Add(Me.btnDeleteUnselectedMappingRelation)
        Me.GroupBox10.Controls.Add(Me.btnCreateMappingMulti)
        Me.GroupBox10.Controls.Add(Me.btnReadFromDB)
        Me.GroupBox10.Controls.Add(Me.btnCheckMappingRelation)
        Me.GroupBox10.Controls.Add(Me.btnAZsort_TargetAttribute)
        Me.GroupBox10.Controls.Add(Me.btnAZsort_SourceAttribute)
        Me.GroupBox10.Controls.Add(Me.Label32)
        Me.GroupBox10.Controls.Add(Me.Label44)
        Me.GroupBox10.Controls.Add(Me.Label45)
        Me.GroupBox10.Controls.Add(Me.lstStagging)
        Me.GroupBox10.Controls.Add(Me.btnUpdAttribute_TargetAttribute)
        Me.GroupBox10.Controls.Add(Me.btnExitMappingFile)
        Me.GroupBox10.Controls.Add(Me.chkReleaseDialogFields)
        Me.GroupBox10.Controls.Add(Me.btnClearChecks_TargetAttribute)
        Me.GroupBox10.Controls.Add(Me.btnSetChecks_TargetAttribute)
        Me.GroupBox10.Controls.Add(Me.btnSaveMappingFile)
        Me.GroupBox10.Controls.Add(Me.btnUpdAttribute_SourceAttribute)
        Me.GroupBox10.Controls.Add(Me.btnClearChecks_SourceAttribute)
        Me.GroupBox10.Controls.Add(Me.btnSetChecks_SourceAttribute)
        Me.GroupBox10.Controls.Add(Me.btnDeleteLine_TargetAttribute)
        Me.GroupBox10.Controls.Add(Me.btnAddAttribute_TargetAttribute)
        Me.GroupBox10.Controls.Add(Me.txtTargetAttribute)
        Me.GroupBox10.Controls.Add(Me.btnDeleteLine_SourceAttribute)
        Me.GroupBox10.Controls.Add(Me.btnAddAttribute_SourceAttribute)
        Me.GroupBox10.Controls.Add(Me.txtSourceAttribute)
        Me.GroupBox10.Controls.Add(Me.lblTargetTableName)
        Me.GroupBox10.Controls.Add(Me.cmbTargetTableName)
        Me.GroupBox10.Controls.Add(Me.lblSourceTableName)
        Me.GroupBox10.Controls.Add(Me.cmbSourceTableName)
        Me.GroupBox10.Controls.Add(Me.lstTargetAttribute)
        Me.GroupBox10.Controls.Add(Me.lstSourceAttribute)
        Me.GroupBox10.Controls.Add(Me.lblMappingNameSemi)
        Me.GroupBox10.Controls.Add(Me.cmbMappingNameGraphically)
        Me.GroupBox10.Controls.Add(Me.btnCreateMapping)
        Me.GroupBox10.Controls.Add(Me.picAttributeRelations)
        Me.GroupBox10.Location = New System.Drawing.Point(76, 28)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(832, 556)
        Me.GroupBox10.TabIndex = 484
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Mapping grafisch bearbeiten"
        Me.GroupBox10.Visible = False
        '
        'btnDeleteUnselectedMappingRelation
        '
        Me.btnDeleteUnselectedMappingRelation.BackgroundImage = My.Resources.Resources.DeleteRelation
        Me.btnDeleteUnselectedMappingRelation.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDeleteUnselectedMappingRelation.Location = New System.Drawing.Point(376, 408)
        Me.btnDeleteUnselectedMappingRelation.Name = "btnDeleteUnselectedMappingRelation"
        Me.btnDeleteUnselectedMappingRelation.Size = New System.Drawing.Size(32, 32)
        Me.btnDeleteUnselectedMappingRelation.TabIndex = 544
        Me.btnDeleteUnselectedMappingRelation.UseVisualStyleBackColor = True
        '
        'btnCreateMappingMulti
        '
        Me.btnCreateMappingMulti.BackColor = System.Drawing.SystemColors.Control
        Me.btnCreateMappingMulti.BackgroundImage = My.Resources.Resources.RelateData
        Me.btnCreateMappingMulti.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCreateMappingMulti.Location = New System.Drawing.Point(376, 336)
        Me.btnCreateMappingMulti.Name = "btnCreateMappingMulti"
        Me.btnCreateMappingMulti.Size = New System.Drawing.Size(32, 32)
        Me.btnCreateMappingMulti.TabIndex = 543
        Me.btnCreateMappingMulti.UseVisualStyleBackColor = False
        '
        'btnReadFromDB
        '
        Me.btnReadFromDB.BackgroundImage = My.Resources.Resources.ReadDataFromDB
        Me.btnReadFromDB.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnReadFromDB.Location = New System.Drawing.Point(304, 52)
        Me.btnReadFromDB.Name = "btnReadFromDB"
        Me.btnReadFromDB.Size = New System.Drawing.Size(32, 32)
        Me.btnReadFromDB.TabIndex = 542
        Me.btnReadFromDB.UseVisualStyleBackColor = True
        '
        'btnCheckMappingRelation
        '
        Me.btnCheckMappingRelation.BackgroundImage = My.Resources.Resources.CheckRelation
        Me.btnCheckMappingRelation.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCheckMappingRelation.Location = New System.Drawing.Point(376, 372)
        Me.btnCheckMappingRelation.Name = "btnCheckMappingRelation"
        Me.btnCheckMappingRelation.Size = New System.Drawing.Size(32, 32)
        Me.btnCheckMappingRelation.TabIndex = 541
        Me.btnCheckMappingRelation.UseVisualStyleBackColor = True
        '
        'btnAZsort_TargetAttribute
        '
        Me.btnAZsort_TargetAttribute.BackgroundImage = My.Resources.Resources.alphabetical_sorting_48
        Me.btnAZsort_TargetAttribute.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAZsort_TargetAttribute.Location = New System.Drawing.Point(768, 252)
        Me.btnAZsort_TargetAttribute.Name = "btnAZsort_TargetAttribute"
        Me.btnAZsort_TargetAttribute.Size = New System.Drawing.Size(32, 32)
        Me.btnAZsort_TargetAttribute.TabIndex = 540
        Me.btnAZsort_TargetAttribute.Tag = "Target"
        Me.btnAZsort_TargetAttribute.UseVisualStyleBackColor = True
        '
        'btnAZsort_SourceAttribute
        '
        Me.btnAZsort_SourceAttribute.BackgroundImage = My.Resources.Resources.alphabetical_sorting_48
        Me.btnAZsort_SourceAttribute.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAZsort_SourceAttribute.Location = New System.Drawing.Point(328, 252)
        Me.btnAZsort_SourceAttribute.Name = "btnAZsort_SourceAttribute"
        Me.btnAZsort_SourceAttribute.Size = New System.Drawing.Size(32, 32)
        Me.btnAZsort_SourceAttribute.TabIndex = 539
        Me.btnAZsort_SourceAttribute.Tag = "Source"
        Me.btnAZsort_SourceAttribute.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.Black
        Me.Label32.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label32.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label32.Location = New System.Drawing.Point(8, 96)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(820, 4)
        Me.Label32.TabIndex = 538
        Me.Label32.Text = "Label32"
        '
        'Label44
        '
        Me.Label44.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label44.Location = New System.Drawing.Point(448, 108)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(316, 20)
        Me.Label44.TabIndex = 537
        Me.Label44.Text = "Target Attributes"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label45
        '
        Me.Label45.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label45.Location = New System.Drawing.Point(8, 108)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(316, 20)
        Me.Label45.TabIndex = 536
        Me.Label45.Text = "Source Attributes"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstStagging
        '
        Me.lstStagging.AllowDrop = True
        Me.lstStagging.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstStagging.FormattingEnabled = True
        Me.lstStagging.HorizontalScrollbar = True
        Me.lstStagging.ItemHeight = 15
        Me.lstStagging.Location = New System.Drawing.Point(780, 316)
        Me.lstStagging.Name = "lstStagging"
        Me.lstStagging.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstStagging.Size = New System.Drawing.Size(128, 139)
        Me.lstStagging.Sorted = True
        Me.lstStagging.TabIndex = 535
        Me.lstStagging.Visible = False
        '
        'btnUpdAttribute_TargetAttribute
        '
        Me.btnUpdAttribute_TargetAttribute.BackgroundImage = My.Resources.Resources.available_updates
        Me.btnUpdAttribute_TargetAttribute.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnUpdAttribute_TargetAttribute.Location = New System.Drawing.Point(792, 496)
        Me.btnUpdAttribute_TargetAttribute.Name = "btnUpdAttribute_TargetAttribute"
        Me.btnUpdAttribute_TargetAttribute.Size = New System.Drawing.Size(20, 20)
        Me.btnUpdAttribute_TargetAttribute.TabIndex = 534
        Me.btnUpdAttribute_TargetAttribute.UseVisualStyleBackColor = True
        '
        'btnExitMappingFile
        '
        Me.btnExitMappingFile.BackColor = System.Drawing.SystemColors.Control
        Me.btnExitMappingFile.BackgroundImage = My.Resources.Resources.Exit_Config_128
        Me.btnExitMappingFile.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnExitMappingFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnExitMappingFile.Location = New System.Drawing.Point(52, 520)
        Me.btnExitMappingFile.Name = "btnExitMappingFile"
        Me.btnExitMappingFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnExitMappingFile.Size = New System.Drawing.Size(32, 32)
        Me.btnExitMappingFile.TabIndex = 533
        Me.btnExitMappingFile.UseVisualStyleBackColor = True
        '
        'chkReleaseDialogFields
        '
        Me.chkReleaseDialogFields.AutoSize = True
        Me.chkReleaseDialogFields.Location = New System.Drawing.Point(304, 20)
        Me.chkReleaseDialogFields.Name = "chkReleaseDialogFields"
        Me.chkReleaseDialogFields.Size = New System.Drawing.Size(128, 17)
        Me.chkReleaseDialogFields.TabIndex = 532
        Me.chkReleaseDialogFields.Text = "Release Dialog Fields"
        Me.chkReleaseDialogFields.UseVisualStyleBackColor = True
        '
        'btnClearChecks_TargetAttribute
        '
        Me.btnClearChecks_TargetAttribute.BackgroundImage = CType(resources.GetObject("btnClearChecks_TargetAttribute.BackgroundImage"), System.Drawing.Image)
        Me.btnClearChecks_TargetAttribute.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnClearChecks_TargetAttribute.Location = New System.Drawing.Point(768, 208)
        Me.btnClearChecks_TargetAttribute.Name = "btnClearChecks_TargetAttribute"
        Me.btnClearChecks_TargetAttribute.Size = New System.Drawing.Size(32, 32)
        Me.btnClearChecks_TargetAttribute.TabIndex = 531
        Me.btnClearChecks_TargetAttribute.UseVisualStyleBackColor = True
        '
        'btnSetChecks_TargetAttribute
        '
        Me.btnSetChecks_TargetAttribute.BackgroundImage = CType(resources.GetObject("btnSetChecks_TargetAttribute.BackgroundImage"), System.Drawing.Image)
        Me.btnSetChecks_TargetAttribute.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSetChecks_TargetAttribute.Location = New System.Drawing.Point(768, 172)
        Me.btnSetChecks_TargetAttribute.Name = "btnSetChecks_TargetAttribute"
        Me.btnSetChecks_TargetAttribute.Size = New System.Drawing.Size(32, 32)
        Me.btnSetChecks_TargetAttribute.TabIndex = 530
        Me.btnSetChecks_TargetAttribute.UseVisualStyleBackColor = True
        '
        'btnSaveMappingFile
        '
        Me.btnSaveMappingFile.BackColor = System.Drawing.SystemColors.Control
        Me.btnSaveMappingFile.BackgroundImage = My.Resources.Resources.save_48
        Me.btnSaveMappingFile.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSaveMappingFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSaveMappingFile.Location = New System.Drawing.Point(8, 520)
        Me.btnSaveMappingFile.Name = "btnSaveMappingFile"
        Me.btnSaveMappingFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSaveMappingFile.Size = New System.Drawing.Size(32, 32)
        Me.btnSaveMappingFile.TabIndex = 527
        Me.btnSaveMappingFile.UseVisualStyleBackColor = True
        '
        'btnUpdAttribute_SourceAttribute
        '
        Me.btnUpdAttribute_SourceAttribute.BackgroundImage = My.Resources.Resources.available_updates
        Me.btnUpdAttribute_SourceAttribute.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnUpdAttribute_SourceAttribute.Location = New System.Drawing.Point(352, 496)
        Me.btnUpdAttribute_SourceAttribute.Name = "btnUpdAttribute_SourceAttribute"
        Me.btnUpdAttribute_SourceAttribute.Size = New System.Drawing.Size(20, 20)
        Me.btnUpdAttribute_SourceAttribute.TabIndex = 526
        Me.btnUpdAttribute_SourceAttribute.UseVisualStyleBackColor = True
        '
        'btnClearChecks_SourceAttribute
        '
        Me.btnClearChecks_SourceAttribute.BackgroundImage = CType(resources.GetObject("btnClearChecks_SourceAttribute.BackgroundImage"), System.Drawing.Image)
        Me.btnClearChecks_SourceAttribute.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnClearChecks_SourceAttribute.Location = New System.Drawing.Point(328, 208)
        Me.btnClearChecks_SourceAttribute.Name = "btnClearChecks_SourceAttribute"
        Me.btnClearChecks_SourceAttribute.Size = New System.Drawing.Size(32, 32)
        Me.btnClearChecks_SourceAttribute.TabIndex = 524
        Me.btnClearChecks_SourceAttribute.UseVisualStyleBackColor = True
        '
        'btnSetChecks_SourceAttribute
        '
        Me.btnSetChecks_SourceAttribute.BackgroundImage = CType(resources.GetObject("btnSetChecks_SourceAttribute.BackgroundImage"), System.Drawing.Image)
        Me.btnSetChecks_SourceAttribute.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSetChecks_SourceAttribute.Location = New System.Drawing.Point(328, 172)
        Me.btnSetChecks_SourceAttribute.Name = "btnSetChecks_SourceAttribute"
        Me.btnSetChecks_SourceAttribute.Size = New System.Drawing.Size(32, 32)
        Me.btnSetChecks_SourceAttribute.TabIndex = 523
        Me.btnSetChecks_SourceAttribute.UseVisualStyleBackColor = True
        '
        'btnDeleteLine_TargetAttribute
        '
        Me.btnDeleteLine_TargetAttribute.BackgroundImage = My.Resources.Resources.minus2_26
        Me.btnDeleteLine_TargetAttribute.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDeleteLine_TargetAttribute.Location = New System.Drawing.Point(768, 128)
        Me.btnDeleteLine_TargetAttribute.Name = "btnDeleteLine_TargetAttribute"
        Me.btnDeleteLine_TargetAttribute.Size = New System.Drawing.Size(32, 32)
        Me.btnDeleteLine_TargetAttribute.TabIndex = 522
        Me.btnDeleteLine_TargetAttribute.UseVisualStyleBackColor = True
        '
        'btnAddAttribute_TargetAttribute
        '
        Me.btnAddAttribute_TargetAttribute.BackgroundImage = CType(resources.GetObject("btnAddAttribute_TargetAttribute.BackgroundImage"), System.Drawing.Image)
        Me.btnAddAttribute_TargetAttribute.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAddAttribute_TargetAttribute.Location = New System.Drawing.Point(768, 496)
        Me.btnAddAttribute_TargetAttribute.Name = "btnAddAttribute_TargetAttribute"
        Me.btnAddAttribute_TargetAttribute.Size = New System.Drawing.Size(20, 20)
        Me.btnAddAttribute_TargetAttribute.TabIndex = 521
        Me.btnAddAttribute_TargetAttribute.UseVisualStyleBackColor = True
        '
        'txtTargetAttribute
        '
        Me.txtTargetAttribute.AcceptsReturn = True
        Me.txtTargetAttribute.BackColor = System.Drawing.SystemColors.Window
        Me.txtTargetAttribute.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTargetAttribute.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTargetAttribute.Location = New System.Drawing.Point(448, 496)
        Me.txtTargetAttribute.MaxLength = 0
        Me.txtTargetAttribute.Name = "txtTargetAttribute"
        Me.txtTargetAttribute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTargetAttribute.Size = New System.Drawing.Size(316, 20)
        Me.txtTargetAttribute.TabIndex = 520
        '
        'btnDeleteLine_SourceAttribute
        '
        Me.btnDeleteLine_SourceAttribute.BackgroundImage = My.Resources.Resources.minus2_26
        Me.btnDeleteLine_SourceAttribute.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDeleteLine_SourceAttribute.Location = New System.Drawing.Point(328, 128)
        Me.btnDeleteLine_SourceAttribute.Name = "btnDeleteLine_SourceAttribute"
        Me.btnDeleteLine_SourceAttribute.Size = New System.Drawing.Size(32, 32)
        Me.btnDeleteLine_SourceAttribute.TabIndex = 519
        Me.btnDeleteLine_SourceAttribute.UseVisualStyleBackColor = True
        '
        'btnAddAttribute_SourceAttribute
        '
        Me.btnAddAttribute_SourceAttribute.BackgroundImage = My.Resources.Resources.plus2_26
        Me.btnAddAttribute_SourceAttribute.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAddAttribute_SourceAttribute.Location = New System.Drawing.Point(328, 496)
        Me.btnAddAttribute_SourceAttribute.Name = "btnAddAttribute_SourceAttribute"
        Me.btnAddAttribute_SourceAttribute.Size = New System.Drawing.Size(20, 20)
        Me.btnAddAttribute_SourceAttribute.TabIndex = 518
        Me.btnAddAttribute_SourceAttribute.UseVisualStyleBackColor = True
        '
        'txtSourceAttribute
        '
        Me.txtSourceAttribute.AcceptsReturn = True
        Me.txtSourceAttribute.BackColor = System.Drawing.SystemColors.Window
        Me.txtSourceAttribute.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSourceAttribute.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSourceAttribute.Location = New System.Drawing.Point(8, 496)
        Me.txtSourceAttribute.MaxLength = 0
        Me.txtSourceAttribute.Name = "txtSourceAttribute"
        Me.txtSourceAttribute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSourceAttribute.Size = New System.Drawing.Size(316, 20)
        Me.txtSourceAttribute.TabIndex = 517
        '
        'lblTargetTableName
        '
        Me.lblTargetTableName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTargetTableName.Location = New System.Drawing.Point(8, 68)
        Me.lblTargetTableName.Name = "lblTargetTableName"
        Me.lblTargetTableName.Size = New System.Drawing.Size(116, 20)
        Me.lblTargetTableName.TabIndex = 515
        Me.lblTargetTableName.Text = "Target Table Name"
        Me.lblTargetTableName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbTargetTableName
        '
        Me.cmbTargetTableName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTargetTableName.FormattingEnabled = True
        Me.cmbTargetTableName.Location = New System.Drawing.Point(124, 68)
        Me.cmbTargetTableName.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbTargetTableName.Name = "cmbTargetTableName"
        Me.cmbTargetTableName.Size = New System.Drawing.Size(176, 21)
        Me.cmbTargetTableName.TabIndex = 514
        '
        'lblSourceTableName
        '
        Me.lblSourceTableName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSourceTableName.Location = New System.Drawing.Point(8, 44)
        Me.lblSourceTableName.Name = "lblSourceTableName"
        Me.lblSourceTableName.Size = New System.Drawing.Size(116, 20)
        Me.lblSourceTableName.TabIndex = 513
        Me.lblSourceTableName.Text = "Source Table Name"
        Me.lblSourceTableName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbSourceTableName
        '
        Me.cmbSourceTableName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSourceTableName.FormattingEnabled = True
        Me.cmbSourceTableName.Location = New System.Drawing.Point(124, 44)
        Me.cmbSourceTableName.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbSourceTableName.Name = "cmbSourceTableName"
        Me.cmbSourceTableName.Size = New System.Drawing.Size(176, 21)
        Me.cmbSourceTableName.TabIndex = 512
        '
        'lstTargetAttribute
        '
        Me.lstTargetAttribute.AllowDrop = True
        Me.lstTargetAttribute.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTargetAttribute.FormattingEnabled = True
        Me.lstTargetAttribute.HorizontalScrollbar = True
        Me.lstTargetAttribute.ItemHeight = 15
        Me.lstTargetAttribute.Location = New System.Drawing.Point(448, 128)
        Me.lstTargetAttribute.Name = "lstTargetAttribute"
        Me.lstTargetAttribute.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstTargetAttribute.Size = New System.Drawing.Size(316, 364)
        Me.lstTargetAttribute.TabIndex = 511
        '
        'lstSourceAttribute
        '
        Me.lstSourceAttribute.AllowDrop = True
        Me.lstSourceAttribute.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSourceAttribute.FormattingEnabled = True
        Me.lstSourceAttribute.HorizontalScrollbar = True
        Me.lstSourceAttribute.ItemHeight = 15
        Me.lstSourceAttribute.Location = New System.Drawing.Point(8, 128)
        Me.lstSourceAttribute.Name = "lstSourceAttribute"
        Me.lstSourceAttribute.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstSourceAttribute.Size = New System.Drawing.Size(316, 364)
        Me.lstSourceAttribute.TabIndex = 510
        '
        'lblMappingNameSemi
        '
        Me.lblMappingNameSemi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMappingNameSemi.Location = New System.Drawing.Point(8, 20)
        Me.lblMappingNameSemi.Name = "lblMappingNameSemi"
        Me.lblMappingNameSemi.Size = New System.Drawing.Size(116, 20)
        Me.lblMappingNameSemi.TabIndex = 509
        Me.lblMappingNameSemi.Text = "Mapping Name"
        Me.lblMappingNameSemi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbMappingNameGraphically
        '
        Me.cmbMappingNameGraphically.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMappingNameGraphically.FormattingEnabled = True
        Me.cmbMappingNameGraphically.Location = New System.Drawing.Point(124, 20)
        Me.cmbMappingNameGraphically.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbMappingNameGraphically.Name = "cmbMappingNameGraphically"
        Me.cmbMappingNameGraphically.Size = New System.Drawing.Size(176, 21)
        Me.cmbMappingNameGraphically.TabIndex = 508
        '
        'btnCreateMapping
        '
        Me.btnCreateMapping.BackgroundImage = My.Resources.Resources.RelateDataMulti
        Me.btnCreateMapping.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCreateMapping.Location = New System.Drawing.Point(376, 300)
        Me.btnCreateMapping.Name = "btnCreateMapping"
        Me.btnCreateMapping.Size = New System.Drawing.Size(32, 32)
        Me.btnCreateMapping.TabIndex = 502
        Me.btnCreateMapping.UseVisualStyleBackColor = True
        '
        'picAttributeRelations
        '
        Me.picAttributeRelations.Location = New System.Drawing.Point(324, 124)
        Me.picAttributeRelations.Name = "picAttributeRelations"
        Me.picAttributeRelations.Size = New System.Drawing.Size(124, 368)
        Me.picAttributeRelations.TabIndex = 546
        Me.picAttributeRelations.TabStop = False
        Me.picAttributeRelations.Visible = False
        '
        'lstMappingLines
        '
        Me.lstMappingLines.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstMappingLines.FormattingEnabled = True
        Me.lstMappingLines.HorizontalScrollbar = True
        Me.lstMappingLines.ItemHeight = 14
        Me.lstMappingLines.Location = New System.Drawing.Point(4, 64)
        Me.lstMappingLines.Name = "lstMappingLines"
        Me.lstMappingLines.Size = New System.Drawing.Size(832, 480)
        Me.lstMappingLines.TabIndex = 482
        '
        'lblMappingNameList
        '
        Me.lblMappingNameList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMappingNameList.Location = New System.Drawing.Point(4, 44)
        Me.lblMappingNameList.Name = "lblMappingNameList"
        Me.lblMappingNameList.Size = New System.Drawing.Size(832, 20)
        Me.lblMappingNameList.TabIndex = 478
        Me.lblMappingNameList.Text = "Mapping List"
        Me.lblMappingNameList.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMappingName
        '
        Me.lblMappingName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMappingName.Location = New System.Drawing.Point(4, 4)
        Me.lblMappingName.Name = "lblMappingName"
        Me.lblMappingName.Size = New System.Drawing.Size(116, 20)
        Me.lblMappingName.TabIndex = 476
        Me.lblMappingName.Text = "Mapping Name"
        Me.lblMappingName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbMappingName
        '
        Me.cmbMappingName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMappingName.FormattingEnabled = True
        Me.cmbMappingName.Location = New System.Drawing.Point(120, 4)
        Me.cmbMappingName.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbMappingName.Name = "cmbMappingName"
        Me.cmbMappingName.Size = New System.Drawing.Size(176, 21)
        Me.cmbMappingName.TabIndex = 475
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'lblLicenceMsg
        '
        Me.lblLicenceMsg.AutoSize = True
        Me.lblLicenceMsg.Location = New System.Drawing.Point(312, 6)
        Me.lblLicenceMsg.Name = "lblLicenceMsg"
        Me.lblLicenceMsg.Size = New System.Drawing.Size(350, 13)
        Me.lblLicenceMsg.TabIndex = 477
        Me.lblLicenceMsg.Text = "Ohne gültige Lizenz wird nur eine Tabelle bzw. ein Datensatz verarbeitet!"
        Me.lblLicenceMsg.Visible = False
        '
        'btAboutBox
        '
        Me.btAboutBox.BackColor = System.Drawing.Color.White
        Me.btAboutBox.Location = New System.Drawing.Point(198, 180)
        Me.btAboutBox.Name = "btAboutBox"
        Me.btAboutBox.Size = New System.Drawing.Size(452, 276)
        Me.btAboutBox.TabIndex = 478
        Me.btAboutBox.Visible = False
        '
        'Timer3
        '
        Me.Timer3.Enabled = True
        '
        'Timer4
        '
        Me.Timer4.Enabled = True
        '
        'frmDBConverter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(848, 636)
        Me.Controls.Add(Me.picPI)
        Me.Controls.Add(Me.btAboutBox)
        Me.Controls.Add(Me.lblLicenceMsg)
        Me.Controls.Add(Me.tabDBconnect)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmDBConverter"
        Me.Text = "btDatenbank Converter"
        CType(Me.gridData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.gridDataMySQL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgTLgreen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDBconfig.ResumeLayout(False)
        Me.tabDBconfig.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.grpDatabaseCursor.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        CType(Me.sbDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbMsg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraButtons.ResumeLayout(False)
        Me.grpTableTypeMySQL.ResumeLayout(False)
        CType(Me.imgTLred, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgTLdefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbZeit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.grbDBschema.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.tabDBconnect.ResumeLayout(False)
        Me.tabDBConverter.ResumeLayout(False)
        Me.tabDBConverter.PerformLayout()
        CType(Me.picDataConnectionPlugged, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDataConnectionUnplugged, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDataTransfer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDBDSNdata.ResumeLayout(False)
        Me.tabDBDSNdata.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.tbbDBMappings.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        CType(Me.picAttributeRelations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
