' Declares the designer half of a Windows Forms map window as a Partial class, so these fields
' compile into one PublicGP type together with its other Partial declarations. The WithEvents
' fields cover menus, context menus, tabs, a playback panel, a chart and the status bar. Handles
' clauses can bind to them, and assigning a new control to one moves its handlers from the old
' instance to the new one. The private fields after them hold map overlays, markers, database
' connections, timers and network settings, and each object reference stays Nothing until code
' assigns it.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PublicGP
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend access lets any code in the same assembly reach these controls directly; each field
    ''' is Nothing until assigned, so touching one earlier raises a NullReferenceException.
    ''' </summary>
    Friend WithEvents cmnuRouteEnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnuSetRoute As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuClearRoute As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ContextMenuStrip appears only when it is shown explicitly or attached to a control's
    ''' ContextMenuStrip property; each of its items is declared as a separate WithEvents field so a
    ''' handler can target it.
    ''' </summary>
    Friend WithEvents ContextMenuStripMarker As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuMarkerAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnuClearMarkers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuMarkerRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewMarkerNameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ToolStripTextBox takes free text inside the context menu rather than acting as a clickable
    ''' item, so any name taken from it can be blank or contain arbitrary characters.
    ''' </summary>
    Friend WithEvents cmnuMarkerName As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnuMarkerPosition As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuAvoidHighways As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusRoutes As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' Polygon entries get their own context menu, separate from the marker menu, so each strip
    ''' shows only the actions that fit its target.
    ''' </summary>
    Friend WithEvents ContextMenuStripPolygons As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuPolygonAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuClearPolygons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Text boxes hold strings, so coordinates typed here must be parsed into numbers before use;
    ''' latitude is meaningful only in -90 to 90 and longitude only in -180 to 180.
    ''' </summary>
    Friend WithEvents txtGotoLat As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Radio buttons that share a parent container uncheck each other automatically, so at most one
    ''' of the place or point modes is checked at a time.
    ''' </summary>
    Friend WithEvents rbGotoPlace As System.Windows.Forms.RadioButton
    Friend WithEvents rbGotoPoint As System.Windows.Forms.RadioButton
    Friend WithEvents btnGotoFind As System.Windows.Forms.Button
    Friend WithEvents txtGotoPlace As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtGotoLng As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ContactsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuContactsEditor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusNewConnReq As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuSubscribe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVisitWeb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UserToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLogout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUserNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCheckForUpdates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCurrLon As System.Windows.Forms.TextBox
    Friend WithEvents txtCurrLat As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuViewCentralMarker As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStatsPanel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMainMenuPanel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' ZedGraphControl draws charts from the curves and point lists in its GraphPane; changes to
    ''' the data appear only after the control recalculates its axes and redraws.
    ''' </summary>
    Friend WithEvents zgStats As ZedGraph.ZedGraphControl
    Friend WithEvents cmnuWalking As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRefresh As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ToolStripMenuItem becomes a submenu once it has its own DropDownItems, and the cache
    ''' entries below are separate fields so each can have its own Click handler.
    ''' </summary>
    Friend WithEvents mnuCache As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCacheRouting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCacheGeocoding As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCacheImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCacheExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCacheClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCachePrefetch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblRouteDistance As System.Windows.Forms.Label
    Friend WithEvents lblStatsCurrLocation As System.Windows.Forms.Label
    Friend WithEvents lblStatsAvgSpeed As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblStatsMaxSpeed As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblDisplayName As System.Windows.Forms.Label
    Friend WithEvents lblCompany As System.Windows.Forms.Label
    Friend WithEvents lblLastName As System.Windows.Forms.Label
    Friend WithEvents lblFirstName As System.Windows.Forms.Label
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents lblPhone As System.Windows.Forms.Label
    Friend WithEvents lblCountry As System.Windows.Forms.Label
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents lblDeviceSIM As System.Windows.Forms.Label
    Friend WithEvents lblDeviceIP As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents lblLastTimeActive As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuContactsSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuContactsSelectNone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' TrackBar.Value is an Integer that must stay between Minimum and Maximum, and assigning a
    ''' value outside that range throws ArgumentOutOfRangeException, so any index mapped onto it
    ''' must be clamped first.
    ''' </summary>
    Friend WithEvents TrackBarPlayer As System.Windows.Forms.TrackBar
    Friend WithEvents lblPlayerDateTime As System.Windows.Forms.Label
    Friend WithEvents lblPlayerSpeed As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents lblPlayerAlt As System.Windows.Forms.Label
    Friend WithEvents lblPlayerLng As System.Windows.Forms.Label
    Friend WithEvents lblPlayerLat As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents lblPlayerHeading As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents btnPlayerPlay As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnPlayerStart As System.Windows.Forms.Button
    Friend WithEvents btnPlayerEnd As System.Windows.Forms.Button
    Friend WithEvents btnPlayerStop As System.Windows.Forms.Button
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can update labels and the
    ''' map without Invoke; its Interval is in milliseconds, and setting it below 1 throws.
    ''' </summary>
    Friend WithEvents tPlayer As System.Windows.Forms.Timer
    Friend WithEvents btnPlayerPrevious As System.Windows.Forms.Button
    Friend WithEvents btnPlayerNext As System.Windows.Forms.Button
    ''' <summary>
    ''' A second TrackBar gives another integer value kept inside its own Minimum and Maximum range,
    ''' separate from the position bar above.
    ''' </summary>
    Friend WithEvents TrackBarPlaySpeed As System.Windows.Forms.TrackBar
    ''' <summary>
    ''' XPanderPanel comes from the BSE.Windows.Forms library; it is a collapsible panel declared
    ''' WithEvents like the standard controls.
    ''' </summary>
    Friend WithEvents XPanderPanelPOI As BSE.Windows.Forms.XPanderPanel
    Friend WithEvents XPanderPanelCMD As BSE.Windows.Forms.XPanderPanel
    Friend WithEvents mnuPOI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents POIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPOIEditor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPoiSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPoiSelectNone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPoiLocate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOIs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStripPOI As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NewPOINameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuPoiName As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents cmnuPoiAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuPoiRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnuPoiPosition As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuReportTrackingLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReportSpeedLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReportFull As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImportFromFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImportFromDevice As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Both connections start as Nothing, and a connection must be opened before commands run on
    ''' it; each one holds an unmanaged handle until it is closed or disposed.
    ''' </summary>
    Private connMySQL As MySql.Data.MySqlClient.MySqlConnection
    Private connSQLite As System.Data.SQLite.SQLiteConnection
    ''' <summary>
    ''' A GMapOverlay groups markers, routes and polygons, and its contents are drawn only while the
    ''' overlay belongs to the map control's Overlays collection; separate overlays let one layer be
    ''' cleared without touching the others.
    ''' </summary>
    Private routes As GMap.NET.WindowsForms.GMapOverlay
    Private markers As GMap.NET.WindowsForms.GMapOverlay
    Private objects As GMap.NET.WindowsForms.GMapOverlay
    Private polygons As GMap.NET.WindowsForms.GMapOverlay
    ''' <summary>
    ''' These two marker references point at items held in an overlay, so removing a marker from its
    ''' overlay does not reset the field, which keeps referring to the removed object.
    ''' </summary>
    Private currentMarker As GMap.NET.WindowsForms.GMapMarker
    Private centralMarker As GMap.NET.WindowsForms.GMapMarker
    ''' <summary>
    ''' Declared as an overlay rather than a single route, so this field refers to a whole layer
    ''' that can hold more than one route.
    ''' </summary>
    Private currentRoute As GMap.NET.WindowsForms.GMapOverlay
    ''' <summary>
    ''' Start and end markers are stored apart from the general marker overlay, which lets route
    ''' endpoints be checked for Nothing independently before a route between them is requested.
    ''' </summary>
    Private routeStart As GMap.NET.WindowsForms.GMapMarker
    Private routeEnd As GMap.NET.WindowsForms.GMapMarker
    ''' <summary>
    ''' Holds one GMapPolygon reference, separate from the polygons overlay field, and stays Nothing
    ''' until a polygon is assigned.
    ''' </summary>
    Private currentPolygon As GMap.NET.WindowsForms.GMapPolygon
    ''' <summary>
    ''' Keep current map position if True and wait for user input.
    ''' </summary>
    Private boolMapKeepPosZ As Boolean
    ''' <summary>
    ''' Unlike tPlayer this timer is not WithEvents, so a Handles clause cannot bind to it; its Tick
    ''' must be attached with AddHandler after the timer is created, and it is not in the components
    ''' container.
    ''' </summary>
    Private tGPSupdate As System.Windows.Forms.Timer

    ''' <summary>
    ''' A field of enum type starts at the enum's zero value until it is assigned.
    ''' </summary>
    Private eWorkingType As WorkingType
    ''' <summary>
    ''' An IPEndPoint pairs an address with a port, and its constructor rejects ports outside 0 to
    ''' 65535.
    ''' </summary>
    Private serverIPendpoint As System.Net.IPEndPoint
    ''' <summary>
    ''' Stored as a plain Integer, so nothing here limits it to the valid port range; a value
    ''' outside 0 to 65535 throws ArgumentOutOfRangeException once it is passed to an IPEndPoint.
    ''' </summary>
    Private iLocalPort As Integer
    ''' <summary>
    ''' Int16 holds only -32768 to 32767, so assigning a larger Integer or Long throws
    ''' OverflowException under default overflow checking, and the field starts at 0.
    ''' </summary>
    Private iActiveConnectionID As Int16

End Class
