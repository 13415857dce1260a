''' <summary>
''' Keeps the user's account details and map display preferences in memory and mirrors each one to a
''' fixed settings subkey under the current user's registry hive. The constructor loads every field
''' through its matching fRead function, and each of those falls back to a fixed default when the
''' key or value is absent or cannot be converted. Each property setter stores the new value in its
''' field and then writes it straight back through the matching Writte procedure, so the registry is
''' updated on every assignment. ReReadValues refreshes only the map-related and receiving settings
''' from the registry and leaves the account fields and view flags as they were.
''' </summary>
Public Class clsSettings

#Region "enums"
    ''' <summary>
    ''' Saved in the registry as the integer beside each member, so renumbering a member changes how
    ''' previously saved values load back; for example BingMap is saved as 12.
    ''' </summary>
    Enum eMapType
        GoogleMap = 0
        GoogleSatellite = 1
        GoogleLabels = 2
        GoogleHybrid = 3
        OpenStreetMap = 4
        OpenStreetOsm = 5
        OpenStreetMapSurfer = 6
        OpenStreetMapSurferTerrain = 7
        YahooMap = 8
        YahooSatellite = 9
        YahooLabels = 10
        YahooHybrid = 11
        BingMap = 12
        BingSatellite = 13
        BingHybrid = 14
        ArcGISmap = 15
        ArcGISsatellite = 16
    End Enum

    ''' <summary>
    ''' Saved as 0 or 1 under "Map autoupdate type"; a missing or unreadable value loads as byRoute.
    ''' </summary>
    Enum eMapAutoupdateType
        byRoute = 0
        byMarker = 1
    End Enum

    ''' <summary>
    ''' Saved as 0 to 2 under "Map mode"; a missing or unreadable value loads as Server_Cache rather
    ''' than the first member.
    ''' </summary>
    Enum eMapMode
        Server_only = 0
        Server_Cache = 1
        Cache_only = 2
    End Enum

    ''' <summary>
    ''' Numbering starts at 1, so a stored 0 converts to a value with no named member; a missing or
    ''' unreadable value loads as User.
    ''' </summary>
    Enum eAccountType
        Admin = 1
        User = 2
    End Enum
#End Region

