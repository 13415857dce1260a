Imports PublicGP.UI
Imports MySql.Data.MySqlClient
Imports MySql.Data.Types
Imports System.IO.Ports
Imports System.IO
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.ToolTips
Imports GMap.NET.WindowsForms.Markers
Imports System.Net.Mail
Imports System.Net.Mime
Imports System.Math
Imports System.Data.SqlTypes
Imports System.Data.SQLite
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports BSE.Windows.Forms
Partial Class PublicGP
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PublicGP))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ServerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuServerStart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuServerStop = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuLocate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMap = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPeriod = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConnections = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuViewCentralMarker = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMainMenuPanel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStatsPanel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cboGroups = New System.Windows.Forms.ToolStripComboBox()
        Me.mnuGroupsEditor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContactsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContactsEditor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuContactsSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContactsSelectNone = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuContactsZoomByMarkers = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContactsZoomByRoutes = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuContactsRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.POIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOIEditor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPoiMarkArea = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPoiAreaDistance = New System.Windows.Forms.ToolStripComboBox()
        Me.mnuPoiFillArea = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPoiSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPoiSelectNone = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPoiLocate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportFromFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportFromDevice = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReportContactsList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReportTrackingLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReportSpeedLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReportFull = New System.Windows.Forms.ToolStripMenuItem()
        Me.MapToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMarkers = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPolygons = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDirections = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOIs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCache = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCacheRouting = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCacheGeocoding = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCacheImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCacheExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCachePrefetch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCacheOptimize = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCacheClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSaveMap = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMapZoom = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMapZoomMarkers = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMapZoomRoutes = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.UserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUserNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuLogout = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContents = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuVisitWeb = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCheckForUpdates = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSubscribe = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusNewConnReq = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusUser = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLicense = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel9 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusMarkers = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusRoutes = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelCompany = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GMapControl1 = New GMap.NET.WindowsForms.GMapControl()
        Me.ContextMenuStripMarker = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NewMarkerNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuMarkerName = New System.Windows.Forms.ToolStripTextBox()
        Me.cmnuMarkerAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuMarkerRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnuMarkerPosition = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnuClearMarkers = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStripRoute = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuRouteStart = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuRouteEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnuAvoidHighways = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuWalking = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnuSetRoute = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuClearRoute = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.panelMenu = New BSE.Windows.Forms.Panel()
        Me.Splitter1 = New BSE.Windows.Forms.Splitter()
        Me.XPanderPanelList1 = New BSE.Windows.Forms.XPanderPanelList()
        Me.XPanderPanelMap = New BSE.Windows.Forms.XPanderPanel()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.lblMapZoom = New System.Windows.Forms.Label()
        Me.txtCurrLon = New System.Windows.Forms.TextBox()
        Me.txtCurrLat = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnGotoFind = New System.Windows.Forms.Button()
        Me.txtGotoPlace = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtGotoLng = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtGotoLat = New System.Windows.Forms.TextBox()
        Me.rbGotoPlace = New System.Windows.Forms.RadioButton()
        Me.rbGotoPoint = New System.Windows.Forms.RadioButton()
        Me.cboMapMode = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboMapType = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboMarPolChoice = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TrackBarZoom = New System.Windows.Forms.TrackBar()
        Me.XPanderPanelPeriod = New BSE.Windows.Forms.XPanderPanel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LinkLblSetPeriod = New System.Windows.Forms.LinkLabel()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.MonthCalendar1 = New System.Windows.Forms.MonthCalendar()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.rbPeriodCustom = New System.Windows.Forms.RadioButton()
        Me.rbPeriodMonth = New System.Windows.Forms.RadioButton()
        Me.rbPeriodWeek = New System.Windows.Forms.RadioButton()
        Me.rbPeriodToday = New System.Windows.Forms.RadioButton()
        Me.chkPeriod = New System.Windows.Forms.CheckBox()
        Me.dtpToTime = New System.Windows.Forms.DateTimePicker()
        Me.dtpFromTime = New System.Windows.Forms.DateTimePicker()
        Me.dtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.dtpFromDate = New System.Windows.Forms.DateTimePicker()
        Me.XPanderPanelConnections = New BSE.Windows.Forms.XPanderPanel()
        Me.panConnections = New System.Windows.Forms.Panel()
        Me.XPanderPanelPOI = New BSE.Windows.Forms.XPanderPanel()
        Me.panPOI = New System.Windows.Forms.Panel()
        Me.XPanderPanelCMD = New BSE.Windows.Forms.XPanderPanel()
        Me.cboCmdContacts = New System.Windows.Forms.ComboBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.cboDeviceType = New System.Windows.Forms.ComboBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.cboCmdParValue = New System.Windows.Forms.ComboBox()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.txtCmdParValue2 = New System.Windows.Forms.TextBox()
        Me.lblCmdParValue = New System.Windows.Forms.Label()
        Me.cboCommandList = New System.Windows.Forms.ComboBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.lblCmdParValue2 = New System.Windows.Forms.Label()
        Me.btnCommandSend = New System.Windows.Forms.Button()
        Me.cboCommandParameter = New System.Windows.Forms.ComboBox()
        Me.chkCommandReceive = New System.Windows.Forms.CheckBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txtCmdParValue = New System.Windows.Forms.TextBox()
        Me.ContextMenuStripPolygons = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuPolygonAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuClearPolygons = New System.Windows.Forms.ToolStripMenuItem()
        Me.panelStats = New BSE.Windows.Forms.Panel()
        Me.Splitter2 = New BSE.Windows.Forms.Splitter()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.lblPhone = New System.Windows.Forms.Label()
        Me.lblCountry = New System.Windows.Forms.Label()
        Me.lblCity = New System.Windows.Forms.Label()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.lblLastName = New System.Windows.Forms.Label()
        Me.lblFirstName = New System.Windows.Forms.Label()
        Me.lblDisplayName = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.lblDeviceType = New System.Windows.Forms.Label()
        Me.lblDeviceIMEI = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtInfo = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.lblLastTimeActive = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblDeviceSIM = New System.Windows.Forms.Label()
        Me.lblDeviceIP = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblRouteDistance = New System.Windows.Forms.Label()
        Me.lblStatsCurrLocation = New System.Windows.Forms.Label()
        Me.lblStatsAvgSpeed = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblStatsMaxSpeed = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnIPrefresh = New System.Windows.Forms.Button()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.zgStats = New ZedGraph.ZedGraphControl()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.chkPlayerBearing = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnPlayerPlay = New System.Windows.Forms.Button()
        Me.btnPlayerPrevious = New System.Windows.Forms.Button()
        Me.btnPlayerNext = New System.Windows.Forms.Button()
        Me.btnPlayerStart = New System.Windows.Forms.Button()
        Me.btnPlayerEnd = New System.Windows.Forms.Button()
        Me.btnPlayerStop = New System.Windows.Forms.Button()
        Me.TrackBarPlaySpeed = New System.Windows.Forms.TrackBar()
        Me.lblPlayerHeading = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.lblPlayerAlt = New System.Windows.Forms.Label()
        Me.lblPlayerLng = New System.Windows.Forms.Label()
        Me.lblPlayerLat = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.lblPlayerSpeed = New System.Windows.Forms.Label()
        Me.lblPlayerDateTime = New System.Windows.Forms.Label()
        Me.TrackBarPlayer = New System.Windows.Forms.TrackBar()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Compas1 = New Dashboard.Compas()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Sensors1 = New Dashboard.Sensors()
        Me.SpeedoMeter1 = New Dashboard.Board.SpeedoMeter()
        Me.GsMsignal1 = New Dashboard.GSMsignal()
        Me.GpSsignal1 = New Dashboard.GPSsignal()
        Me.BatteryLevel1 = New Dashboard.BatteryLevel()
        Me.FuelLevel1 = New Dashboard.FuelLevel()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.lvwAlarms = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPageCommands = New System.Windows.Forms.TabPage()
        Me.lstCommandLog = New System.Windows.Forms.ListBox()
        Me.tPlayer = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStripPOI = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NewPOINameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuPoiName = New System.Windows.Forms.ToolStripTextBox()
        Me.cmnuPoiAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuPoiRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnuPoiPosition = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnuClearPOIs = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenuStripMarker.SuspendLayout()
        Me.ContextMenuStripRoute.SuspendLayout()
        Me.panelMenu.SuspendLayout()
        Me.XPanderPanelList1.SuspendLayout()
        Me.XPanderPanelMap.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.TrackBarZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XPanderPanelPeriod.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XPanderPanelConnections.SuspendLayout()
        Me.XPanderPanelPOI.SuspendLayout()
        Me.XPanderPanelCMD.SuspendLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStripPolygons.SuspendLayout()
        Me.panelStats.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.TrackBarPlaySpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarPlayer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPageCommands.SuspendLayout()
        Me.ContextMenuStripPOI.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ServerToolStripMenuItem, Me.ViewToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.MapToolStripMenuItem, Me.UserToolStripMenuItem, Me.HelpToolStripMenuItem, Me.mnuExit})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MenuStrip1.Size = New System.Drawing.Size(1008, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ServerToolStripMenuItem
        '
        Me.ServerToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuServerStart, Me.mnuServerStop, Me.ToolStripSeparator4, Me.mnuLocate})
        Me.ServerToolStripMenuItem.Name = "ServerToolStripMenuItem"
        Me.ServerToolStripMenuItem.Size = New System.Drawing.Size(65, 20)
        Me.ServerToolStripMenuItem.Text = "Tracking"
        '
        'mnuServerStart
        '
        Me.mnuServerStart.Image = CType(resources.GetObject("mnuServerStart.Image"), System.Drawing.Image)
        Me.mnuServerStart.Name = "mnuServerStart"
        Me.mnuServerStart.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.mnuServerStart.Size = New System.Drawing.Size(128, 22)
        Me.mnuServerStart.Text = "Start"
        Me.mnuServerStart.ToolTipText = "Starts automatic tracking."
        '
        'mnuServerStop
        '
        Me.mnuServerStop.Image = CType(resources.GetObject("mnuServerStop.Image"), System.Drawing.Image)
        Me.mnuServerStop.Name = "mnuServerStop"
        Me.mnuServerStop.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.mnuServerStop.Size = New System.Drawing.Size(128, 22)
        Me.mnuServerStop.Text = "Stop"
        Me.mnuServerStop.ToolTipText = "Stops automatic tracking."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(125, 6)
        '
        'mnuLocate
        '
        Me.mnuLocate.Image = CType(resources.GetObject("mnuLocate.Image"), System.Drawing.Image)
        Me.mnuLocate.Name = "mnuLocate"
        Me.mnuLocate.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.mnuLocate.Size = New System.Drawing.Size(128, 22)
        Me.mnuLocate.Text = "Locate"
        Me.mnuLocate.ToolTipText = "Locate selected contacts."
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMap, Me.mnuPeriod, Me.mnuConnections, Me.mnuPOI, Me.ToolStripSeparator11, Me.mnuViewCentralMarker, Me.ToolStripSeparator12, Me.mnuMainMenuPanel, Me.mnuStatsPanel, Me.ToolStripSeparator13, Me.mnuRefresh})
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ViewToolStripMenuItem.Text = "View"
        '
        'mnuMap
        '
        Me.mnuMap.Image = CType(resources.GetObject("mnuMap.Image"), System.Drawing.Image)
        Me.mnuMap.Name = "mnuMap"
        Me.mnuMap.Size = New System.Drawing.Size(154, 22)
        Me.mnuMap.Text = "Map"
        Me.mnuMap.ToolTipText = "Show map menu."
        '
        'mnuPeriod
        '
        Me.mnuPeriod.Image = CType(resources.GetObject("mnuPeriod.Image"), System.Drawing.Image)
        Me.mnuPeriod.Name = "mnuPeriod"
        Me.mnuPeriod.Size = New System.Drawing.Size(154, 22)
        Me.mnuPeriod.Text = "Period"
        Me.mnuPeriod.ToolTipText = "Show period menu."
        '
        'mnuConnections
        '
        Me.mnuConnections.Image = CType(resources.GetObject("mnuConnections.Image"), System.Drawing.Image)
        Me.mnuConnections.Name = "mnuConnections"
        Me.mnuConnections.Size = New System.Drawing.Size(154, 22)
        Me.mnuConnections.Text = "Contacts"
        Me.mnuConnections.ToolTipText = "Show contacts menu."
        '
        'mnuPOI
        '
        Me.mnuPOI.Image = CType(resources.GetObject("mnuPOI.Image"), System.Drawing.Image)
        Me.mnuPOI.Name = "mnuPOI"
        Me.mnuPOI.Size = New System.Drawing.Size(154, 22)
        Me.mnuPOI.Text = "POI"
        Me.mnuPOI.ToolTipText = "Show POI  menu."
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(151, 6)
        '
        'mnuViewCentralMarker
        '
        Me.mnuViewCentralMarker.Checked = True
        Me.mnuViewCentralMarker.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuViewCentralMarker.Name = "mnuViewCentralMarker"
        Me.mnuViewCentralMarker.Size = New System.Drawing.Size(154, 22)
        Me.mnuViewCentralMarker.Text = "Central marker"
        Me.mnuViewCentralMarker.ToolTipText = "Show central marker (cross)."
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(151, 6)
        '
        'mnuMainMenuPanel
        '
        Me.mnuMainMenuPanel.Checked = True
        Me.mnuMainMenuPanel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuMainMenuPanel.Name = "mnuMainMenuPanel"
        Me.mnuMainMenuPanel.Size = New System.Drawing.Size(154, 22)
        Me.mnuMainMenuPanel.Text = "Menu panel"
        Me.mnuMainMenuPanel.ToolTipText = "Show/hide menu."
        '
        'mnuStatsPanel
        '
        Me.mnuStatsPanel.Checked = True
        Me.mnuStatsPanel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuStatsPanel.Name = "mnuStatsPanel"
        Me.mnuStatsPanel.Size = New System.Drawing.Size(154, 22)
        Me.mnuStatsPanel.Text = "Stats panel"
        Me.mnuStatsPanel.ToolTipText = "Show/hide stats."
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(151, 6)
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Image = CType(resources.GetObject("mnuRefresh.Image"), System.Drawing.Image)
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.mnuRefresh.Size = New System.Drawing.Size(154, 22)
        Me.mnuRefresh.Text = "Refresh"
        Me.mnuRefresh.ToolTipText = "Reload map/contacts."
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GroupsToolStripMenuItem, Me.ContactsToolStripMenuItem, Me.POIToolStripMenuItem, Me.ToolStripSeparator1, Me.mnuOptions, Me.ToolStripSeparator25, Me.mnuImport, Me.mnuExport, Me.ToolStripSeparator27, Me.ReportsToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.ToolsToolStripMenuItem.Text = "Tools"
        '
        'GroupsToolStripMenuItem
        '
        Me.GroupsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cboGroups, Me.mnuGroupsEditor})
        Me.GroupsToolStripMenuItem.Image = CType(resources.GetObject("GroupsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.GroupsToolStripMenuItem.Name = "GroupsToolStripMenuItem"
        Me.GroupsToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.GroupsToolStripMenuItem.Text = "Groups"
        '
        'cboGroups
        '
        Me.cboGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGroups.Name = "cboGroups"
        Me.cboGroups.Size = New System.Drawing.Size(121, 23)
        Me.cboGroups.ToolTipText = "Select group."
        '
        'mnuGroupsEditor
        '
        Me.mnuGroupsEditor.Image = CType(resources.GetObject("mnuGroupsEditor.Image"), System.Drawing.Image)
        Me.mnuGroupsEditor.Name = "mnuGroupsEditor"
        Me.mnuGroupsEditor.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuGroupsEditor.Size = New System.Drawing.Size(181, 22)
        Me.mnuGroupsEditor.Text = "Groups editor"
        Me.mnuGroupsEditor.ToolTipText = "Open groups editor."
        '
        'ContactsToolStripMenuItem
        '
        Me.ContactsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuContactsEditor, Me.ToolStripSeparator16, Me.mnuContactsSelectAll, Me.mnuContactsSelectNone, Me.ToolStripSeparator23, Me.mnuContactsZoomByMarkers, Me.mnuContactsZoomByRoutes, Me.ToolStripSeparator24, Me.mnuContactsRefresh})
        Me.ContactsToolStripMenuItem.Image = CType(resources.GetObject("ContactsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ContactsToolStripMenuItem.Name = "ContactsToolStripMenuItem"
        Me.ContactsToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.ContactsToolStripMenuItem.Text = "Contacts"
        '
        'mnuContactsEditor
        '
        Me.mnuContactsEditor.Image = CType(resources.GetObject("mnuContactsEditor.Image"), System.Drawing.Image)
        Me.mnuContactsEditor.Name = "mnuContactsEditor"
        Me.mnuContactsEditor.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.mnuContactsEditor.Size = New System.Drawing.Size(208, 22)
        Me.mnuContactsEditor.Text = "Contacts editor"
        Me.mnuContactsEditor.ToolTipText = "Open contacts editor."
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(205, 6)
        '
        'mnuContactsSelectAll
        '
        Me.mnuContactsSelectAll.Image = CType(resources.GetObject("mnuContactsSelectAll.Image"), System.Drawing.Image)
        Me.mnuContactsSelectAll.Name = "mnuContactsSelectAll"
        Me.mnuContactsSelectAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuContactsSelectAll.Size = New System.Drawing.Size(208, 22)
        Me.mnuContactsSelectAll.Text = "Select all"
        Me.mnuContactsSelectAll.ToolTipText = "Select all contacts."
        '
        'mnuContactsSelectNone
        '
        Me.mnuContactsSelectNone.Image = CType(resources.GetObject("mnuContactsSelectNone.Image"), System.Drawing.Image)
        Me.mnuContactsSelectNone.Name = "mnuContactsSelectNone"
        Me.mnuContactsSelectNone.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuContactsSelectNone.Size = New System.Drawing.Size(208, 22)
        Me.mnuContactsSelectNone.Text = "Select none"
        Me.mnuContactsSelectNone.ToolTipText = "Select none contact."
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(205, 6)
        '
        'mnuContactsZoomByMarkers
        '
        Me.mnuContactsZoomByMarkers.Image = CType(resources.GetObject("mnuContactsZoomByMarkers.Image"), System.Drawing.Image)
        Me.mnuContactsZoomByMarkers.Name = "mnuContactsZoomByMarkers"
        Me.mnuContactsZoomByMarkers.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.mnuContactsZoomByMarkers.Size = New System.Drawing.Size(208, 22)
        Me.mnuContactsZoomByMarkers.Text = "Zoom by markers"
        '
        'mnuContactsZoomByRoutes
        '
        Me.mnuContactsZoomByRoutes.Image = CType(resources.GetObject("mnuContactsZoomByRoutes.Image"), System.Drawing.Image)
        Me.mnuContactsZoomByRoutes.Name = "mnuContactsZoomByRoutes"
        Me.mnuContactsZoomByRoutes.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.mnuContactsZoomByRoutes.Size = New System.Drawing.Size(208, 22)
        Me.mnuContactsZoomByRoutes.Text = "Zoom by routes"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(205, 6)
        '
        'mnuContactsRefresh
        '
        Me.mnuContactsRefresh.Image = CType(resources.GetObject("mnuContactsRefresh.Image"), System.Drawing.Image)
        Me.mnuContactsRefresh.Name = "mnuContactsRefresh"
        Me.mnuContactsRefresh.Size = New System.Drawing.Size(208, 22)
        Me.mnuContactsRefresh.Text = "Refresh"
        '
        'POIToolStripMenuItem
        '
        Me.POIToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPOIEditor, Me.ToolStripSeparator17, Me.mnuPoiMarkArea, Me.mnuPoiAreaDistance, Me.mnuPoiFillArea, Me.ToolStripSeparator18, Me.mnuPoiSelectAll, Me.mnuPoiSelectNone, Me.ToolStripSeparator26, Me.mnuPoiLocate})
        Me.POIToolStripMenuItem.Image = CType(resources.GetObject("POIToolStripMenuItem.Image"), System.Drawing.Image)
        Me.POIToolStripMenuItem.Name = "POIToolStripMenuItem"
        Me.POIToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.POIToolStripMenuItem.Text = "POI"
        '
        'mnuPOIEditor
        '
        Me.mnuPOIEditor.Image = CType(resources.GetObject("mnuPOIEditor.Image"), System.Drawing.Image)
        Me.mnuPOIEditor.Name = "mnuPOIEditor"
        Me.mnuPOIEditor.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.mnuPOIEditor.Size = New System.Drawing.Size(181, 22)
        Me.mnuPOIEditor.Text = "POI editor"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(178, 6)
        '
        'mnuPoiMarkArea
        '
        Me.mnuPoiMarkArea.CheckOnClick = True
        Me.mnuPoiMarkArea.Name = "mnuPoiMarkArea"
        Me.mnuPoiMarkArea.Size = New System.Drawing.Size(181, 22)
        Me.mnuPoiMarkArea.Text = "Mark area"
        Me.mnuPoiMarkArea.ToolTipText = "Draw circle around POI-s with set diameter."
        '
        'mnuPoiAreaDistance
        '
        Me.mnuPoiAreaDistance.Items.AddRange(New Object() {"10", "25", "50", "100", "150", "200", "250", "300", "500", "750", "1000", "1250", "1500", "2000", "2500", "3000", "4000", "5000", "6000", "7000", "8000", "9000", "10000"})
        Me.mnuPoiAreaDistance.Name = "mnuPoiAreaDistance"
        Me.mnuPoiAreaDistance.Size = New System.Drawing.Size(121, 23)
        Me.mnuPoiAreaDistance.Text = "500"
        Me.mnuPoiAreaDistance.ToolTipText = "Area diameter."
        '
        'mnuPoiFillArea
        '
        Me.mnuPoiFillArea.CheckOnClick = True
        Me.mnuPoiFillArea.Name = "mnuPoiFillArea"
        Me.mnuPoiFillArea.Size = New System.Drawing.Size(181, 22)
        Me.mnuPoiFillArea.Text = "Fill area"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(178, 6)
        '
        'mnuPoiSelectAll
        '
        Me.mnuPoiSelectAll.Image = CType(resources.GetObject("mnuPoiSelectAll.Image"), System.Drawing.Image)
        Me.mnuPoiSelectAll.Name = "mnuPoiSelectAll"
        Me.mnuPoiSelectAll.Size = New System.Drawing.Size(181, 22)
        Me.mnuPoiSelectAll.Text = "Select all"
        '
        'mnuPoiSelectNone
        '
        Me.mnuPoiSelectNone.Image = CType(resources.GetObject("mnuPoiSelectNone.Image"), System.Drawing.Image)
        Me.mnuPoiSelectNone.Name = "mnuPoiSelectNone"
        Me.mnuPoiSelectNone.Size = New System.Drawing.Size(181, 22)
        Me.mnuPoiSelectNone.Text = "Select none"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(178, 6)
        '
        'mnuPoiLocate
        '
        Me.mnuPoiLocate.Image = CType(resources.GetObject("mnuPoiLocate.Image"), System.Drawing.Image)
        Me.mnuPoiLocate.Name = "mnuPoiLocate"
        Me.mnuPoiLocate.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.mnuPoiLocate.Size = New System.Drawing.Size(181, 22)
        Me.mnuPoiLocate.Text = "Locate"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(156, 6)
        '
        'mnuOptions
        '
        Me.mnuOptions.Image = CType(resources.GetObject("mnuOptions.Image"), System.Drawing.Image)
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuOptions.Size = New System.Drawing.Size(159, 22)
        Me.mnuOptions.Text = "Options"
        Me.mnuOptions.ToolTipText = "Open options."
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(156, 6)
        '
        'mnuImport
        '
        Me.mnuImport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuImportFromFile, Me.mnuImportFromDevice})
        Me.mnuImport.Image = CType(resources.GetObject("mnuImport.Image"), System.Drawing.Image)
        Me.mnuImport.Name = "mnuImport"
        Me.mnuImport.Size = New System.Drawing.Size(159, 22)
        Me.mnuImport.Text = "Import"
        '
        'mnuImportFromFile
        '
        Me.mnuImportFromFile.Name = "mnuImportFromFile"
        Me.mnuImportFromFile.Size = New System.Drawing.Size(138, 22)
        Me.mnuImportFromFile.Text = "from File"
        '
        'mnuImportFromDevice
        '
        Me.mnuImportFromDevice.Name = "mnuImportFromDevice"
        Me.mnuImportFromDevice.Size = New System.Drawing.Size(138, 22)
        Me.mnuImportFromDevice.Text = "from Device"
        '
        'mnuExport
        '
        Me.mnuExport.Image = CType(resources.GetObject("mnuExport.Image"), System.Drawing.Image)
        Me.mnuExport.Name = "mnuExport"
        Me.mnuExport.Size = New System.Drawing.Size(159, 22)
        Me.mnuExport.Text = "Export"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(156, 6)
        '
        'ReportsToolStripMenuItem
        '
        Me.ReportsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuReportContactsList, Me.mnuReportTrackingLog, Me.mnuReportSpeedLog, Me.mnuReportFull})
        Me.ReportsToolStripMenuItem.Name = "ReportsToolStripMenuItem"
        Me.ReportsToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.ReportsToolStripMenuItem.Text = "Reports"
        '
        'mnuReportContactsList
        '
        Me.mnuReportContactsList.Name = "mnuReportContactsList"
        Me.mnuReportContactsList.Size = New System.Drawing.Size(152, 22)
        Me.mnuReportContactsList.Text = "Contacts list"
        '
        'mnuReportTrackingLog
        '
        Me.mnuReportTrackingLog.Name = "mnuReportTrackingLog"
        Me.mnuReportTrackingLog.Size = New System.Drawing.Size(152, 22)
        Me.mnuReportTrackingLog.Text = "Tracking log"
        '
        'mnuReportSpeedLog
        '
        Me.mnuReportSpeedLog.Name = "mnuReportSpeedLog"
        Me.mnuReportSpeedLog.Size = New System.Drawing.Size(152, 22)
        Me.mnuReportSpeedLog.Text = "Speed log"
        '
        'mnuReportFull
        '
        Me.mnuReportFull.Name = "mnuReportFull"
        Me.mnuReportFull.Size = New System.Drawing.Size(152, 22)
        Me.mnuReportFull.Text = "Detailed report"
        '
        'MapToolStripMenuItem
        '
        Me.MapToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMarkers, Me.mnuPolygons, Me.mnuDirections, Me.mnuPOIs, Me.ToolStripSeparator2, Me.mnuCache, Me.ToolStripSeparator14, Me.mnuSaveMap, Me.mnuPrint, Me.ToolStripSeparator22, Me.mnuMapZoom, Me.ToolStripSeparator21, Me.mnuClear})
        Me.MapToolStripMenuItem.Name = "MapToolStripMenuItem"
        Me.MapToolStripMenuItem.Size = New System.Drawing.Size(43, 20)
        Me.MapToolStripMenuItem.Text = "Map"
        '
        'mnuMarkers
        '
        Me.mnuMarkers.Checked = True
        Me.mnuMarkers.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuMarkers.Name = "mnuMarkers"
        Me.mnuMarkers.Size = New System.Drawing.Size(152, 22)
        Me.mnuMarkers.Text = "Markers"
        Me.mnuMarkers.ToolTipText = "Show marker menu." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Tip: Right-mouse click menu on map."
        '
        'mnuPolygons
        '
        Me.mnuPolygons.Name = "mnuPolygons"
        Me.mnuPolygons.Size = New System.Drawing.Size(152, 22)
        Me.mnuPolygons.Text = "Polygons"
        Me.mnuPolygons.ToolTipText = "Show polygons menu." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Tip: Right-mouse click menu on map."
        '
        'mnuDirections
        '
        Me.mnuDirections.Name = "mnuDirections"
        Me.mnuDirections.Size = New System.Drawing.Size(152, 22)
        Me.mnuDirections.Text = "Routes"
        Me.mnuDirections.ToolTipText = "Show routes menu." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Tip: Right-mouse click menu on map."
        '
        'mnuPOIs
        '
        Me.mnuPOIs.Name = "mnuPOIs"
        Me.mnuPOIs.Size = New System.Drawing.Size(152, 22)
        Me.mnuPOIs.Text = "POI-s"
        Me.mnuPOIs.ToolTipText = "Show POI-s menu." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Tip: Right-mouse click menu on map."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(149, 6)
        '
        'mnuCache
        '
        Me.mnuCache.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCacheRouting, Me.mnuCacheGeocoding, Me.ToolStripSeparator15, Me.mnuCacheImport, Me.mnuCacheExport, Me.mnuCachePrefetch, Me.mnuCacheOptimize, Me.mnuCacheClear})
        Me.mnuCache.Name = "mnuCache"
        Me.mnuCache.Size = New System.Drawing.Size(152, 22)
        Me.mnuCache.Text = "Cache"
        '
        'mnuCacheRouting
        '
        Me.mnuCacheRouting.Checked = True
        Me.mnuCacheRouting.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuCacheRouting.Name = "mnuCacheRouting"
        Me.mnuCacheRouting.Size = New System.Drawing.Size(132, 22)
        Me.mnuCacheRouting.Text = "Routing"
        Me.mnuCacheRouting.ToolTipText = "Cache routing."
        '
        'mnuCacheGeocoding
        '
        Me.mnuCacheGeocoding.Checked = True
        Me.mnuCacheGeocoding.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuCacheGeocoding.Name = "mnuCacheGeocoding"
        Me.mnuCacheGeocoding.Size = New System.Drawing.Size(132, 22)
        Me.mnuCacheGeocoding.Text = "Geocoding"
        Me.mnuCacheGeocoding.ToolTipText = "Cache geocoding."
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(129, 6)
        '
        'mnuCacheImport
        '
        Me.mnuCacheImport.Image = CType(resources.GetObject("mnuCacheImport.Image"), System.Drawing.Image)
        Me.mnuCacheImport.Name = "mnuCacheImport"
        Me.mnuCacheImport.Size = New System.Drawing.Size(132, 22)
        Me.mnuCacheImport.Text = "Import"
        Me.mnuCacheImport.ToolTipText = "Import cache." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Tip: Current cache will b" & _
            "e updated."
        '
        'mnuCacheExport
        '
        Me.mnuCacheExport.Image = CType(resources.GetObject("mnuCacheExport.Image"), System.Drawing.Image)
        Me.mnuCacheExport.Name = "mnuCacheExport"
        Me.mnuCacheExport.Size = New System.Drawing.Size(132, 22)
        Me.mnuCacheExport.Text = "Export"
        Me.mnuCacheExport.ToolTipText = "Export current cache."
        '
        'mnuCachePrefetch
        '
        Me.mnuCachePrefetch.Image = CType(resources.GetObject("mnuCachePrefetch.Image"), System.Drawing.Image)
        Me.mnuCachePrefetch.Name = "mnuCachePrefetch"
        Me.mnuCachePrefetch.Size = New System.Drawing.Size(132, 22)
        Me.mnuCachePrefetch.Text = "Prefetch"
        Me.mnuCachePrefetch.ToolTipText = "Prefetch map."
        '
        'mnuCacheOptimize
        '
        Me.mnuCacheOptimize.Image = CType(resources.GetObject("mnuCacheOptimize.Image"), System.Drawing.Image)
        Me.mnuCacheOptimize.Name = "mnuCacheOptimize"
        Me.mnuCacheOptimize.Size = New System.Drawing.Size(132, 22)
        Me.mnuCacheOptimize.Text = "Optimize"
        '
        'mnuCacheClear
        '
        Me.mnuCacheClear.Image = CType(resources.GetObject("mnuCacheClear.Image"), System.Drawing.Image)
        Me.mnuCacheClear.Name = "mnuCacheClear"
        Me.mnuCacheClear.Size = New System.Drawing.Size(132, 22)
        Me.mnuCacheClear.Text = "Clear"
        Me.mnuCacheClear.ToolTipText = "Clear current cache."
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(149, 6)
        '
        'mnuSaveMap
        '
        Me.mnuSaveMap.Image = CType(resources.GetObject("mnuSaveMap.Image"), System.Drawing.Image)
        Me.mnuSaveMap.Name = "mnuSaveMap"
        Me.mnuSaveMap.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuSaveMap.Size = New System.Drawing.Size(152, 22)
        Me.mnuSaveMap.Text = "Save"
        Me.mnuSaveMap.ToolTipText = "Save map."
        '
        'mnuPrint
        '
        Me.mnuPrint.Image = CType(resources.GetObject("mnuPrint.Image"), System.Drawing.Image)
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnuPrint.Size = New System.Drawing.Size(152, 22)
        Me.mnuPrint.Text = "Print"
        Me.mnuPrint.ToolTipText = "Print map."
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(149, 6)
        '
        'mnuMapZoom
        '
        Me.mnuMapZoom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMapZoomMarkers, Me.mnuMapZoomRoutes})
        Me.mnuMapZoom.Image = CType(resources.GetObject("mnuMapZoom.Image"), System.Drawing.Image)
        Me.mnuMapZoom.Name = "mnuMapZoom"
        Me.mnuMapZoom.Size = New System.Drawing.Size(152, 22)
        Me.mnuMapZoom.Text = "Zoom"
        '
        'mnuMapZoomMarkers
        '
        Me.mnuMapZoomMarkers.Image = CType(resources.GetObject("mnuMapZoomMarkers.Image"), System.Drawing.Image)
        Me.mnuMapZoomMarkers.Name = "mnuMapZoomMarkers"
        Me.mnuMapZoomMarkers.Size = New System.Drawing.Size(132, 22)
        Me.mnuMapZoomMarkers.Text = "by Markers"
        '
        'mnuMapZoomRoutes
        '
        Me.mnuMapZoomRoutes.Image = CType(resources.GetObject("mnuMapZoomRoutes.Image"), System.Drawing.Image)
        Me.mnuMapZoomRoutes.Name = "mnuMapZoomRoutes"
        Me.mnuMapZoomRoutes.Size = New System.Drawing.Size(132, 22)
        Me.mnuMapZoomRoutes.Text = "by Routes"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(149, 6)
        '
        'mnuClear
        '
        Me.mnuClear.Image = CType(resources.GetObject("mnuClear.Image"), System.Drawing.Image)
        Me.mnuClear.Name = "mnuClear"
        Me.mnuClear.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Delete), System.Windows.Forms.Keys)
        Me.mnuClear.Size = New System.Drawing.Size(152, 22)
        Me.mnuClear.Text = "Clear"
        '
        'UserToolStripMenuItem
        '
        Me.UserToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUserNew, Me.ToolStripSeparator10, Me.mnuLogout})
        Me.UserToolStripMenuItem.Name = "UserToolStripMenuItem"
        Me.UserToolStripMenuItem.Size = New System.Drawing.Size(42, 20)
        Me.UserToolStripMenuItem.Text = "User"
        '
        'mnuUserNew
        '
        Me.mnuUserNew.Image = CType(resources.GetObject("mnuUserNew.Image"), System.Drawing.Image)
        Me.mnuUserNew.Name = "mnuUserNew"
        Me.mnuUserNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.mnuUserNew.Size = New System.Drawing.Size(205, 22)
        Me.mnuUserNew.Text = "Create NEW user"
        Me.mnuUserNew.ToolTipText = "Create new user."
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(202, 6)
        '
        'mnuLogout
        '
        Me.mnuLogout.Image = CType(resources.GetObject("mnuLogout.Image"), System.Drawing.Image)
        Me.mnuLogout.Name = "mnuLogout"
        Me.mnuLogout.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.mnuLogout.Size = New System.Drawing.Size(205, 22)
        Me.mnuLogout.Text = "Logout"
        Me.mnuLogout.ToolTipText = "Logout."
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuContents, Me.ToolStripSeparator8, Me.mnuVisitWeb, Me.mnuCheckForUpdates, Me.mnuSubscribe, Me.ToolStripSeparator9, Me.mnuAbout})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'mnuContents
        '
        Me.mnuContents.Image = CType(resources.GetObject("mnuContents.Image"), System.Drawing.Image)
        Me.mnuContents.Name = "mnuContents"
        Me.mnuContents.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuContents.Size = New System.Drawing.Size(174, 22)
        Me.mnuContents.Text = "Contents"
        Me.mnuContents.ToolTipText = "Not implemented yet!"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(171, 6)
        '
        'mnuVisitWeb
        '
        Me.mnuVisitWeb.Image = CType(resources.GetObject("mnuVisitWeb.Image"), System.Drawing.Image)
        Me.mnuVisitWeb.Name = "mnuVisitWeb"
        Me.mnuVisitWeb.Size = New System.Drawing.Size(174, 22)
        Me.mnuVisitWeb.Text = "Visit PublicGP WEB"
        '
        'mnuCheckForUpdates
        '
        Me.mnuCheckForUpdates.Image = CType(resources.GetObject("mnuCheckForUpdates.Image"), System.Drawing.Image)
        Me.mnuCheckForUpdates.Name = "mnuCheckForUpdates"
        Me.mnuCheckForUpdates.Size = New System.Drawing.Size(174, 22)
        Me.mnuCheckForUpdates.Text = "Check for updates"
        Me.mnuCheckForUpdates.ToolTipText = "Check for new versions."
        '
        'mnuSubscribe
        '
        Me.mnuSubscribe.Image = CType(resources.GetObject("mnuSubscribe.Image"), System.Drawing.Image)
        Me.mnuSubscribe.Name = "mnuSubscribe"
        Me.mnuSubscribe.Size = New System.Drawing.Size(174, 22)
        Me.mnuSubscribe.Text = "Subscribe NOW!"
        Me.mnuSubscribe.ToolTipText = "Extend your subscription."
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(171, 6)
        '
        'mnuAbout
        '
        Me.mnuAbout.Image = CType(resources.GetObject("mnuAbout.Image"), System.Drawing.Image)
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(174, 22)
        Me.mnuAbout.Text = "About"
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(37, 20)
        Me.mnuExit.Text = "Exit"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusNewConnReq, Me.ToolStripStatusUser, Me.ToolStripStatusLabel6, Me.ToolStripStatusLabel4, Me.ToolStripStatusLicense, Me.ToolStripStatusLabel7, Me.ToolStripStatusLabel9, Me.ToolStripStatusMarkers, Me.ToolStripStatusLabel2, Me.ToolStripStatusRoutes, Me.ToolStripStatusLabel1, Me.ToolStripStatus, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabelCompany})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 676)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1008, 26)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusNewConnReq
        '
        Me.ToolStripStatusNewConnReq.AutoSize = False
        Me.ToolStripStatusNewConnReq.DoubleClickEnabled = True
        Me.ToolStripStatusNewConnReq.Image = CType(resources.GetObject("ToolStripStatusNewConnReq.Image"), System.Drawing.Image)
        Me.ToolStripStatusNewConnReq.Name = "ToolStripStatusNewConnReq"
        Me.ToolStripStatusNewConnReq.Size = New System.Drawing.Size(19, 21)
        Me.ToolStripStatusNewConnReq.ToolTipText = "You have new connection request(s)!"
        Me.ToolStripStatusNewConnReq.Visible = False
        '
        'ToolStripStatusUser
        '
        Me.ToolStripStatusUser.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusUser.BorderStyle = System.Windows.Forms.Border3DStyle.Raised
        Me.ToolStripStatusUser.Name = "ToolStripStatusUser"
        Me.ToolStripStatusUser.Size = New System.Drawing.Size(67, 21)
        Me.ToolStripStatusUser.Text = "User name"
        '
        'ToolStripStatusLabel6
        '
        Me.ToolStripStatusLabel6.AutoSize = False
        Me.ToolStripStatusLabel6.Name = "ToolStripStatusLabel6"
        Me.ToolStripStatusLabel6.Size = New System.Drawing.Size(20, 21)
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(83, 21)
        Me.ToolStripStatusLabel4.Text = "Licensed until:"
        '
        'ToolStripStatusLicense
        '
        Me.ToolStripStatusLicense.Name = "ToolStripStatusLicense"
        Me.ToolStripStatusLicense.Size = New System.Drawing.Size(77, 21)
        Me.ToolStripStatusLicense.Text = "yyyy-MM-dd"
        '
        'ToolStripStatusLabel7
        '
        Me.ToolStripStatusLabel7.AutoSize = False
        Me.ToolStripStatusLabel7.Name = "ToolStripStatusLabel7"
        Me.ToolStripStatusLabel7.Size = New System.Drawing.Size(20, 21)
        '
        'ToolStripStatusLabel9
        '
        Me.ToolStripStatusLabel9.Name = "ToolStripStatusLabel9"
        Me.ToolStripStatusLabel9.Size = New System.Drawing.Size(52, 21)
        Me.ToolStripStatusLabel9.Text = "Markers:"
        '
        'ToolStripStatusMarkers
        '
        Me.ToolStripStatusMarkers.AutoSize = False
        Me.ToolStripStatusMarkers.Name = "ToolStripStatusMarkers"
        Me.ToolStripStatusMarkers.Size = New System.Drawing.Size(30, 21)
        Me.ToolStripStatusMarkers.Text = "0"
        Me.ToolStripStatusMarkers.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(46, 21)
        Me.ToolStripStatusLabel2.Text = "Routes:"
        '
        'ToolStripStatusRoutes
        '
        Me.ToolStripStatusRoutes.AutoSize = False
        Me.ToolStripStatusRoutes.Name = "ToolStripStatusRoutes"
        Me.ToolStripStatusRoutes.Size = New System.Drawing.Size(30, 21)
        Me.ToolStripStatusRoutes.Text = "0"
        Me.ToolStripStatusRoutes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(42, 21)
        Me.ToolStripStatusLabel1.Text = "Status:"
        '
        'ToolStripStatus
        '
        Me.ToolStripStatus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripStatus.Name = "ToolStripStatus"
        Me.ToolStripStatus.Size = New System.Drawing.Size(45, 21)
        Me.ToolStripStatus.Text = "ready..."
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.AutoSize = False
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(6, 21)
        '
        'ToolStripStatusLabelCompany
        '
        Me.ToolStripStatusLabelCompany.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripStatusLabelCompany.Image = My.Resources.Resources.ralriTec
        Me.ToolStripStatusLabelCompany.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolStripStatusLabelCompany.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripStatusLabelCompany.Name = "ToolStripStatusLabelCompany"
        Me.ToolStripStatusLabelCompany.Size = New System.Drawing.Size(475, 21)
        Me.ToolStripStatusLabelCompany.Spring = True
        '
        'GMapControl1
        '
        Me.GMapControl1.Bearing = 0!
        Me.GMapControl1.CanDragMap = True
        Me.GMapControl1.ContextMenuStrip = Me.ContextMenuStripMarker
        Me.GMapControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GMapControl1.GrayScaleMode = False
        Me.GMapControl1.LevelsKeepInMemmory = 5
        Me.GMapControl1.Location = New System.Drawing.Point(0, 0)
        Me.GMapControl1.MapType = GMap.NET.MapType.GoogleMap
        Me.GMapControl1.MarkersEnabled = True
        Me.GMapControl1.MaxZoom = 22
        Me.GMapControl1.MinZoom = 1
        Me.GMapControl1.MouseWheelZoomType = GMap.NET.MouseWheelZoomType.MousePositionAndCenter
        Me.GMapControl1.Name = "GMapControl1"
        Me.GMapControl1.NegativeMode = False
        Me.GMapControl1.PolygonsEnabled = True
        Me.GMapControl1.RetryLoadTile = 0
        Me.GMapControl1.RoutesEnabled = True
        Me.GMapControl1.ShowTileGridLines = False
        Me.GMapControl1.Size = New System.Drawing.Size(748, 472)
        Me.GMapControl1.TabIndex = 2
        Me.GMapControl1.Zoom = 2.0R
        '
        'ContextMenuStripMarker
        '
        Me.ContextMenuStripMarker.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewMarkerNameToolStripMenuItem, Me.cmnuMarkerAdd, Me.cmnuMarkerRemove, Me.ToolStripSeparator6, Me.cmnuMarkerPosition, Me.ToolStripSeparator5, Me.cmnuClearMarkers})
        Me.ContextMenuStripMarker.Name = "ContextMenuStripMarker"
        Me.ContextMenuStripMarker.Size = New System.Drawing.Size(175, 126)
        '
        'NewMarkerNameToolStripMenuItem
        '
        Me.NewMarkerNameToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuMarkerName})
        Me.NewMarkerNameToolStripMenuItem.Name = "NewMarkerNameToolStripMenuItem"
        Me.NewMarkerNameToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.NewMarkerNameToolStripMenuItem.Text = "New marker name:"
        '
        'cmnuMarkerName
        '
        Me.cmnuMarkerName.Name = "cmnuMarkerName"
        Me.cmnuMarkerName.Size = New System.Drawing.Size(100, 23)
        '
        'cmnuMarkerAdd
        '
        Me.cmnuMarkerAdd.Image = CType(resources.GetObject("cmnuMarkerAdd.Image"), System.Drawing.Image)
        Me.cmnuMarkerAdd.Name = "cmnuMarkerAdd"
        Me.cmnuMarkerAdd.Size = New System.Drawing.Size(174, 22)
        Me.cmnuMarkerAdd.Text = "Marker add"
        '
        'cmnuMarkerRemove
        '
        Me.cmnuMarkerRemove.Image = CType(resources.GetObject("cmnuMarkerRemove.Image"), System.Drawing.Image)
        Me.cmnuMarkerRemove.Name = "cmnuMarkerRemove"
        Me.cmnuMarkerRemove.Size = New System.Drawing.Size(174, 22)
        Me.cmnuMarkerRemove.Text = "Marker remove"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(171, 6)
        '
        'cmnuMarkerPosition
        '
        Me.cmnuMarkerPosition.Image = CType(resources.GetObject("cmnuMarkerPosition.Image"), System.Drawing.Image)
        Me.cmnuMarkerPosition.Name = "cmnuMarkerPosition"
        Me.cmnuMarkerPosition.Size = New System.Drawing.Size(174, 22)
        Me.cmnuMarkerPosition.Text = "Marker position"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(171, 6)
        '
        'cmnuClearMarkers
        '
        Me.cmnuClearMarkers.Image = CType(resources.GetObject("cmnuClearMarkers.Image"), System.Drawing.Image)
        Me.cmnuClearMarkers.Name = "cmnuClearMarkers"
        Me.cmnuClearMarkers.Size = New System.Drawing.Size(174, 22)
        Me.cmnuClearMarkers.Text = "Clear markers"
        '
        'ContextMenuStripRoute
        '
        Me.ContextMenuStripRoute.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuRouteStart, Me.cmnuRouteEnd, Me.ToolStripSeparator3, Me.cmnuAvoidHighways, Me.cmnuWalking, Me.ToolStripSeparator7, Me.cmnuSetRoute, Me.cmnuClearRoute})
        Me.ContextMenuStripRoute.Name = "ContextMenuStrip1"
        Me.ContextMenuStripRoute.Size = New System.Drawing.Size(159, 148)
        '
        'cmnuRouteStart
        '
        Me.cmnuRouteStart.Image = CType(resources.GetObject("cmnuRouteStart.Image"), System.Drawing.Image)
        Me.cmnuRouteStart.Name = "cmnuRouteStart"
        Me.cmnuRouteStart.Size = New System.Drawing.Size(158, 22)
        Me.cmnuRouteStart.Text = "Route start"
        '
        'cmnuRouteEnd
        '
        Me.cmnuRouteEnd.Image = CType(resources.GetObject("cmnuRouteEnd.Image"), System.Drawing.Image)
        Me.cmnuRouteEnd.Name = "cmnuRouteEnd"
        Me.cmnuRouteEnd.Size = New System.Drawing.Size(158, 22)
        Me.cmnuRouteEnd.Text = "Route end"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(155, 6)
        '
        'cmnuAvoidHighways
        '
        Me.cmnuAvoidHighways.Image = CType(resources.GetObject("cmnuAvoidHighways.Image"), System.Drawing.Image)
        Me.cmnuAvoidHighways.Name = "cmnuAvoidHighways"
        Me.cmnuAvoidHighways.Size = New System.Drawing.Size(158, 22)
        Me.cmnuAvoidHighways.Text = "Avoid highways"
        '
        'cmnuWalking
        '
        Me.cmnuWalking.Image = CType(resources.GetObject("cmnuWalking.Image"), System.Drawing.Image)
        Me.cmnuWalking.Name = "cmnuWalking"
        Me.cmnuWalking.Size = New System.Drawing.Size(158, 22)
        Me.cmnuWalking.Text = "Walking"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(155, 6)
        '
        'cmnuSetRoute
        '
        Me.cmnuSetRoute.Image = CType(resources.GetObject("cmnuSetRoute.Image"), System.Drawing.Image)
        Me.cmnuSetRoute.Name = "cmnuSetRoute"
        Me.cmnuSetRoute.Size = New System.Drawing.Size(158, 22)
        Me.cmnuSetRoute.Text = "Set route"
        '
        'cmnuClearRoute
        '
        Me.cmnuClearRoute.Image = CType(resources.GetObject("cmnuClearRoute.Image"), System.Drawing.Image)
        Me.cmnuClearRoute.Name = "cmnuClearRoute"
        Me.cmnuClearRoute.Size = New System.Drawing.Size(158, 22)
        Me.cmnuClearRoute.Text = "Clear route"
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "Public GP"
        Me.NotifyIcon1.Visible = True
        '
        'panelMenu
        '
        Me.panelMenu.AssociatedSplitter = Me.Splitter1
        Me.panelMenu.BackColor = System.Drawing.Color.Transparent
        Me.panelMenu.CaptionFont = New System.Drawing.Font("Segoe UI", 11.75!, System.Drawing.FontStyle.Bold)
        Me.panelMenu.CaptionHeight = 27
        Me.panelMenu.Controls.Add(Me.XPanderPanelList1)
        Me.panelMenu.CustomColors.BorderColor = System.Drawing.Color.FromArgb(CType(CType(184, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.panelMenu.CustomColors.CaptionCloseIcon = System.Drawing.SystemColors.ControlText
        Me.panelMenu.CustomColors.CaptionExpandIcon = System.Drawing.SystemColors.ControlText
        Me.panelMenu.CustomColors.CaptionGradientBegin = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.panelMenu.CustomColors.CaptionGradientEnd = System.Drawing.SystemColors.ButtonFace
        Me.panelMenu.CustomColors.CaptionGradientMiddle = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.panelMenu.CustomColors.CaptionSelectedGradientBegin = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panelMenu.CustomColors.CaptionSelectedGradientEnd = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panelMenu.CustomColors.CaptionText = System.Drawing.SystemColors.ControlText
        Me.panelMenu.CustomColors.CollapsedCaptionText = System.Drawing.SystemColors.ControlText
        Me.panelMenu.CustomColors.ContentGradientBegin = System.Drawing.SystemColors.ButtonFace
        Me.panelMenu.CustomColors.ContentGradientEnd = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.panelMenu.CustomColors.InnerBorderColor = System.Drawing.SystemColors.Window
        Me.panelMenu.Dock = System.Windows.Forms.DockStyle.Left
        Me.panelMenu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panelMenu.Image = Nothing
        Me.panelMenu.Location = New System.Drawing.Point(0, 0)
        Me.panelMenu.MinimumSize = New System.Drawing.Size(27, 27)
        Me.panelMenu.Name = "panelMenu"
        Me.panelMenu.PanelStyle = BSE.Windows.Forms.PanelStyle.Office2007
        Me.panelMenu.ShowExpandIcon = True
        Me.panelMenu.Size = New System.Drawing.Size(260, 652)
        Me.panelMenu.TabIndex = 3
        Me.panelMenu.Text = "Menu"
        Me.panelMenu.ToolTipTextCloseIcon = Nothing
        Me.panelMenu.ToolTipTextExpandIconPanelCollapsed = "maximize"
        Me.panelMenu.ToolTipTextExpandIconPanelExpanded = "minimize"
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.Color.Transparent
        Me.Splitter1.Location = New System.Drawing.Point(0, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(2, 472)
        Me.Splitter1.TabIndex = 3
        Me.Splitter1.TabStop = False
        '
        'XPanderPanelList1
        '
        Me.XPanderPanelList1.CaptionStyle = BSE.Windows.Forms.CaptionStyle.Flat
        Me.XPanderPanelList1.Controls.Add(Me.XPanderPanelMap)
        Me.XPanderPanelList1.Controls.Add(Me.XPanderPanelPeriod)
        Me.XPanderPanelList1.Controls.Add(Me.XPanderPanelConnections)
        Me.XPanderPanelList1.Controls.Add(Me.XPanderPanelPOI)
        Me.XPanderPanelList1.Controls.Add(Me.XPanderPanelCMD)
        Me.XPanderPanelList1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XPanderPanelList1.GradientBackground = System.Drawing.Color.Empty
        Me.XPanderPanelList1.Location = New System.Drawing.Point(0, 28)
        Me.XPanderPanelList1.Name = "XPanderPanelList1"
        Me.XPanderPanelList1.PanelColors = Nothing
        Me.XPanderPanelList1.PanelStyle = BSE.Windows.Forms.PanelStyle.Office2007
        Me.XPanderPanelList1.ShowCloseIcon = True
        Me.XPanderPanelList1.Size = New System.Drawing.Size(260, 623)
        Me.XPanderPanelList1.TabIndex = 0
        Me.XPanderPanelList1.Text = "XPanderPanelList1"
        '
        'XPanderPanelMap
        '
        Me.XPanderPanelMap.CaptionFont = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold)
        Me.XPanderPanelMap.Controls.Add(Me.PictureBox3)
        Me.XPanderPanelMap.Controls.Add(Me.GroupBox2)
        Me.XPanderPanelMap.Controls.Add(Me.GroupBox1)
        Me.XPanderPanelMap.Controls.Add(Me.cboMapMode)
        Me.XPanderPanelMap.Controls.Add(Me.Label3)
        Me.XPanderPanelMap.Controls.Add(Me.cboMapType)
        Me.XPanderPanelMap.Controls.Add(Me.Label2)
        Me.XPanderPanelMap.Controls.Add(Me.cboMarPolChoice)
        Me.XPanderPanelMap.Controls.Add(Me.Label1)
        Me.XPanderPanelMap.Controls.Add(Me.TrackBarZoom)
        Me.XPanderPanelMap.CustomColors.BackColor = System.Drawing.SystemColors.Control
        Me.XPanderPanelMap.CustomColors.BorderColor = System.Drawing.Color.FromArgb(CType(CType(184, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.XPanderPanelMap.CustomColors.CaptionCheckedGradientBegin = System.Drawing.Color.Empty
        Me.XPanderPanelMap.CustomColors.CaptionCheckedGradientEnd = System.Drawing.Color.Empty
        Me.XPanderPanelMap.CustomColors.CaptionCheckedGradientMiddle = System.Drawing.Color.Empty
        Me.XPanderPanelMap.CustomColors.CaptionCloseIcon = System.Drawing.SystemColors.ControlText
        Me.XPanderPanelMap.CustomColors.CaptionExpandIcon = System.Drawing.SystemColors.ControlText
        Me.XPanderPanelMap.CustomColors.CaptionGradientBegin = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.XPanderPanelMap.CustomColors.CaptionGradientEnd = System.Drawing.SystemColors.ButtonFace
        Me.XPanderPanelMap.CustomColors.CaptionGradientMiddle = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.XPanderPanelMap.CustomColors.CaptionPressedGradientBegin = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelMap.CustomColors.CaptionPressedGradientEnd = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelMap.CustomColors.CaptionPressedGradientMiddle = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelMap.CustomColors.CaptionSelectedGradientBegin = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelMap.CustomColors.CaptionSelectedGradientEnd = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelMap.CustomColors.CaptionSelectedGradientMiddle = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelMap.CustomColors.CaptionSelectedText = System.Drawing.SystemColors.ControlText
        Me.XPanderPanelMap.CustomColors.CaptionText = System.Drawing.SystemColors.ControlText
        Me.XPanderPanelMap.CustomColors.FlatCaptionGradientBegin = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.XPanderPanelMap.CustomColors.FlatCaptionGradientEnd = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.XPanderPanelMap.CustomColors.InnerBorderColor = System.Drawing.SystemColors.Window
        Me.XPanderPanelMap.Expand = True
        Me.XPanderPanelMap.ForeColor = System.Drawing.SystemColors.ControlText
        Me.XPanderPanelMap.Image = Nothing
        Me.XPanderPanelMap.IsClosable = False
        Me.XPanderPanelMap.Name = "XPanderPanelMap"
        Me.XPanderPanelMap.PanelStyle = BSE.Windows.Forms.PanelStyle.Office2007
        Me.XPanderPanelMap.Size = New System.Drawing.Size(260, 523)
        Me.XPanderPanelMap.TabIndex = 0
        Me.XPanderPanelMap.Text = "Map"
        Me.XPanderPanelMap.ToolTipTextCloseIcon = Nothing
        Me.XPanderPanelMap.ToolTipTextExpandIconPanelCollapsed = Nothing
        Me.XPanderPanelMap.ToolTipTextExpandIconPanelExpanded = Nothing
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(72, 34)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(116, 64)
        Me.PictureBox3.TabIndex = 9
        Me.PictureBox3.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label34)
        Me.GroupBox2.Controls.Add(Me.lblMapZoom)
        Me.GroupBox2.Controls.Add(Me.txtCurrLon)
        Me.GroupBox2.Controls.Add(Me.txtCurrLat)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 410)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(212, 106)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Current position/zoom:"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(30, 83)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(37, 13)
        Me.Label34.TabIndex = 10
        Me.Label34.Text = "Zoom:"
        '
        'lblMapZoom
        '
        Me.lblMapZoom.Location = New System.Drawing.Point(73, 83)
        Me.lblMapZoom.Name = "lblMapZoom"
        Me.lblMapZoom.Size = New System.Drawing.Size(24, 13)
        Me.lblMapZoom.TabIndex = 9
        Me.lblMapZoom.Text = "2"
        Me.lblMapZoom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCurrLon
        '
        Me.txtCurrLon.BackColor = System.Drawing.Color.White
        Me.txtCurrLon.Location = New System.Drawing.Point(73, 44)
        Me.txtCurrLon.Name = "txtCurrLon"
        Me.txtCurrLon.ReadOnly = True
        Me.txtCurrLon.Size = New System.Drawing.Size(127, 20)
        Me.txtCurrLon.TabIndex = 3
        '
        'txtCurrLat
        '
        Me.txtCurrLat.BackColor = System.Drawing.Color.White
        Me.txtCurrLat.Location = New System.Drawing.Point(73, 18)
        Me.txtCurrLat.Name = "txtCurrLat"
        Me.txtCurrLat.ReadOnly = True
        Me.txtCurrLat.Size = New System.Drawing.Size(127, 20)
        Me.txtCurrLat.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 47)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 13)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Longitude:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(19, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Latitude:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnGotoFind)
        Me.GroupBox1.Controls.Add(Me.txtGotoPlace)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtGotoLng)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtGotoLat)
        Me.GroupBox1.Controls.Add(Me.rbGotoPlace)
        Me.GroupBox1.Controls.Add(Me.rbGotoPoint)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 214)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(212, 187)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Goto:"
        '
        'btnGotoFind
        '
        Me.btnGotoFind.Location = New System.Drawing.Point(64, 153)
        Me.btnGotoFind.Name = "btnGotoFind"
        Me.btnGotoFind.Size = New System.Drawing.Size(75, 23)
        Me.btnGotoFind.TabIndex = 7
        Me.btnGotoFind.Text = "Find"
        Me.btnGotoFind.UseVisualStyleBackColor = True
        '
        'txtGotoPlace
        '
        Me.txtGotoPlace.Location = New System.Drawing.Point(39, 127)
        Me.txtGotoPlace.Name = "txtGotoPlace"
        Me.txtGotoPlace.Size = New System.Drawing.Size(161, 20)
        Me.txtGotoPlace.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(157, 71)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "longitude"
        '
        'txtGotoLng
        '
        Me.txtGotoLng.Location = New System.Drawing.Point(39, 68)
        Me.txtGotoLng.Name = "txtGotoLng"
        Me.txtGotoLng.Size = New System.Drawing.Size(112, 20)
        Me.txtGotoLng.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(157, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "latitude"
        '
        'txtGotoLat
        '
        Me.txtGotoLat.Location = New System.Drawing.Point(39, 42)
        Me.txtGotoLat.Name = "txtGotoLat"
        Me.txtGotoLat.Size = New System.Drawing.Size(112, 20)
        Me.txtGotoLat.TabIndex = 2
        '
        'rbGotoPlace
        '
        Me.rbGotoPlace.AutoSize = True
        Me.rbGotoPlace.Location = New System.Drawing.Point(18, 104)
        Me.rbGotoPlace.Name = "rbGotoPlace"
        Me.rbGotoPlace.Size = New System.Drawing.Size(94, 17)
        Me.rbGotoPlace.TabIndex = 1
        Me.rbGotoPlace.TabStop = True
        Me.rbGotoPlace.Text = "by place name"
        Me.rbGotoPlace.UseVisualStyleBackColor = True
        '
        'rbGotoPoint
        '
        Me.rbGotoPoint.AutoSize = True
        Me.rbGotoPoint.Checked = True
        Me.rbGotoPoint.Location = New System.Drawing.Point(18, 19)
        Me.rbGotoPoint.Name = "rbGotoPoint"
        Me.rbGotoPoint.Size = New System.Drawing.Size(91, 17)
        Me.rbGotoPoint.TabIndex = 0
        Me.rbGotoPoint.TabStop = True
        Me.rbGotoPoint.Text = "by point value"
        Me.rbGotoPoint.UseVisualStyleBackColor = True
        '
        'cboMapMode
        '
        Me.cboMapMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMapMode.FormattingEnabled = True
        Me.cboMapMode.Items.AddRange(New Object() {"Server only", "Server & Cache", "Cache only"})
        Me.cboMapMode.Location = New System.Drawing.Point(55, 178)
        Me.cboMapMode.Name = "cboMapMode"
        Me.cboMapMode.Size = New System.Drawing.Size(157, 21)
        Me.cboMapMode.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 181)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Mode:"
        '
        'cboMapType
        '
        Me.cboMapType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMapType.FormattingEnabled = True
        Me.cboMapType.Items.AddRange(New Object() {"GoogleMap", "GoogleSatellite", "GoogleLabels", "GoogleTerrain", "GoogleHybrid", "BingMap", "BingMap_New", "BingSatellite", "BingHybrid", "YahooMap", "YahooSatellite", "YahooLabels", "YahooHybrid", "OpenStreetMap", "OpenStreetOsm", "OpenStreetMapSurfer", "OpenStreetMapSurferTerrain", "NearMap", "NearMapSatellite", "NearMapLabels", "NearMapHybrid", "OviMap", "OviMapSatellite", "OviMapTerrain", "OviMapHybrid", "ArcGISmap", "ArcGISsatellite"})
        Me.cboMapType.Location = New System.Drawing.Point(55, 143)
        Me.cboMapType.Name = "cboMapType"
        Me.cboMapType.Size = New System.Drawing.Size(157, 21)
        Me.cboMapType.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 146)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Type:"
        '
        'cboMarPolChoice
        '
        Me.cboMarPolChoice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMarPolChoice.FormattingEnabled = True
        Me.cboMarPolChoice.Items.AddRange(New Object() {"Markers & Polylines", "Markers only", "Polylines only"})
        Me.cboMarPolChoice.Location = New System.Drawing.Point(55, 108)
        Me.cboMarPolChoice.Name = "cboMarPolChoice"
        Me.cboMarPolChoice.Size = New System.Drawing.Size(157, 21)
        Me.cboMarPolChoice.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 111)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Show:"
        '
        'TrackBarZoom
        '
        Me.TrackBarZoom.AutoSize = False
        Me.TrackBarZoom.Dock = System.Windows.Forms.DockStyle.Right
        Me.TrackBarZoom.LargeChange = 1
        Me.TrackBarZoom.Location = New System.Drawing.Point(230, 25)
        Me.TrackBarZoom.Maximum = 22
        Me.TrackBarZoom.Minimum = 1
        Me.TrackBarZoom.Name = "TrackBarZoom"
        Me.TrackBarZoom.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBarZoom.Size = New System.Drawing.Size(29, 498)
        Me.TrackBarZoom.TabIndex = 0
        Me.TrackBarZoom.Value = 2
        '
        'XPanderPanelPeriod
        '
        Me.XPanderPanelPeriod.CaptionFont = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold)
        Me.XPanderPanelPeriod.Controls.Add(Me.PictureBox2)
        Me.XPanderPanelPeriod.Controls.Add(Me.PictureBox1)
        Me.XPanderPanelPeriod.Controls.Add(Me.LinkLblSetPeriod)
        Me.XPanderPanelPeriod.Controls.Add(Me.Label35)
        Me.XPanderPanelPeriod.Controls.Add(Me.MonthCalendar1)
        Me.XPanderPanelPeriod.Controls.Add(Me.Label23)
        Me.XPanderPanelPeriod.Controls.Add(Me.Label21)
        Me.XPanderPanelPeriod.Controls.Add(Me.rbPeriodCustom)
        Me.XPanderPanelPeriod.Controls.Add(Me.rbPeriodMonth)
        Me.XPanderPanelPeriod.Controls.Add(Me.rbPeriodWeek)
        Me.XPanderPanelPeriod.Controls.Add(Me.rbPeriodToday)
        Me.XPanderPanelPeriod.Controls.Add(Me.chkPeriod)
        Me.XPanderPanelPeriod.Controls.Add(Me.dtpToTime)
        Me.XPanderPanelPeriod.Controls.Add(Me.dtpFromTime)
        Me.XPanderPanelPeriod.Controls.Add(Me.dtpToDate)
        Me.XPanderPanelPeriod.Controls.Add(Me.dtpFromDate)
        Me.XPanderPanelPeriod.CustomColors.BackColor = System.Drawing.SystemColors.Control
        Me.XPanderPanelPeriod.CustomColors.BorderColor = System.Drawing.Color.FromArgb(CType(CType(184, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.XPanderPanelPeriod.CustomColors.CaptionCheckedGradientBegin = System.Drawing.Color.Empty
        Me.XPanderPanelPeriod.CustomColors.CaptionCheckedGradientEnd = System.Drawing.Color.Empty
        Me.XPanderPanelPeriod.CustomColors.CaptionCheckedGradientMiddle = System.Drawing.Color.Empty
        Me.XPanderPanelPeriod.CustomColors.CaptionCloseIcon = System.Drawing.SystemColors.ControlText
        Me.XPanderPanelPeriod.CustomColors.CaptionExpandIcon = System.Drawing.SystemColors.ControlText
        Me.XPanderPanelPeriod.CustomColors.CaptionGradientBegin = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.XPanderPanelPeriod.CustomColors.CaptionGradientEnd = System.Drawing.SystemColors.ButtonFace
        Me.XPanderPanelPeriod.CustomColors.CaptionGradientMiddle = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.XPanderPanelPeriod.CustomColors.CaptionPressedGradientBegin = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelPeriod.CustomColors.CaptionPressedGradientEnd = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelPeriod.CustomColors.CaptionPressedGradientMiddle = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelPeriod.CustomColors.CaptionSelectedGradientBegin = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelPeriod.CustomColors.CaptionSelectedGradientEnd = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelPeriod.CustomColors.CaptionSelectedGradientMiddle = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelPeriod.CustomColors.CaptionSelectedText = System.Drawing.SystemColors.ControlText
        Me.XPanderPanelPeriod.CustomColors.CaptionText = System.Drawing.SystemColors.ControlText
        Me.XPanderPanelPeriod.CustomColors.FlatCaptionGradientBegin = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.XPanderPanelPeriod.CustomColors.FlatCaptionGradientEnd = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.XPanderPanelPeriod.CustomColors.InnerBorderColor = System.Drawing.SystemColors.Window
        Me.XPanderPanelPeriod.ForeColor = System.Drawing.SystemColors.ControlText
        Me.XPanderPanelPeriod.Image = Nothing
        Me.XPanderPanelPeriod.IsClosable = False
        Me.XPanderPanelPeriod.Name = "XPanderPanelPeriod"
        Me.XPanderPanelPeriod.PanelStyle = BSE.Windows.Forms.PanelStyle.Office2007
        Me.XPanderPanelPeriod.Size = New System.Drawing.Size(260, 25)
        Me.XPanderPanelPeriod.TabIndex = 1
        Me.XPanderPanelPeriod.Text = "Period"
        Me.XPanderPanelPeriod.ToolTipTextCloseIcon = Nothing
        Me.XPanderPanelPeriod.ToolTipTextExpandIconPanelCollapsed = Nothing
        Me.XPanderPanelPeriod.ToolTipTextExpandIconPanelExpanded = Nothing
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(190, 50)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox2.TabIndex = 15
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(12, 50)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox1.TabIndex = 14
        Me.PictureBox1.TabStop = False
        '
        'LinkLblSetPeriod
        '
        Me.LinkLblSetPeriod.AutoSize = True
        Me.LinkLblSetPeriod.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.LinkLblSetPeriod.Location = New System.Drawing.Point(69, 500)
        Me.LinkLblSetPeriod.Name = "LinkLblSetPeriod"
        Me.LinkLblSetPeriod.Size = New System.Drawing.Size(123, 13)
        Me.LinkLblSetPeriod.TabIndex = 13
        Me.LinkLblSetPeriod.TabStop = True
        Me.LinkLblSetPeriod.Text = "Set period from selection"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(31, 323)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(84, 13)
        Me.Label35.TabIndex = 12
        Me.Label35.Text = "Selected period:"
        '
        'MonthCalendar1
        '
        Me.MonthCalendar1.BackColor = System.Drawing.SystemColors.Window
        Me.MonthCalendar1.Location = New System.Drawing.Point(31, 338)
        Me.MonthCalendar1.MaxSelectionCount = 365
        Me.MonthCalendar1.Name = "MonthCalendar1"
        Me.MonthCalendar1.TabIndex = 11
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(31, 250)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(23, 13)
        Me.Label23.TabIndex = 10
        Me.Label23.Text = "To:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(31, 191)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(33, 13)
        Me.Label21.TabIndex = 9
        Me.Label21.Text = "From:"
        '
        'rbPeriodCustom
        '
        Me.rbPeriodCustom.AutoSize = True
        Me.rbPeriodCustom.Location = New System.Drawing.Point(92, 143)
        Me.rbPeriodCustom.Name = "rbPeriodCustom"
        Me.rbPeriodCustom.Size = New System.Drawing.Size(60, 17)
        Me.rbPeriodCustom.TabIndex = 8
        Me.rbPeriodCustom.TabStop = True
        Me.rbPeriodCustom.Text = "Custom"
        Me.rbPeriodCustom.UseVisualStyleBackColor = True
        '
        'rbPeriodMonth
        '
        Me.rbPeriodMonth.AutoSize = True
        Me.rbPeriodMonth.Location = New System.Drawing.Point(92, 120)
        Me.rbPeriodMonth.Name = "rbPeriodMonth"
        Me.rbPeriodMonth.Size = New System.Drawing.Size(77, 17)
        Me.rbPeriodMonth.TabIndex = 7
        Me.rbPeriodMonth.TabStop = True
        Me.rbPeriodMonth.Text = "This month"
        Me.rbPeriodMonth.UseVisualStyleBackColor = True
        '
        'rbPeriodWeek
        '
        Me.rbPeriodWeek.AutoSize = True
        Me.rbPeriodWeek.Location = New System.Drawing.Point(92, 97)
        Me.rbPeriodWeek.Name = "rbPeriodWeek"
        Me.rbPeriodWeek.Size = New System.Drawing.Size(74, 17)
        Me.rbPeriodWeek.TabIndex = 6
        Me.rbPeriodWeek.TabStop = True
        Me.rbPeriodWeek.Text = "This week"
        Me.rbPeriodWeek.UseVisualStyleBackColor = True
        '
        'rbPeriodToday
        '
        Me.rbPeriodToday.AutoSize = True
        Me.rbPeriodToday.Checked = True
        Me.rbPeriodToday.Location = New System.Drawing.Point(92, 74)
        Me.rbPeriodToday.Name = "rbPeriodToday"
        Me.rbPeriodToday.Size = New System.Drawing.Size(55, 17)
        Me.rbPeriodToday.TabIndex = 5
        Me.rbPeriodToday.TabStop = True
        Me.rbPeriodToday.Text = "Today"
        Me.rbPeriodToday.UseVisualStyleBackColor = True
        '
        'chkPeriod
        '
        Me.chkPeriod.AutoSize = True
        Me.chkPeriod.Checked = True
        Me.chkPeriod.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPeriod.Enabled = False
        Me.chkPeriod.Location = New System.Drawing.Point(88, 28)
        Me.chkPeriod.Name = "chkPeriod"
        Me.chkPeriod.Size = New System.Drawing.Size(77, 17)
        Me.chkPeriod.TabIndex = 4
        Me.chkPeriod.Text = "Set period:"
        Me.chkPeriod.UseVisualStyleBackColor = True
        Me.chkPeriod.Visible = False
        '
        'dtpToTime
        '
        Me.dtpToTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpToTime.Location = New System.Drawing.Point(138, 266)
        Me.dtpToTime.Name = "dtpToTime"
        Me.dtpToTime.ShowUpDown = True
        Me.dtpToTime.Size = New System.Drawing.Size(74, 20)
        Me.dtpToTime.TabIndex = 3
        '
        'dtpFromTime
        '
        Me.dtpFromTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpFromTime.Location = New System.Drawing.Point(138, 207)
        Me.dtpFromTime.Name = "dtpFromTime"
        Me.dtpFromTime.ShowUpDown = True
        Me.dtpFromTime.Size = New System.Drawing.Size(74, 20)
        Me.dtpFromTime.TabIndex = 2
        '
        'dtpToDate
        '
        Me.dtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpToDate.Location = New System.Drawing.Point(30, 266)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.Size = New System.Drawing.Size(102, 20)
        Me.dtpToDate.TabIndex = 1
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFromDate.Location = New System.Drawing.Point(30, 207)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(102, 20)
        Me.dtpFromDate.TabIndex = 0
        '
        'XPanderPanelConnections
        '
        Me.XPanderPanelConnections.CaptionFont = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold)
        Me.XPanderPanelConnections.Controls.Add(Me.panConnections)
        Me.XPanderPanelConnections.CustomColors.BackColor = System.Drawing.SystemColors.Control
        Me.XPanderPanelConnections.CustomColors.BorderColor = System.Drawing.Color.FromArgb(CType(CType(184, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.XPanderPanelConnections.CustomColors.CaptionCheckedGradientBegin = System.Drawing.Color.Empty
        Me.XPanderPanelConnections.CustomColors.CaptionCheckedGradientEnd = System.Drawing.Color.Empty
        Me.XPanderPanelConnections.CustomColors.CaptionCheckedGradientMiddle = System.Drawing.Color.Empty
        Me.XPanderPanelConnections.CustomColors.CaptionCloseIcon = System.Drawing.SystemColors.ControlText
        Me.XPanderPanelConnections.CustomColors.CaptionExpandIcon = System.Drawing.SystemColors.ControlText
        Me.XPanderPanelConnections.CustomColors.CaptionGradientBegin = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.XPanderPanelConnections.CustomColors.CaptionGradientEnd = System.Drawing.SystemColors.ButtonFace
        Me.XPanderPanelConnections.CustomColors.CaptionGradientMiddle = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.XPanderPanelConnections.CustomColors.CaptionPressedGradientBegin = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelConnections.CustomColors.CaptionPressedGradientEnd = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelConnections.CustomColors.CaptionPressedGradientMiddle = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelConnections.CustomColors.CaptionSelectedGradientBegin = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelConnections.CustomColors.CaptionSelectedGradientEnd = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelConnections.CustomColors.CaptionSelectedGradientMiddle = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelConnections.CustomColors.CaptionSelectedText = System.Drawing.SystemColors.ControlText
        Me.XPanderPanelConnections.CustomColors.CaptionText = System.Drawing.SystemColors.ControlText
        Me.XPanderPanelConnections.CustomColors.FlatCaptionGradientBegin = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.XPanderPanelConnections.CustomColors.FlatCaptionGradientEnd = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.XPanderPanelConnections.CustomColors.InnerBorderColor = System.Drawing.SystemColors.Window
        Me.XPanderPanelConnections.ForeColor = System.Drawing.SystemColors.ControlText
        Me.XPanderPanelConnections.Image = Nothing
        Me.XPanderPanelConnections.IsClosable = False
        Me.XPanderPanelConnections.Name = "XPanderPanelConnections"
        Me.XPanderPanelConnections.PanelStyle = BSE.Windows.Forms.PanelStyle.Office2007
        Me.XPanderPanelConnections.Size = New System.Drawing.Size(260, 25)
        Me.XPanderPanelConnections.TabIndex = 2
        Me.XPanderPanelConnections.Text = "Contacts"
        Me.XPanderPanelConnections.ToolTipTextCloseIcon = Nothing
        Me.XPanderPanelConnections.ToolTipTextExpandIconPanelCollapsed = Nothing
        Me.XPanderPanelConnections.ToolTipTextExpandIconPanelExpanded = Nothing
        '
        'panConnections
        '
        Me.panConnections.AutoScroll = True
        Me.panConnections.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panConnections.Location = New System.Drawing.Point(1, 25)
        Me.panConnections.Name = "panConnections"
        Me.panConnections.Size = New System.Drawing.Size(258, 0)
        Me.panConnections.TabIndex = 0
        '
        'XPanderPanelPOI
        '
        Me.XPanderPanelPOI.CaptionFont = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold)
        Me.XPanderPanelPOI.Controls.Add(Me.panPOI)
        Me.XPanderPanelPOI.CustomColors.BackColor = System.Drawing.SystemColors.Control
        Me.XPanderPanelPOI.CustomColors.BorderColor = System.Drawing.Color.FromArgb(CType(CType(184, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.XPanderPanelPOI.CustomColors.CaptionCheckedGradientBegin = System.Drawing.Color.Empty
        Me.XPanderPanelPOI.CustomColors.CaptionCheckedGradientEnd = System.Drawing.Color.Empty
        Me.XPanderPanelPOI.CustomColors.CaptionCheckedGradientMiddle = System.Drawing.Color.Empty
        Me.XPanderPanelPOI.CustomColors.CaptionCloseIcon = System.Drawing.SystemColors.ControlText
        Me.XPanderPanelPOI.CustomColors.CaptionExpandIcon = System.Drawing.SystemColors.ControlText
        Me.XPanderPanelPOI.CustomColors.CaptionGradientBegin = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.XPanderPanelPOI.CustomColors.CaptionGradientEnd = System.Drawing.SystemColors.ButtonFace
        Me.XPanderPanelPOI.CustomColors.CaptionGradientMiddle = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.XPanderPanelPOI.CustomColors.CaptionPressedGradientBegin = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelPOI.CustomColors.CaptionPressedGradientEnd = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelPOI.CustomColors.CaptionPressedGradientMiddle = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelPOI.CustomColors.CaptionSelectedGradientBegin = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelPOI.CustomColors.CaptionSelectedGradientEnd = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelPOI.CustomColors.CaptionSelectedGradientMiddle = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelPOI.CustomColors.CaptionSelectedText = System.Drawing.SystemColors.ControlText
        Me.XPanderPanelPOI.CustomColors.CaptionText = System.Drawing.SystemColors.ControlText
        Me.XPanderPanelPOI.CustomColors.FlatCaptionGradientBegin = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.XPanderPanelPOI.CustomColors.FlatCaptionGradientEnd = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.XPanderPanelPOI.CustomColors.InnerBorderColor = System.Drawing.SystemColors.Window
        Me.XPanderPanelPOI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.XPanderPanelPOI.Image = Nothing
        Me.XPanderPanelPOI.IsClosable = False
        Me.XPanderPanelPOI.Name = "XPanderPanelPOI"
        Me.XPanderPanelPOI.PanelStyle = BSE.Windows.Forms.PanelStyle.Office2007
        Me.XPanderPanelPOI.Size = New System.Drawing.Size(260, 25)
        Me.XPanderPanelPOI.TabIndex = 9
        Me.XPanderPanelPOI.Text = "POI"
        Me.XPanderPanelPOI.ToolTipTextCloseIcon = Nothing
        Me.XPanderPanelPOI.ToolTipTextExpandIconPanelCollapsed = Nothing
        Me.XPanderPanelPOI.ToolTipTextExpandIconPanelExpanded = Nothing
        '
        'panPOI
        '
        Me.panPOI.AutoScroll = True
        Me.panPOI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panPOI.Location = New System.Drawing.Point(1, 25)
        Me.panPOI.Name = "panPOI"
        Me.panPOI.Size = New System.Drawing.Size(258, 0)
        Me.panPOI.TabIndex = 1
        '
        'XPanderPanelCMD
        '
        Me.XPanderPanelCMD.CaptionFont = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold)
        Me.XPanderPanelCMD.Controls.Add(Me.cboCmdContacts)
        Me.XPanderPanelCMD.Controls.Add(Me.Label41)
        Me.XPanderPanelCMD.Controls.Add(Me.cboDeviceType)
        Me.XPanderPanelCMD.Controls.Add(Me.Label39)
        Me.XPanderPanelCMD.Controls.Add(Me.cboCmdParValue)
        Me.XPanderPanelCMD.Controls.Add(Me.PictureBox8)
        Me.XPanderPanelCMD.Controls.Add(Me.PictureBox7)
        Me.XPanderPanelCMD.Controls.Add(Me.txtCmdParValue2)
        Me.XPanderPanelCMD.Controls.Add(Me.lblCmdParValue)
        Me.XPanderPanelCMD.Controls.Add(Me.cboCommandList)
        Me.XPanderPanelCMD.Controls.Add(Me.Label38)
        Me.XPanderPanelCMD.Controls.Add(Me.lblCmdParValue2)
        Me.XPanderPanelCMD.Controls.Add(Me.btnCommandSend)
        Me.XPanderPanelCMD.Controls.Add(Me.cboCommandParameter)
        Me.XPanderPanelCMD.Controls.Add(Me.chkCommandReceive)
        Me.XPanderPanelCMD.Controls.Add(Me.Label40)
        Me.XPanderPanelCMD.Controls.Add(Me.txtCmdParValue)
        Me.XPanderPanelCMD.CustomColors.BackColor = System.Drawing.SystemColors.Control
        Me.XPanderPanelCMD.CustomColors.BorderColor = System.Drawing.Color.FromArgb(CType(CType(184, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.XPanderPanelCMD.CustomColors.CaptionCheckedGradientBegin = System.Drawing.Color.Empty
        Me.XPanderPanelCMD.CustomColors.CaptionCheckedGradientEnd = System.Drawing.Color.Empty
        Me.XPanderPanelCMD.CustomColors.CaptionCheckedGradientMiddle = System.Drawing.Color.Empty
        Me.XPanderPanelCMD.CustomColors.CaptionCloseIcon = System.Drawing.SystemColors.ControlText
        Me.XPanderPanelCMD.CustomColors.CaptionExpandIcon = System.Drawing.SystemColors.ControlText
        Me.XPanderPanelCMD.CustomColors.CaptionGradientBegin = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.XPanderPanelCMD.CustomColors.CaptionGradientEnd = System.Drawing.SystemColors.ButtonFace
        Me.XPanderPanelCMD.CustomColors.CaptionGradientMiddle = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.XPanderPanelCMD.CustomColors.CaptionPressedGradientBegin = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelCMD.CustomColors.CaptionPressedGradientEnd = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelCMD.CustomColors.CaptionPressedGradientMiddle = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelCMD.CustomColors.CaptionSelectedGradientBegin = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelCMD.CustomColors.CaptionSelectedGradientEnd = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelCMD.CustomColors.CaptionSelectedGradientMiddle = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanelCMD.CustomColors.CaptionSelectedText = System.Drawing.SystemColors.ControlText
        Me.XPanderPanelCMD.CustomColors.CaptionText = System.Drawing.SystemColors.ControlText
        Me.XPanderPanelCMD.CustomColors.FlatCaptionGradientBegin = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.XPanderPanelCMD.CustomColors.FlatCaptionGradientEnd = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.XPanderPanelCMD.CustomColors.InnerBorderColor = System.Drawing.SystemColors.Window
        Me.XPanderPanelCMD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.XPanderPanelCMD.Image = Nothing
        Me.XPanderPanelCMD.IsClosable = False
        Me.XPanderPanelCMD.Name = "XPanderPanelCMD"
        Me.XPanderPanelCMD.PanelStyle = BSE.Windows.Forms.PanelStyle.Office2007
        Me.XPanderPanelCMD.Size = New System.Drawing.Size(260, 25)
        Me.XPanderPanelCMD.TabIndex = 10
        Me.XPanderPanelCMD.Text = "Commands"
        Me.XPanderPanelCMD.ToolTipTextCloseIcon = Nothing
        Me.XPanderPanelCMD.ToolTipTextExpandIconPanelCollapsed = Nothing
        Me.XPanderPanelCMD.ToolTipTextExpandIconPanelExpanded = Nothing
        '
        'cboCmdContacts
        '
        Me.cboCmdContacts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCmdContacts.FormattingEnabled = True
        Me.cboCmdContacts.Location = New System.Drawing.Point(14, 151)
        Me.cboCmdContacts.Name = "cboCmdContacts"
        Me.cboCmdContacts.Size = New System.Drawing.Size(148, 21)
        Me.cboCmdContacts.TabIndex = 20
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(15, 135)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(86, 13)
        Me.Label41.TabIndex = 19
        Me.Label41.Text = "Send to contact:"
        '
        'cboDeviceType
        '
        Me.cboDeviceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDeviceType.FormattingEnabled = True
        Me.cboDeviceType.Location = New System.Drawing.Point(14, 199)
        Me.cboDeviceType.Name = "cboDeviceType"
        Me.cboDeviceType.Size = New System.Drawing.Size(148, 21)
        Me.cboDeviceType.TabIndex = 18
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(16, 183)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(67, 13)
        Me.Label39.TabIndex = 17
        Me.Label39.Text = "Device type:"
        '
        'cboCmdParValue
        '
        Me.cboCmdParValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCmdParValue.FormattingEnabled = True
        Me.cboCmdParValue.Location = New System.Drawing.Point(78, 345)
        Me.cboCmdParValue.Name = "cboCmdParValue"
        Me.cboCmdParValue.Size = New System.Drawing.Size(157, 21)
        Me.cboCmdParValue.TabIndex = 16
        Me.cboCmdParValue.Visible = False
        '
        'PictureBox8
        '
        Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.PictureBox8.Location = New System.Drawing.Point(15, 43)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox8.TabIndex = 15
        Me.PictureBox8.TabStop = False
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(180, 43)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox7.TabIndex = 14
        Me.PictureBox7.TabStop = False
        '
        'txtCmdParValue2
        '
        Me.txtCmdParValue2.Location = New System.Drawing.Point(78, 378)
        Me.txtCmdParValue2.MaxLength = 16
        Me.txtCmdParValue2.Name = "txtCmdParValue2"
        Me.txtCmdParValue2.Size = New System.Drawing.Size(157, 20)
        Me.txtCmdParValue2.TabIndex = 13
        '
        'lblCmdParValue
        '
        Me.lblCmdParValue.Location = New System.Drawing.Point(5, 348)
        Me.lblCmdParValue.Name = "lblCmdParValue"
        Me.lblCmdParValue.Size = New System.Drawing.Size(67, 13)
        Me.lblCmdParValue.TabIndex = 10
        Me.lblCmdParValue.Text = "Value:"
        Me.lblCmdParValue.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboCommandList
        '
        Me.cboCommandList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCommandList.FormattingEnabled = True
        Me.cboCommandList.Location = New System.Drawing.Point(14, 263)
        Me.cboCommandList.Name = "cboCommandList"
        Me.cboCommandList.Size = New System.Drawing.Size(223, 21)
        Me.cboCommandList.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cboCommandList, "Select command to send over GPRS.")
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(16, 247)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(57, 13)
        Me.Label38.TabIndex = 1
        Me.Label38.Text = "Command:"
        '
        'lblCmdParValue2
        '
        Me.lblCmdParValue2.Location = New System.Drawing.Point(3, 381)
        Me.lblCmdParValue2.Name = "lblCmdParValue2"
        Me.lblCmdParValue2.Size = New System.Drawing.Size(70, 13)
        Me.lblCmdParValue2.TabIndex = 12
        Me.lblCmdParValue2.Text = "Value:"
        Me.lblCmdParValue2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnCommandSend
        '
        Me.btnCommandSend.Location = New System.Drawing.Point(79, 416)
        Me.btnCommandSend.Name = "btnCommandSend"
        Me.btnCommandSend.Size = New System.Drawing.Size(75, 23)
        Me.btnCommandSend.TabIndex = 0
        Me.btnCommandSend.Text = "Send"
        Me.ToolTip1.SetToolTip(Me.btnCommandSend, "Send command to unit(s)." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Im" & _
                "portant!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Check command parameters before" & _
                " sending.")
        Me.btnCommandSend.UseVisualStyleBackColor = True
        '
        'cboCommandParameter
        '
        Me.cboCommandParameter.FormattingEnabled = True
        Me.cboCommandParameter.Location = New System.Drawing.Point(78, 304)
        Me.cboCommandParameter.Name = "cboCommandParameter"
        Me.cboCommandParameter.Size = New System.Drawing.Size(157, 21)
        Me.cboCommandParameter.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.cboCommandParameter, "Select parameter.")
        '
        'chkCommandReceive
        '
        Me.chkCommandReceive.AutoSize = True
        Me.chkCommandReceive.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkCommandReceive.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkCommandReceive.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.chkCommandReceive.FlatAppearance.CheckedBackColor = System.Drawing.Color.Silver
        Me.chkCommandReceive.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Silver
        Me.chkCommandReceive.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkCommandReceive.Location = New System.Drawing.Point(92, 76)
        Me.chkCommandReceive.Name = "chkCommandReceive"
        Me.chkCommandReceive.Size = New System.Drawing.Size(75, 31)
        Me.chkCommandReceive.TabIndex = 9
        Me.chkCommandReceive.Text = "Receive data"
        Me.chkCommandReceive.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkCommandReceive.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(15, 307)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(58, 13)
        Me.Label40.TabIndex = 5
        Me.Label40.Text = "Parameter:"
        '
        'txtCmdParValue
        '
        Me.txtCmdParValue.Location = New System.Drawing.Point(78, 345)
        Me.txtCmdParValue.MaxLength = 16
        Me.txtCmdParValue.Name = "txtCmdParValue"
        Me.txtCmdParValue.Size = New System.Drawing.Size(157, 20)
        Me.txtCmdParValue.TabIndex = 11
        '
        'ContextMenuStripPolygons
        '
        Me.ContextMenuStripPolygons.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuPolygonAdd, Me.cmnuClearPolygons})
        Me.ContextMenuStripPolygons.Name = "ContextMenuStripPolygons"
        Me.ContextMenuStripPolygons.Size = New System.Drawing.Size(154, 48)
        '
        'cmnuPolygonAdd
        '
        Me.cmnuPolygonAdd.Image = CType(resources.GetObject("cmnuPolygonAdd.Image"), System.Drawing.Image)
        Me.cmnuPolygonAdd.Name = "cmnuPolygonAdd"
        Me.cmnuPolygonAdd.Size = New System.Drawing.Size(153, 22)
        Me.cmnuPolygonAdd.Text = "Polygon add"
        '
        'cmnuClearPolygons
        '
        Me.cmnuClearPolygons.Image = CType(resources.GetObject("cmnuClearPolygons.Image"), System.Drawing.Image)
        Me.cmnuClearPolygons.Name = "cmnuClearPolygons"
        Me.cmnuClearPolygons.Size = New System.Drawing.Size(153, 22)
        Me.cmnuClearPolygons.Text = "Clear polygons"
        '
        'panelStats
        '
        Me.panelStats.AssociatedSplitter = Me.Splitter2
        Me.panelStats.BackColor = System.Drawing.Color.Transparent
        Me.panelStats.CaptionFont = New System.Drawing.Font("Segoe UI", 11.75!, System.Drawing.FontStyle.Bold)
        Me.panelStats.CaptionHeight = 20
        Me.panelStats.Controls.Add(Me.TabControl1)
        Me.panelStats.CustomColors.BorderColor = System.Drawing.Color.FromArgb(CType(CType(184, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.panelStats.CustomColors.CaptionCloseIcon = System.Drawing.SystemColors.ControlText
        Me.panelStats.CustomColors.CaptionExpandIcon = System.Drawing.SystemColors.ControlText
        Me.panelStats.CustomColors.CaptionGradientBegin = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.panelStats.CustomColors.CaptionGradientEnd = System.Drawing.SystemColors.ButtonFace
        Me.panelStats.CustomColors.CaptionGradientMiddle = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.panelStats.CustomColors.CaptionSelectedGradientBegin = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panelStats.CustomColors.CaptionSelectedGradientEnd = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panelStats.CustomColors.CaptionText = System.Drawing.SystemColors.ControlText
        Me.panelStats.CustomColors.CollapsedCaptionText = System.Drawing.SystemColors.ControlText
        Me.panelStats.CustomColors.ContentGradientBegin = System.Drawing.SystemColors.ButtonFace
        Me.panelStats.CustomColors.ContentGradientEnd = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.panelStats.CustomColors.InnerBorderColor = System.Drawing.SystemColors.Window
        Me.panelStats.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panelStats.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panelStats.Image = Nothing
        Me.panelStats.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.panelStats.Location = New System.Drawing.Point(260, 472)
        Me.panelStats.MinimumSize = New System.Drawing.Size(20, 20)
        Me.panelStats.Name = "panelStats"
        Me.panelStats.PanelStyle = BSE.Windows.Forms.PanelStyle.Office2007
        Me.panelStats.ShowExpandIcon = True
        Me.panelStats.Size = New System.Drawing.Size(748, 180)
        Me.panelStats.TabIndex = 5
        Me.panelStats.Text = "Stats"
        Me.panelStats.ToolTipTextCloseIcon = Nothing
        Me.panelStats.ToolTipTextExpandIconPanelCollapsed = Nothing
        Me.panelStats.ToolTipTextExpandIconPanelExpanded = Nothing
        '
        'Splitter2
        '
        Me.Splitter2.BackColor = System.Drawing.Color.Transparent
        Me.Splitter2.Cursor = System.Windows.Forms.Cursors.HSplit
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter2.Location = New System.Drawing.Point(2, 470)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(746, 2)
        Me.Splitter2.TabIndex = 4
        Me.Splitter2.TabStop = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPageCommands)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(1, 21)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(746, 158)
        Me.TabControl1.TabIndex = 16
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.PictureBox4)
        Me.TabPage1.Controls.Add(Me.lblEmail)
        Me.TabPage1.Controls.Add(Me.lblPhone)
        Me.TabPage1.Controls.Add(Me.lblCountry)
        Me.TabPage1.Controls.Add(Me.lblCity)
        Me.TabPage1.Controls.Add(Me.lblAddress)
        Me.TabPage1.Controls.Add(Me.lblCompany)
        Me.TabPage1.Controls.Add(Me.lblLastName)
        Me.TabPage1.Controls.Add(Me.lblFirstName)
        Me.TabPage1.Controls.Add(Me.lblDisplayName)
        Me.TabPage1.Controls.Add(Me.Label20)
        Me.TabPage1.Controls.Add(Me.Label19)
        Me.TabPage1.Controls.Add(Me.Label18)
        Me.TabPage1.Controls.Add(Me.Label17)
        Me.TabPage1.Controls.Add(Me.Label16)
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Controls.Add(Me.Label14)
        Me.TabPage1.Controls.Add(Me.Label13)
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(738, 132)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Contact info"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(2, 2)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox4.TabIndex = 34
        Me.PictureBox4.TabStop = False
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.Location = New System.Drawing.Point(593, 74)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(16, 13)
        Me.lblEmail.TabIndex = 33
        Me.lblEmail.Text = "..."
        '
        'lblPhone
        '
        Me.lblPhone.AutoSize = True
        Me.lblPhone.Location = New System.Drawing.Point(593, 44)
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.Size = New System.Drawing.Size(16, 13)
        Me.lblPhone.TabIndex = 32
        Me.lblPhone.Text = "..."
        '
        'lblCountry
        '
        Me.lblCountry.AutoSize = True
        Me.lblCountry.Location = New System.Drawing.Point(332, 105)
        Me.lblCountry.Name = "lblCountry"
        Me.lblCountry.Size = New System.Drawing.Size(16, 13)
        Me.lblCountry.TabIndex = 31
        Me.lblCountry.Text = "..."
        '
        'lblCity
        '
        Me.lblCity.AutoSize = True
        Me.lblCity.Location = New System.Drawing.Point(332, 74)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(16, 13)
        Me.lblCity.TabIndex = 30
        Me.lblCity.Text = "..."
        '
        'lblAddress
        '
        Me.lblAddress.AutoSize = True
        Me.lblAddress.Location = New System.Drawing.Point(332, 44)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(16, 13)
        Me.lblAddress.TabIndex = 29
        Me.lblAddress.Text = "..."
        '
        'lblCompany
        '
        Me.lblCompany.AutoSize = True
        Me.lblCompany.Location = New System.Drawing.Point(131, 105)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(16, 13)
        Me.lblCompany.TabIndex = 28
        Me.lblCompany.Text = "..."
        '
        'lblLastName
        '
        Me.lblLastName.AutoSize = True
        Me.lblLastName.Location = New System.Drawing.Point(132, 74)
        Me.lblLastName.Name = "lblLastName"
        Me.lblLastName.Size = New System.Drawing.Size(16, 13)
        Me.lblLastName.TabIndex = 27
        Me.lblLastName.Text = "..."
        '
        'lblFirstName
        '
        Me.lblFirstName.AutoSize = True
        Me.lblFirstName.Location = New System.Drawing.Point(131, 44)
        Me.lblFirstName.Name = "lblFirstName"
        Me.lblFirstName.Size = New System.Drawing.Size(16, 13)
        Me.lblFirstName.TabIndex = 26
        Me.lblFirstName.Text = "..."
        '
        'lblDisplayName
        '
        Me.lblDisplayName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblDisplayName.Location = New System.Drawing.Point(131, 9)
        Me.lblDisplayName.Name = "lblDisplayName"
        Me.lblDisplayName.Size = New System.Drawing.Size(597, 20)
        Me.lblDisplayName.TabIndex = 25
        Me.lblDisplayName.Text = "..."
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(297, 74)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(27, 13)
        Me.Label20.TabIndex = 24
        Me.Label20.Text = "City:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(66, 74)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(59, 13)
        Me.Label19.TabIndex = 23
        Me.Label19.Text = "Last name:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(278, 44)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(48, 13)
        Me.Label18.TabIndex = 22
        Me.Label18.Text = "Address:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(546, 44)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(41, 13)
        Me.Label17.TabIndex = 21
        Me.Label17.Text = "Phone:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(552, 74)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(35, 13)
        Me.Label16.TabIndex = 20
        Me.Label16.Text = "Email:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(280, 104)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(46, 13)
        Me.Label15.TabIndex = 19
        Me.Label15.Text = "Country:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(71, 104)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(54, 13)
        Me.Label14.TabIndex = 18
        Me.Label14.Text = "Company:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(67, 44)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(58, 13)
        Me.Label13.TabIndex = 17
        Me.Label13.Text = "First name:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(52, 14)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(73, 13)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "Display name:"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.lblDeviceType)
        Me.TabPage3.Controls.Add(Me.lblDeviceIMEI)
        Me.TabPage3.Controls.Add(Me.Label43)
        Me.TabPage3.Controls.Add(Me.txtInfo)
        Me.TabPage3.Controls.Add(Me.Label33)
        Me.TabPage3.Controls.Add(Me.lblLastTimeActive)
        Me.TabPage3.Controls.Add(Me.Label22)
        Me.TabPage3.Controls.Add(Me.lblDeviceSIM)
        Me.TabPage3.Controls.Add(Me.lblDeviceIP)
        Me.TabPage3.Controls.Add(Me.Label26)
        Me.TabPage3.Controls.Add(Me.Label25)
        Me.TabPage3.Controls.Add(Me.Label24)
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Controls.Add(Me.lblRouteDistance)
        Me.TabPage3.Controls.Add(Me.lblStatsCurrLocation)
        Me.TabPage3.Controls.Add(Me.lblStatsAvgSpeed)
        Me.TabPage3.Controls.Add(Me.Label8)
        Me.TabPage3.Controls.Add(Me.lblStatsMaxSpeed)
        Me.TabPage3.Controls.Add(Me.Label9)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.btnIPrefresh)
        Me.TabPage3.Controls.Add(Me.PictureBox5)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(738, 132)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Device info"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'lblDeviceType
        '
        Me.lblDeviceType.AutoSize = True
        Me.lblDeviceType.Location = New System.Drawing.Point(125, 15)
        Me.lblDeviceType.Name = "lblDeviceType"
        Me.lblDeviceType.Size = New System.Drawing.Size(16, 13)
        Me.lblDeviceType.TabIndex = 38
        Me.lblDeviceType.Text = "..."
        '
        'lblDeviceIMEI
        '
        Me.lblDeviceIMEI.AutoSize = True
        Me.lblDeviceIMEI.Location = New System.Drawing.Point(125, 59)
        Me.lblDeviceIMEI.Name = "lblDeviceIMEI"
        Me.lblDeviceIMEI.Size = New System.Drawing.Size(16, 13)
        Me.lblDeviceIMEI.TabIndex = 37
        Me.lblDeviceIMEI.Text = "..."
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(50, 59)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(69, 13)
        Me.Label43.TabIndex = 36
        Me.Label43.Text = "Device IMEI:"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtInfo
        '
        Me.txtInfo.BackColor = System.Drawing.Color.White
        Me.txtInfo.Location = New System.Drawing.Point(546, 61)
        Me.txtInfo.Multiline = True
        Me.txtInfo.Name = "txtInfo"
        Me.txtInfo.ReadOnly = True
        Me.txtInfo.Size = New System.Drawing.Size(166, 60)
        Me.txtInfo.TabIndex = 33
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(543, 45)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(28, 13)
        Me.Label33.TabIndex = 32
        Me.Label33.Text = "Info:"
        '
        'lblLastTimeActive
        '
        Me.lblLastTimeActive.AutoSize = True
        Me.lblLastTimeActive.Location = New System.Drawing.Point(125, 103)
        Me.lblLastTimeActive.Name = "lblLastTimeActive"
        Me.lblLastTimeActive.Size = New System.Drawing.Size(16, 13)
        Me.lblLastTimeActive.TabIndex = 31
        Me.lblLastTimeActive.Text = "..."
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(34, 103)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(84, 13)
        Me.Label22.TabIndex = 30
        Me.Label22.Text = "Last time active:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDeviceSIM
        '
        Me.lblDeviceSIM.AutoSize = True
        Me.lblDeviceSIM.Location = New System.Drawing.Point(125, 81)
        Me.lblDeviceSIM.Name = "lblDeviceSIM"
        Me.lblDeviceSIM.Size = New System.Drawing.Size(16, 13)
        Me.lblDeviceSIM.TabIndex = 29
        Me.lblDeviceSIM.Text = "..."
        '
        'lblDeviceIP
        '
        Me.lblDeviceIP.AutoSize = True
        Me.lblDeviceIP.Location = New System.Drawing.Point(125, 37)
        Me.lblDeviceIP.Name = "lblDeviceIP"
        Me.lblDeviceIP.Size = New System.Drawing.Size(16, 13)
        Me.lblDeviceIP.TabIndex = 28
        Me.lblDeviceIP.Text = "..."
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(52, 81)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(66, 13)
        Me.Label26.TabIndex = 26
        Me.Label26.Text = "Device SIM:"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(62, 37)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(57, 13)
        Me.Label25.TabIndex = 25
        Me.Label25.Text = "Device IP:"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(52, 15)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(67, 13)
        Me.Label24.TabIndex = 24
        Me.Label24.Text = "Device type:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label11.Location = New System.Drawing.Point(365, 15)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(84, 13)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "Current location:"
        '
        'lblRouteDistance
        '
        Me.lblRouteDistance.Location = New System.Drawing.Point(458, 101)
        Me.lblRouteDistance.Name = "lblRouteDistance"
        Me.lblRouteDistance.Size = New System.Drawing.Size(46, 20)
        Me.lblRouteDistance.TabIndex = 21
        Me.lblRouteDistance.Text = "0"
        Me.lblRouteDistance.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblStatsCurrLocation
        '
        Me.lblStatsCurrLocation.Location = New System.Drawing.Point(455, 11)
        Me.lblStatsCurrLocation.Name = "lblStatsCurrLocation"
        Me.lblStatsCurrLocation.Size = New System.Drawing.Size(257, 20)
        Me.lblStatsCurrLocation.TabIndex = 23
        Me.lblStatsCurrLocation.Text = "..."
        Me.lblStatsCurrLocation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatsAvgSpeed
        '
        Me.lblStatsAvgSpeed.Location = New System.Drawing.Point(458, 71)
        Me.lblStatsAvgSpeed.Name = "lblStatsAvgSpeed"
        Me.lblStatsAvgSpeed.Size = New System.Drawing.Size(46, 20)
        Me.lblStatsAvgSpeed.TabIndex = 20
        Me.lblStatsAvgSpeed.Text = "0"
        Me.lblStatsAvgSpeed.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(353, 45)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Max speed (km/h):"
        '
        'lblStatsMaxSpeed
        '
        Me.lblStatsMaxSpeed.Location = New System.Drawing.Point(455, 41)
        Me.lblStatsMaxSpeed.Name = "lblStatsMaxSpeed"
        Me.lblStatsMaxSpeed.Size = New System.Drawing.Size(49, 20)
        Me.lblStatsMaxSpeed.TabIndex = 19
        Me.lblStatsMaxSpeed.Text = "0"
        Me.lblStatsMaxSpeed.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(354, 75)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(95, 13)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Avg speed (km/h):"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(387, 105)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(62, 13)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Route (km):"
        '
        'btnIPrefresh
        '
        Me.btnIPrefresh.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnIPrefresh.FlatAppearance.BorderSize = 0
        Me.btnIPrefresh.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnIPrefresh.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnIPrefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnIPrefresh.Image = CType(resources.GetObject("btnIPrefresh.Image"), System.Drawing.Image)
        Me.btnIPrefresh.Location = New System.Drawing.Point(147, 35)
        Me.btnIPrefresh.Name = "btnIPrefresh"
        Me.btnIPrefresh.Size = New System.Drawing.Size(16, 16)
        Me.btnIPrefresh.TabIndex = 35
        Me.ToolTip1.SetToolTip(Me.btnIPrefresh, "Update your device IP address with " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the latest one received from log.")
        Me.btnIPrefresh.UseVisualStyleBackColor = True
        Me.btnIPrefresh.Visible = False
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(2, 2)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox5.TabIndex = 34
        Me.PictureBox5.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.zgStats)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(738, 132)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Graph"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'zgStats
        '
        Me.zgStats.Dock = System.Windows.Forms.DockStyle.Fill
        Me.zgStats.EditButtons = System.Windows.Forms.MouseButtons.Left
        Me.zgStats.EditModifierKeys = System.Windows.Forms.Keys.None
        Me.zgStats.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.zgStats.LinkModifierKeys = System.Windows.Forms.Keys.None
        Me.zgStats.Location = New System.Drawing.Point(3, 3)
        Me.zgStats.Name = "zgStats"
        Me.zgStats.PanModifierKeys = System.Windows.Forms.Keys.Shift
        Me.zgStats.ScrollGrace = 0.0R
        Me.zgStats.ScrollMaxX = 0.0R
        Me.zgStats.ScrollMaxY = 0.0R
        Me.zgStats.ScrollMaxY2 = 0.0R
        Me.zgStats.ScrollMinX = 0.0R
        Me.zgStats.ScrollMinY = 0.0R
        Me.zgStats.ScrollMinY2 = 0.0R
        Me.zgStats.Size = New System.Drawing.Size(732, 126)
        Me.zgStats.TabIndex = 4
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.PictureBox6)
        Me.TabPage4.Controls.Add(Me.chkPlayerBearing)
        Me.TabPage4.Controls.Add(Me.GroupBox3)
        Me.TabPage4.Controls.Add(Me.lblPlayerHeading)
        Me.TabPage4.Controls.Add(Me.Label32)
        Me.TabPage4.Controls.Add(Me.lblPlayerAlt)
        Me.TabPage4.Controls.Add(Me.lblPlayerLng)
        Me.TabPage4.Controls.Add(Me.lblPlayerLat)
        Me.TabPage4.Controls.Add(Me.Label31)
        Me.TabPage4.Controls.Add(Me.Label30)
        Me.TabPage4.Controls.Add(Me.Label29)
        Me.TabPage4.Controls.Add(Me.Label28)
        Me.TabPage4.Controls.Add(Me.Label27)
        Me.TabPage4.Controls.Add(Me.lblPlayerSpeed)
        Me.TabPage4.Controls.Add(Me.lblPlayerDateTime)
        Me.TabPage4.Controls.Add(Me.TrackBarPlayer)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(738, 132)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Player"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(2, 2)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox6.TabIndex = 17
        Me.PictureBox6.TabStop = False
        '
        'chkPlayerBearing
        '
        Me.chkPlayerBearing.AutoSize = True
        Me.chkPlayerBearing.Location = New System.Drawing.Point(630, 30)
        Me.chkPlayerBearing.Name = "chkPlayerBearing"
        Me.chkPlayerBearing.Size = New System.Drawing.Size(62, 17)
        Me.chkPlayerBearing.TabIndex = 16
        Me.chkPlayerBearing.Text = "Bearing"
        Me.chkPlayerBearing.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnPlayerPlay)
        Me.GroupBox3.Controls.Add(Me.btnPlayerPrevious)
        Me.GroupBox3.Controls.Add(Me.btnPlayerNext)
        Me.GroupBox3.Controls.Add(Me.btnPlayerStart)
        Me.GroupBox3.Controls.Add(Me.btnPlayerEnd)
        Me.GroupBox3.Controls.Add(Me.btnPlayerStop)
        Me.GroupBox3.Controls.Add(Me.TrackBarPlaySpeed)
        Me.GroupBox3.Location = New System.Drawing.Point(466, 23)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(158, 57)
        Me.GroupBox3.TabIndex = 15
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Commands"
        '
        'btnPlayerPlay
        '
        Me.btnPlayerPlay.BackgroundImage = CType(resources.GetObject("btnPlayerPlay.BackgroundImage"), System.Drawing.Image)
        Me.btnPlayerPlay.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnPlayerPlay.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPlayerPlay.FlatAppearance.BorderSize = 0
        Me.btnPlayerPlay.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.btnPlayerPlay.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.btnPlayerPlay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPlayerPlay.Location = New System.Drawing.Point(66, 16)
        Me.btnPlayerPlay.Name = "btnPlayerPlay"
        Me.btnPlayerPlay.Size = New System.Drawing.Size(24, 24)
        Me.btnPlayerPlay.TabIndex = 14
        Me.btnPlayerPlay.UseVisualStyleBackColor = True
        '
        'btnPlayerPrevious
        '
        Me.btnPlayerPrevious.BackgroundImage = CType(resources.GetObject("btnPlayerPrevious.BackgroundImage"), System.Drawing.Image)
        Me.btnPlayerPrevious.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnPlayerPrevious.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPlayerPrevious.FlatAppearance.BorderSize = 0
        Me.btnPlayerPrevious.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.btnPlayerPrevious.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.btnPlayerPrevious.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPlayerPrevious.Location = New System.Drawing.Point(36, 16)
        Me.btnPlayerPrevious.Name = "btnPlayerPrevious"
        Me.btnPlayerPrevious.Size = New System.Drawing.Size(24, 24)
        Me.btnPlayerPrevious.TabIndex = 19
        Me.btnPlayerPrevious.UseVisualStyleBackColor = True
        '
        'btnPlayerNext
        '
        Me.btnPlayerNext.BackgroundImage = CType(resources.GetObject("btnPlayerNext.BackgroundImage"), System.Drawing.Image)
        Me.btnPlayerNext.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnPlayerNext.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPlayerNext.FlatAppearance.BorderSize = 0
        Me.btnPlayerNext.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.btnPlayerNext.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.btnPlayerNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPlayerNext.Location = New System.Drawing.Point(96, 15)
        Me.btnPlayerNext.Name = "btnPlayerNext"
        Me.btnPlayerNext.Size = New System.Drawing.Size(24, 24)
        Me.btnPlayerNext.TabIndex = 18
        Me.btnPlayerNext.UseVisualStyleBackColor = True
        '
        'btnPlayerStart
        '
        Me.btnPlayerStart.BackgroundImage = CType(resources.GetObject("btnPlayerStart.BackgroundImage"), System.Drawing.Image)
        Me.btnPlayerStart.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnPlayerStart.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPlayerStart.FlatAppearance.BorderSize = 0
        Me.btnPlayerStart.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.btnPlayerStart.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.btnPlayerStart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPlayerStart.Location = New System.Drawing.Point(6, 16)
        Me.btnPlayerStart.Name = "btnPlayerStart"
        Me.btnPlayerStart.Size = New System.Drawing.Size(24, 24)
        Me.btnPlayerStart.TabIndex = 17
        Me.btnPlayerStart.UseVisualStyleBackColor = True
        '
        'btnPlayerEnd
        '
        Me.btnPlayerEnd.BackgroundImage = CType(resources.GetObject("btnPlayerEnd.BackgroundImage"), System.Drawing.Image)
        Me.btnPlayerEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnPlayerEnd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPlayerEnd.FlatAppearance.BorderSize = 0
        Me.btnPlayerEnd.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.btnPlayerEnd.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.btnPlayerEnd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPlayerEnd.Location = New System.Drawing.Point(126, 15)
        Me.btnPlayerEnd.Name = "btnPlayerEnd"
        Me.btnPlayerEnd.Size = New System.Drawing.Size(24, 24)
        Me.btnPlayerEnd.TabIndex = 16
        Me.btnPlayerEnd.UseVisualStyleBackColor = True
        '
        'btnPlayerStop
        '
        Me.btnPlayerStop.BackgroundImage = CType(resources.GetObject("btnPlayerStop.BackgroundImage"), System.Drawing.Image)
        Me.btnPlayerStop.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnPlayerStop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPlayerStop.FlatAppearance.BorderSize = 0
        Me.btnPlayerStop.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.btnPlayerStop.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.btnPlayerStop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPlayerStop.Location = New System.Drawing.Point(66, 16)
        Me.btnPlayerStop.Name = "btnPlayerStop"
        Me.btnPlayerStop.Size = New System.Drawing.Size(24, 24)
        Me.btnPlayerStop.TabIndex = 15
        Me.btnPlayerStop.UseVisualStyleBackColor = True
        Me.btnPlayerStop.Visible = False
        '
        'TrackBarPlaySpeed
        '
        Me.TrackBarPlaySpeed.AutoSize = False
        Me.TrackBarPlaySpeed.BackColor = System.Drawing.Color.White
        Me.TrackBarPlaySpeed.Location = New System.Drawing.Point(55, 40)
        Me.TrackBarPlaySpeed.Maximum = 5
        Me.TrackBarPlaySpeed.Minimum = 1
        Me.TrackBarPlaySpeed.Name = "TrackBarPlaySpeed"
        Me.TrackBarPlaySpeed.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TrackBarPlaySpeed.RightToLeftLayout = True
        Me.TrackBarPlaySpeed.Size = New System.Drawing.Size(46, 15)
        Me.TrackBarPlaySpeed.TabIndex = 16
        Me.TrackBarPlaySpeed.TickStyle = System.Windows.Forms.TickStyle.None
        Me.TrackBarPlaySpeed.Value = 3
        '
        'lblPlayerHeading
        '
        Me.lblPlayerHeading.AutoSize = True
        Me.lblPlayerHeading.Location = New System.Drawing.Point(113, 56)
        Me.lblPlayerHeading.Name = "lblPlayerHeading"
        Me.lblPlayerHeading.Size = New System.Drawing.Size(13, 13)
        Me.lblPlayerHeading.TabIndex = 12
        Me.lblPlayerHeading.Text = "?"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(57, 56)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(50, 13)
        Me.Label32.TabIndex = 11
        Me.Label32.Text = "Heading:"
        '
        'lblPlayerAlt
        '
        Me.lblPlayerAlt.AutoSize = True
        Me.lblPlayerAlt.Location = New System.Drawing.Point(319, 56)
        Me.lblPlayerAlt.Name = "lblPlayerAlt"
        Me.lblPlayerAlt.Size = New System.Drawing.Size(16, 13)
        Me.lblPlayerAlt.TabIndex = 10
        Me.lblPlayerAlt.Text = "..."
        '
        'lblPlayerLng
        '
        Me.lblPlayerLng.AutoSize = True
        Me.lblPlayerLng.Location = New System.Drawing.Point(319, 34)
        Me.lblPlayerLng.Name = "lblPlayerLng"
        Me.lblPlayerLng.Size = New System.Drawing.Size(16, 13)
        Me.lblPlayerLng.TabIndex = 9
        Me.lblPlayerLng.Text = "..."
        '
        'lblPlayerLat
        '
        Me.lblPlayerLat.AutoSize = True
        Me.lblPlayerLat.Location = New System.Drawing.Point(319, 12)
        Me.lblPlayerLat.Name = "lblPlayerLat"
        Me.lblPlayerLat.Size = New System.Drawing.Size(16, 13)
        Me.lblPlayerLat.TabIndex = 8
        Me.lblPlayerLat.Text = "..."
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(268, 56)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(45, 13)
        Me.Label31.TabIndex = 7
        Me.Label31.Text = "Altitude:"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(256, 34)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(57, 13)
        Me.Label30.TabIndex = 6
        Me.Label30.Text = "Longitude:"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(265, 12)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(48, 13)
        Me.Label29.TabIndex = 5
        Me.Label29.Text = "Latitude:"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(66, 34)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(41, 13)
        Me.Label28.TabIndex = 4
        Me.Label28.Text = "Speed:"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(74, 12)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(33, 13)
        Me.Label27.TabIndex = 3
        Me.Label27.Text = "Date:"
        '
        'lblPlayerSpeed
        '
        Me.lblPlayerSpeed.AutoSize = True
        Me.lblPlayerSpeed.Location = New System.Drawing.Point(113, 34)
        Me.lblPlayerSpeed.Name = "lblPlayerSpeed"
        Me.lblPlayerSpeed.Size = New System.Drawing.Size(41, 13)
        Me.lblPlayerSpeed.TabIndex = 2
        Me.lblPlayerSpeed.Text = "0 km/h"
        '
        'lblPlayerDateTime
        '
        Me.lblPlayerDateTime.AutoSize = True
        Me.lblPlayerDateTime.Location = New System.Drawing.Point(113, 12)
        Me.lblPlayerDateTime.Name = "lblPlayerDateTime"
        Me.lblPlayerDateTime.Size = New System.Drawing.Size(16, 13)
        Me.lblPlayerDateTime.TabIndex = 1
        Me.lblPlayerDateTime.Text = "..."
        '
        'TrackBarPlayer
        '
        Me.TrackBarPlayer.AutoSize = False
        Me.TrackBarPlayer.BackColor = System.Drawing.Color.White
        Me.TrackBarPlayer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TrackBarPlayer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TrackBarPlayer.Location = New System.Drawing.Point(3, 98)
        Me.TrackBarPlayer.Maximum = 1
        Me.TrackBarPlayer.Minimum = 1
        Me.TrackBarPlayer.Name = "TrackBarPlayer"
        Me.TrackBarPlayer.Size = New System.Drawing.Size(732, 31)
        Me.TrackBarPlayer.TabIndex = 0
        Me.TrackBarPlayer.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.TrackBarPlayer.Value = 1
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Compas1)
        Me.TabPage5.Controls.Add(Me.Label37)
        Me.TabPage5.Controls.Add(Me.Label36)
        Me.TabPage5.Controls.Add(Me.Sensors1)
        Me.TabPage5.Controls.Add(Me.SpeedoMeter1)
        Me.TabPage5.Controls.Add(Me.GsMsignal1)
        Me.TabPage5.Controls.Add(Me.GpSsignal1)
        Me.TabPage5.Controls.Add(Me.BatteryLevel1)
        Me.TabPage5.Controls.Add(Me.FuelLevel1)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(738, 132)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Indicators"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Compas1
        '
        Me.Compas1.Altitude = 0
        Me.Compas1.Heading = 0
        Me.Compas1.Location = New System.Drawing.Point(6, 4)
        Me.Compas1.Name = "Compas1"
        Me.Compas1.Size = New System.Drawing.Size(70, 70)
        Me.Compas1.TabIndex = 7
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label37.Location = New System.Drawing.Point(280, 45)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(53, 12)
        Me.Label37.TabIndex = 6
        Me.Label37.Text = "GSM signal"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label36.Location = New System.Drawing.Point(355, 45)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(50, 12)
        Me.Label36.TabIndex = 5
        Me.Label36.Text = "GPS signal"
        '
        'Sensors1
        '
        Me.Sensors1.AD3 = CType(-1, Short)
        Me.Sensors1.AD3type = CType(0, Short)
        Me.Sensors1.AD4 = CType(-1, Short)
        Me.Sensors1.AD4type = CType(0, Short)
        Me.Sensors1.AD5 = CType(-1, Short)
        Me.Sensors1.AD5type = CType(0, Short)
        Me.Sensors1.AD6 = CType(-1, Short)
        Me.Sensors1.AD6type = CType(0, Short)
        Me.Sensors1.AD7 = CType(-1, Short)
        Me.Sensors1.AD7type = CType(0, Short)
        Me.Sensors1.AD8 = CType(-1, Short)
        Me.Sensors1.AD8type = CType(0, Short)
        Me.Sensors1.BackColor = System.Drawing.Color.White
        Me.Sensors1.Battery = CType(0, Short)
        Me.Sensors1.Engine = CType(-1, Short)
        Me.Sensors1.Geofence = CType(0, Short)
        Me.Sensors1.GpsAntennaCut = CType(0, Short)
        Me.Sensors1.Heading_Change = CType(0, Short)
        Me.Sensors1.Location = New System.Drawing.Point(492, 0)
        Me.Sensors1.Movement = CType(0, Short)
        Me.Sensors1.Name = "Sensors1"
        Me.Sensors1.PowerCut = CType(0, Short)
        Me.Sensors1.Size = New System.Drawing.Size(242, 133)
        Me.Sensors1.SOS = CType(-1, Short)
        Me.Sensors1.Speeding = CType(0, Short)
        Me.Sensors1.TabIndex = 14
        '
        'SpeedoMeter1
        '
        Me.SpeedoMeter1.BackColor = System.Drawing.Color.White
        Me.SpeedoMeter1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.SpeedoMeter1.ForeColor = System.Drawing.Color.Black
        Me.SpeedoMeter1.Location = New System.Drawing.Point(65, 4)
        Me.SpeedoMeter1.Name = "SpeedoMeter1"
        Me.SpeedoMeter1.ScaleBackground = System.Drawing.Color.White
        Me.SpeedoMeter1.ScaleNeedleColor = System.Drawing.Color.Chocolate
        Me.SpeedoMeter1.ScaleTickColor = System.Drawing.Color.Black
        Me.SpeedoMeter1.Size = New System.Drawing.Size(206, 126)
        Me.SpeedoMeter1.TabIndex = 10
        Me.SpeedoMeter1.Text = "SpeedoMeter1"
        Me.SpeedoMeter1.Value = 0
        '
        'GsMsignal1
        '
        Me.GsMsignal1.BackColor = System.Drawing.Color.White
        Me.GsMsignal1.BackgroundImage = CType(resources.GetObject("GsMsignal1.BackgroundImage"), System.Drawing.Image)
        Me.GsMsignal1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.GsMsignal1.Level = CType(0, Short)
        Me.GsMsignal1.Location = New System.Drawing.Point(280, 6)
        Me.GsMsignal1.Name = "GsMsignal1"
        Me.GsMsignal1.Size = New System.Drawing.Size(53, 40)
        Me.GsMsignal1.TabIndex = 9
        '
        'GpSsignal1
        '
        Me.GpSsignal1.BackColor = System.Drawing.Color.White
        Me.GpSsignal1.BackgroundImage = CType(resources.GetObject("GpSsignal1.BackgroundImage"), System.Drawing.Image)
        Me.GpSsignal1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.GpSsignal1.Level = New Decimal(New Integer() {25, 0, 0, 0})
        Me.GpSsignal1.Location = New System.Drawing.Point(351, 6)
        Me.GpSsignal1.Name = "GpSsignal1"
        Me.GpSsignal1.Size = New System.Drawing.Size(53, 40)
        Me.GpSsignal1.TabIndex = 8
        '
        'BatteryLevel1
        '
        Me.BatteryLevel1.BackColor = System.Drawing.Color.Transparent
        Me.BatteryLevel1.BackgroundImage = CType(resources.GetObject("BatteryLevel1.BackgroundImage"), System.Drawing.Image)
        Me.BatteryLevel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BatteryLevel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BatteryLevel1.Level = New Decimal(New Integer() {0, 0, 0, 0})
        Me.BatteryLevel1.Location = New System.Drawing.Point(433, 10)
        Me.BatteryLevel1.Margin = New System.Windows.Forms.Padding(4)
        Me.BatteryLevel1.MAXlevel = 12
        Me.BatteryLevel1.Name = "BatteryLevel1"
        Me.BatteryLevel1.Size = New System.Drawing.Size(28, 118)
        Me.BatteryLevel1.TabIndex = 13
        '
        'FuelLevel1
        '
        Me.FuelLevel1.BackColor = System.Drawing.Color.Transparent
        Me.FuelLevel1.BackgroundImage = CType(resources.GetObject("FuelLevel1.BackgroundImage"), System.Drawing.Image)
        Me.FuelLevel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.FuelLevel1.Capacity = 50
        Me.FuelLevel1.Level = 0
        Me.FuelLevel1.Location = New System.Drawing.Point(287, 63)
        Me.FuelLevel1.Name = "FuelLevel1"
        Me.FuelLevel1.Size = New System.Drawing.Size(117, 65)
        Me.FuelLevel1.TabIndex = 11
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.lvwAlarms)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(738, 132)
        Me.TabPage6.TabIndex = 6
        Me.TabPage6.Text = "Alarms"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'lvwAlarms
        '
        Me.lvwAlarms.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvwAlarms.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwAlarms.FullRowSelect = True
        Me.lvwAlarms.GridLines = True
        Me.lvwAlarms.HideSelection = False
        Me.lvwAlarms.Location = New System.Drawing.Point(0, 0)
        Me.lvwAlarms.Name = "lvwAlarms"
        Me.lvwAlarms.Size = New System.Drawing.Size(738, 132)
        Me.lvwAlarms.TabIndex = 0
        Me.lvwAlarms.UseCompatibleStateImageBehavior = False
        Me.lvwAlarms.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Date"
        Me.ColumnHeader1.Width = 110
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Contact"
        Me.ColumnHeader2.Width = 111
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Alarm"
        Me.ColumnHeader3.Width = 395
        '
        'TabPageCommands
        '
        Me.TabPageCommands.Controls.Add(Me.lstCommandLog)
        Me.TabPageCommands.Location = New System.Drawing.Point(4, 22)
        Me.TabPageCommands.Name = "TabPageCommands"
        Me.TabPageCommands.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageCommands.Size = New System.Drawing.Size(738, 132)
        Me.TabPageCommands.TabIndex = 5
        Me.TabPageCommands.Text = "Log"
        Me.TabPageCommands.UseVisualStyleBackColor = True
        '
        'lstCommandLog
        '
        Me.lstCommandLog.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstCommandLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstCommandLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lstCommandLog.FormattingEnabled = True
        Me.lstCommandLog.Location = New System.Drawing.Point(3, 3)
        Me.lstCommandLog.Name = "lstCommandLog"
        Me.lstCommandLog.Size = New System.Drawing.Size(732, 126)
        Me.lstCommandLog.TabIndex = 3
        '
        'tPlayer
        '
        Me.tPlayer.Interval = 1000
        '
        'ContextMenuStripPOI
        '
        Me.ContextMenuStripPOI.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewPOINameToolStripMenuItem, Me.cmnuPoiAdd, Me.cmnuPoiRemove, Me.ToolStripSeparator19, Me.cmnuPoiPosition, Me.ToolStripSeparator20, Me.cmnuClearPOIs})
        Me.ContextMenuStripPOI.Name = "ContextMenuStripPOI"
        Me.ContextMenuStripPOI.Size = New System.Drawing.Size(157, 126)
        '
        'NewPOINameToolStripMenuItem
        '
        Me.NewPOINameToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuPoiName})
        Me.NewPOINameToolStripMenuItem.Name = "NewPOINameToolStripMenuItem"
        Me.NewPOINameToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.NewPOINameToolStripMenuItem.Text = "New POI name:"
        '
        'cmnuPoiName
        '
        Me.cmnuPoiName.Name = "cmnuPoiName"
        Me.cmnuPoiName.Size = New System.Drawing.Size(100, 23)
        '
        'cmnuPoiAdd
        '
        Me.cmnuPoiAdd.Image = CType(resources.GetObject("cmnuPoiAdd.Image"), System.Drawing.Image)
        Me.cmnuPoiAdd.Name = "cmnuPoiAdd"
        Me.cmnuPoiAdd.Size = New System.Drawing.Size(156, 22)
        Me.cmnuPoiAdd.Text = "POI add"
        '
        'cmnuPoiRemove
        '
        Me.cmnuPoiRemove.Image = CType(resources.GetObject("cmnuPoiRemove.Image"), System.Drawing.Image)
        Me.cmnuPoiRemove.Name = "cmnuPoiRemove"
        Me.cmnuPoiRemove.Size = New System.Drawing.Size(156, 22)
        Me.cmnuPoiRemove.Text = "POI remove"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(153, 6)
        '
        'cmnuPoiPosition
        '
        Me.cmnuPoiPosition.Image = CType(resources.GetObject("cmnuPoiPosition.Image"), System.Drawing.Image)
        Me.cmnuPoiPosition.Name = "cmnuPoiPosition"
        Me.cmnuPoiPosition.Size = New System.Drawing.Size(156, 22)
        Me.cmnuPoiPosition.Text = "POI position"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(153, 6)
        '
        'cmnuClearPOIs
        '
        Me.cmnuClearPOIs.Image = CType(resources.GetObject("cmnuClearPOIs.Image"), System.Drawing.Image)
        Me.cmnuClearPOIs.Name = "cmnuClearPOIs"
        Me.cmnuClearPOIs.Size = New System.Drawing.Size(156, 22)
        Me.cmnuClearPOIs.Text = "Clear POI-s"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Panel1)
        Me.Panel3.Controls.Add(Me.panelStats)
        Me.Panel3.Controls.Add(Me.panelMenu)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 24)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1008, 652)
        Me.Panel3.TabIndex = 8
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Splitter2)
        Me.Panel1.Controls.Add(Me.Splitter1)
        Me.Panel1.Controls.Add(Me.GMapControl1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(260, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(748, 472)
        Me.Panel1.TabIndex = 6
        '
        'ToolTip1
        '
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Public GP"
        '
        'PublicGP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 702)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "PublicGP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Public GP"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenuStripMarker.ResumeLayout(False)
        Me.ContextMenuStripRoute.ResumeLayout(False)
        Me.panelMenu.ResumeLayout(False)
        Me.XPanderPanelList1.ResumeLayout(False)
        Me.XPanderPanelMap.ResumeLayout(False)
        Me.XPanderPanelMap.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.TrackBarZoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XPanderPanelPeriod.ResumeLayout(False)
        Me.XPanderPanelPeriod.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XPanderPanelConnections.ResumeLayout(False)
        Me.XPanderPanelPOI.ResumeLayout(False)
        Me.XPanderPanelCMD.ResumeLayout(False)
        Me.XPanderPanelCMD.PerformLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStripPolygons.ResumeLayout(False)
        Me.panelStats.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.TrackBarPlaySpeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarPlayer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPageCommands.ResumeLayout(False)
        Me.ContextMenuStripPOI.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