#Region "variables"
    ''' <summary>
    ''' Backing fields are filled by the constructor and afterwards only by the property setters or
    ''' ReReadValues; assigning a field directly skips the registry write.
    ''' </summary>
    Private m_ID As Integer
    Private m_UserName As String
    ''' <summary>
    ''' Held here as plain text; only the registry copy passes through Licensing.Encrypt.
    ''' </summary>
    Private m_Password As String

    Private m_AccountType As eAccountType
    Private m_MapType As eMapType
    Private m_MapMode As eMapMode
    Private m_ViewCentralMarker As Boolean
    Private m_ViewMenuPanel As Boolean
    Private m_ViewStatsPanel As Boolean
    Private m_MapAutoupdateType As eMapAutoupdateType
    Private m_AutomaticReceiving As Boolean
#End Region

#Region "properties"

    Public Property ID() As Integer
        Get
            Return m_ID
        End Get
        Set(ByVal value As Integer)
            m_ID = value
            ' The field is updated before the write, so if the registry write throws, the object
            ' already holds the new value while the registry still holds the old one; every setter
            ' below follows this same order.
            WritteID(value)
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return m_UserName
        End Get
        Set(ByVal value As String)
            m_UserName = value
            WritteUserName(value)
        End Set
    End Property

    Public Property Password() As String
        Get
            Return m_Password
        End Get
        Set(ByVal value As String)
            m_Password = value
            ' The plain text goes to WrittePassword, which encrypts it before storing; the field
            ' keeps the unencrypted value.
            WrittePassword(value)
        End Set
    End Property

    Public Property AccountType() As eAccountType
        Get
            Return m_AccountType
        End Get
        Set(ByVal value As eAccountType)
            m_AccountType = value
            WritteAccountType(value)
        End Set
    End Property

    Public Property MapType() As eMapType
        Get
            Return m_MapType
        End Get
        Set(ByVal value As eMapType)
            m_MapType = value
            WritteMapType(value)
        End Set
    End Property

    Public Property MapMode() As eMapMode
        Get
            Return m_MapMode
        End Get
        Set(ByVal value As eMapMode)
            m_MapMode = value
            WritteMapMode(value)
        End Set
    End Property

    Public Property ViewCentralMarker() As Boolean
        Get
            Return m_ViewCentralMarker
        End Get
        Set(ByVal value As Boolean)
            m_ViewCentralMarker = value
            WritteViewCentralMarker(value)
        End Set
    End Property

    Public Property ViewMenuPanel() As Boolean
        Get
            Return m_ViewMenuPanel
        End Get
        Set(ByVal value As Boolean)
            m_ViewMenuPanel = value
            WritteViewMenuPanel(value)
        End Set
    End Property

    Public Property ViewStatsPanel() As Boolean
        Get
            Return m_ViewStatsPanel
        End Get
        Set(ByVal value As Boolean)
            m_ViewStatsPanel = value
            WritteViewStatsPanel(value)
        End Set
    End Property

    Public Property MapAutoupdateType() As eMapAutoupdateType
        Get
            Return m_MapAutoupdateType
        End Get
        Set(ByVal value As eMapAutoupdateType)
            m_MapAutoupdateType = value
            WritteMapAutoupdateType(value)
        End Set
    End Property

    Public Property AutomaticReceiving() As Boolean
        Get
            Return m_AutomaticReceiving
        End Get
        Set(ByVal value As Boolean)
            m_AutomaticReceiving = value
            WritteAutomaticReceiving(value)
        End Set
    End Property

#End Region

#Region "private functions"

#Region "ID"
    Private Function fReadID() As Integer
        ' Starts from the current user hive; OpenSubKey returns Nothing when the settings key does
        ' not exist, the GetValue call then throws, and the Catch turns that into the default of
        ' 0.
        Dim m_reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser

        Try
            m_reg = m_reg.OpenSubKey("Software\QuavoVel\Public GP\Settings")
            Dim r As Object = m_reg.GetValue("ID")
            If r IsNot Nothing Then
                ' WritteID stores a DWORD, which comes back boxed as Integer; a value of another
                ' kind that cannot convert also lands in the Catch and yields 0.
                Return CType(r, Integer)
            Else
                Return 0
            End If
        Catch
            Return 0
        End Try
    End Function

    Private Sub WritteID(ByVal id As Integer)
        ' CreateSubKey opens the key and creates any missing part of the path first, so writes
        ' work on a first run; no Try surrounds it, so a registry failure reaches the caller of
        ' the property setter.
        Dim m_reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\QuavoVel\Public GP\Settings")

        m_reg.SetValue("ID", id)
    End Sub
#End Region

#Region "UserName"
    Private Function fReadUserName() As String
        Dim m_reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser

        Try
            m_reg = m_reg.OpenSubKey("Software\QuavoVel\Public GP\Settings")
            Dim r As Object = m_reg.GetValue("User name")
            If r IsNot Nothing Then
                ' A missing value and a failed read both give an empty string, so a caller cannot
                ' tell an unset name from a blank one.
                Return CType(r, String)
            Else
                Return ""
            End If
        Catch
            Return ""
        End Try
    End Function

    Private Sub WritteUserName(ByVal name As String)
        Dim m_reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\QuavoVel\Public GP\Settings")

        m_reg.SetValue("User name", name)
    End Sub
#End Region

#Region "Password"
    Private Function fReadPassword() As String
        Dim m_reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser

        Try
            m_reg = m_reg.OpenSubKey("Software\QuavoVel\Public GP\Settings")
            Dim r As Object = m_reg.GetValue("Password")
            If r IsNot Nothing Then
                ' Licensing is built with two empty strings only to reach Decrypt; the result is
                ' assigned to the function name and Exit Function returns it, while an exception
                ' from Decrypt ends in the Catch and returns an empty string.
                Dim crptr As New Licensing("", "")
                fReadPassword = crptr.Decrypt(CType(r, String))
                crptr = Nothing
                Exit Function
            Else
                Return ""
            End If
        Catch
            Return ""
        End Try
    End Function

    Private Sub WrittePassword(ByVal pass As String)
        Dim crptr As Licensing
        Dim m_reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\QuavoVel\Public GP\Settings")

        crptr = New Licensing("", "")
        ' Only the output of Encrypt is stored, so fReadPassword must decrypt with the same
        ' Licensing setup to recover the text.
        m_reg.SetValue("Password", crptr.Encrypt(pass))
        crptr = Nothing

    End Sub
#End Region

#Region "AccountType"
    Private Function fReadAccountType() As eAccountType
        Dim m_reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser

        Try
            m_reg = m_reg.OpenSubKey("Software\QuavoVel\Public GP\Settings")
            Dim r As Object = m_reg.GetValue("Account type")
            If r IsNot Nothing Then
                ' The stored integer converts implicitly to eAccountType with no range check; for
                ' example a stored 5 loads as an unnamed value 5 rather than the default.
                Return CType(r, Integer)
            Else
                Return eAccountType.User
            End If
        Catch
            Return eAccountType.User
        End Try
    End Function

    Private Sub WritteAccountType(ByVal accountType As eAccountType)
        Dim m_reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\QuavoVel\Public GP\Settings")

        ' CInt makes SetValue store a DWORD number instead of the member name, which matches the
        ' integer conversion in fReadAccountType.
        m_reg.SetValue("Account type", CInt(accountType))
    End Sub
#End Region

#Region "MapType"
    Private Function fReadMapType() As eMapType
        Dim m_reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser

        Try
            m_reg = m_reg.OpenSubKey("Software\QuavoVel\Public GP\Settings")
            Dim r As Object = m_reg.GetValue("Map type")
            If r IsNot Nothing Then
                ' Same implicit conversion: a stored 13 loads as BingSatellite, and an
                ' out-of-range number such as 20 loads unchanged.
                Return CType(r, Integer)
            Else
                Return eMapType.GoogleMap
            End If
        Catch
            Return eMapType.GoogleMap
        End Try
    End Function

    Private Sub WritteMapType(ByVal mapType As eMapType)
        Dim m_reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\QuavoVel\Public GP\Settings")

        m_reg.SetValue("Map type", CInt(mapType))
    End Sub
#End Region

#Region "MapMode"
    Private Function fReadMapMode() As eMapMode
        Dim m_reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser

        Try
            m_reg = m_reg.OpenSubKey("Software\QuavoVel\Public GP\Settings")
            Dim r As Object = m_reg.GetValue("Map mode")
            If r IsNot Nothing Then
                Return CType(r, Integer)
            Else
                Return eMapMode.Server_Cache
            End If
        Catch
            Return eMapMode.Server_Cache
        End Try
    End Function

    Private Sub WritteMapMode(ByVal mapMode As eMapMode)
        Dim m_reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\QuavoVel\Public GP\Settings")

        m_reg.SetValue("Map mode", CInt(mapMode))
    End Sub
#End Region

#Region "ViewCentralMarker"
    Private Function fReadViewCentralMarker() As Boolean
        Dim m_reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser

        Try
            m_reg = m_reg.OpenSubKey("Software\QuavoVel\Public GP\Settings")
            Dim r As Object = m_reg.GetValue("View central marker")
            If r IsNot Nothing Then
                ' SetValue stores a Boolean as the string "True" or "False", and CType parses that
                ' string back; any other text fails to convert and the Catch returns True.
                Return CType(r, Boolean)
            Else
                ' With no stored value the central marker is shown, as are the menu and stats
                ' panels below.
                Return True
            End If
        Catch
            Return True
        End Try
    End Function

    Private Sub WritteViewCentralMarker(ByVal view As Boolean)
        Dim m_reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\QuavoVel\Public GP\Settings")

        m_reg.SetValue("View central marker", view)
    End Sub
#End Region

#Region "ViewMenuPanel"
    Private Function fReadViewMenuPanel() As Boolean
        Dim m_reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser

        Try
            m_reg = m_reg.OpenSubKey("Software\QuavoVel\Public GP\Settings")
            Dim r As Object = m_reg.GetValue("View menu panel")
            If r IsNot Nothing Then
                Return CType(r, Boolean)
            Else
                Return True
            End If
        Catch
            Return True
        End Try
    End Function

    Private Sub WritteViewMenuPanel(ByVal view As Boolean)
        Dim m_reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\QuavoVel\Public GP\Settings")

        m_reg.SetValue("View menu panel", view)
    End Sub
#End Region

#Region "ViewStatsPanel"
    Private Function fReadViewStatsPanel() As Boolean
        Dim m_reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser

        Try
            m_reg = m_reg.OpenSubKey("Software\QuavoVel\Public GP\Settings")
            Dim r As Object = m_reg.GetValue("View stats panel")
            If r IsNot Nothing Then
                Return CType(r, Boolean)
            Else
                Return True
            End If
        Catch
            Return True
        End Try
    End Function

    Private Sub WritteViewStatsPanel(ByVal view As Boolean)
        Dim m_reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\QuavoVel\Public GP\Settings")

        m_reg.SetValue("View stats panel", view)
    End Sub
#End Region

#Region "MapAutoupdateType"
    Private Function fReadMapAutoupdateType() As eMapAutoupdateType
        Dim m_reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser

        Try
            m_reg = m_reg.OpenSubKey("Software\QuavoVel\Public GP\Settings")
            Dim r As Object = m_reg.GetValue("Map autoupdate type")
            If r IsNot Nothing Then
                Return CType(r, Integer)
            Else
                ' byRoute (0) is used whenever nothing is stored or the read fails.
                Return eMapAutoupdateType.byRoute
            End If
        Catch
            Return eMapAutoupdateType.byRoute
        End Try
    End Function

    Private Sub WritteMapAutoupdateType(ByVal type As eMapAutoupdateType)
        Dim m_reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\QuavoVel\Public GP\Settings")

        m_reg.SetValue("Map autoupdate type", CInt(type))
    End Sub
#End Region

#Region "AutomaticReceiving"
    Private Function fReadAutomaticReceiving() As Boolean
        Dim m_reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser

        Try
            m_reg = m_reg.OpenSubKey("Software\QuavoVel\Public GP\Settings")
            Dim r As Object = m_reg.GetValue("Automatic receiving")
            If r IsNot Nothing Then
                Return CType(r, Boolean)
            Else
                ' Unlike the view flags, automatic receiving defaults to off.
                Return False
            End If
        Catch
            Return False
        End Try
    End Function

    Private Sub WritteAutomaticReceiving(ByVal receive As Boolean)
        Dim m_reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\QuavoVel\Public GP\Settings")

        m_reg.SetValue("Automatic receiving", receive)
    End Sub
#End Region

#End Region

#Region "public functions"
    Public Sub New()
        ' Fields are assigned directly rather than through the properties, so loading does not
        ' write every value straight back to the registry; each read is independent, so their
        ' order does not matter.
        m_ID = fReadID()
        m_UserName = fReadUserName()
        m_Password = fReadPassword()
        m_AccountType = fReadAccountType()

        m_MapType = fReadMapType()
        m_MapMode = fReadMapMode()
        m_ViewCentralMarker = fReadViewCentralMarker()
        m_ViewMenuPanel = fReadViewMenuPanel()
        m_ViewStatsPanel = fReadViewStatsPanel()
        m_MapAutoupdateType = fReadMapAutoupdateType()
        m_AutomaticReceiving = fReadAutomaticReceiving()
    End Sub

    ''' <summary>
    ''' Reloads only map type, map mode, autoupdate type and automatic receiving; ID, user name,
    ''' password, account type and the three view flags keep their in-memory values even if the
    ''' registry has changed since.
    ''' </summary>
    Public Sub ReReadValues()
        m_MapType = fReadMapType()
        m_MapMode = fReadMapMode()
        m_MapAutoupdateType = fReadMapAutoupdateType()
        m_AutomaticReceiving = fReadAutomaticReceiving()
    End Sub
#End Region

End Class
