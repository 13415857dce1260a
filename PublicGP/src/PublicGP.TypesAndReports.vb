' Builds speed-log and detailed Crystal Reports for the selected contact, and defines custom
' GMap.NET markers for the map. Both report handlers follow the same steps: split the active
' connection string, apply the logon to every report table, and filter records by contact ID and a
' UTC date range from the form's pickers. GMapMarkerCircle keeps its radius as a point on the
' circle's edge, computed from a center and a distance in meters. GMapMarker_Central draws an icon
' image at an offset from its map position.
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports System.Data.SQLite
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Partial Public Class PublicGP
    Inherits System.Windows.Forms.Form

#Region "Entities and enums"

    ''' <summary>
    ''' Chooses which connection string report logon is parsed from: Client uses the MySQL one,
    ''' Server the SQLite one.
    ''' </summary>
    Private Enum WorkingType
        Client = 0
        Server = 1
    End Enum

    Public Enum TrackerType
        Personal = 0
        Vehicle = 1
        Smartphone = 2
        Undefined = 3
    End Enum

#End Region

#Region "Delegates"

    ''' <summary>
    ''' Delegate shapes for methods taking one text line, or a date, connection and alarm triple, so
    ''' calls can be marshalled with Invoke.
    ''' </summary>
    Public Delegate Sub AddToGPRSinfoCallback(ByVal [text] As String)
    Public Delegate Sub AddToGPRSalarmsCallback(ByVal dateandtime As String, ByVal connection As String, ByVal alarm As String)

#End Region

#Region "Reports menu"


    ''' <summary>
    ''' Opens the speeding log for the active contact between the From and To date and time pickers,
    ''' in a new Report window.
    ''' </summary>
    Private Sub mnuReportSpeedLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportSpeedLog.Click
        ' Zero means no contact is active, so no report can be filtered.
        If iActiveConnectionID = 0 Then
            MsgBox("No contact selected!")
            Exit Sub
        End If

        ' Any failure while creating or loading the report, or while setting its logon, lands in
        ' the outer Catch and shows the install message, not the real error.
        Try
            Dim myTableLogonInfo As TableLogOnInfo = New TableLogOnInfo()
            Dim myConnectionInfo As ConnectionInfo = New ConnectionInfo()
            Dim frm As Report = New Report()
            Dim rpSpeeding As crSpeeding = New crSpeeding()
            Dim sReportFormula As String = ""

            rpSpeeding.Load()

            Select Case eWorkingType
                Case WorkingType.Client
                    ' Each segment is read by position and a fixed-length key prefix is cut off,
                    ' so the segment order must stay server, user, password, (unused), database.
                    Dim tmp() As String = modServerMySQL.conn.Split(";")
                    myConnectionInfo.ServerName = tmp.GetValue(0).ToString.Substring(7)
                    myConnectionInfo.DatabaseName = tmp.GetValue(4).ToString.Substring(9)
                    myConnectionInfo.UserID = tmp.GetValue(1).ToString.Substring(8)
                    myConnectionInfo.Password = tmp.GetValue(2).ToString.Substring(9)

                Case WorkingType.Server
                    ' The SQLite string supplies only a database path in segment 0 and a password
                    ' in segment 1. No server or user is set.
                    Dim tmp() As String = modServerSQLite.conn.Split(";")
                    myConnectionInfo.DatabaseName = tmp.GetValue(0).ToString.Substring(12)
                    myConnectionInfo.Password = tmp.GetValue(1).ToString.Substring(9)
            End Select

            ' Every table gets the parsed logon so the report reads from the live database, not
            ' from the connection stored in the report file.
            For Each myTable In rpSpeeding.Database.Tables
                myTableLogonInfo = myTable.LogOnInfo
                myTableLogonInfo.ConnectionInfo = myConnectionInfo
                myTable.ApplyLogOnInfo(myTableLogonInfo)
            Next

            ' Each picker pair is joined as local date plus short time, converted to UTC, and
            ' written as Crystal DATETIME arguments. For example, 08:30 local at UTC+2 becomes
            ' hour 06, minute 30, second 00.
            sReportFormula = "{GPSlog1.UserID} = " & iActiveConnectionID & " AND {GPSlog1.DateAndTime} >= DATETIME(" & CDate(dtpFromDate.Value.Date & " " & dtpFromTime.Value.ToShortTimeString).ToUniversalTime.ToString("yyyy,MM,dd,HH,mm,ss") & _
                ") AND {GPSlog1.DateAndTime} <= DATETIME(" & CDate(dtpToDate.Value.Date & " " & dtpToTime.Value.ToShortTimeString).ToUniversalTime.ToString("yyyy,MM,dd,HH,mm,ss") & ")"

            ' Errors from the formula or parameters are shown with their own message, unlike setup
            ' errors.
            Try
                rpSpeeding.DataDefinition.RecordSelectionFormula = sReportFormula

                With rpSpeeding
                    .SetParameterValue("parTitle", "SPEEDING LOG")
                    .SetParameterValue("parSubtitle", "For contact: " & lblDisplayName.Text)
                End With

                frm.CrystalReportViewer1.ReportSource = rpSpeeding
                ' The child window title gets the main form's title appended.
                frm.Text = frm.Text & " - " & Me.Text
                frm.Show()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "PublicGP")
            End Try
        Catch ex As Exception
            MsgBox("Crystal Reports not installed on this machine.")
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as the speeding log, using the detailed report and its own title.
    ''' </summary>
    Private Sub mnuReportFull_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportFull.Click
        If iActiveConnectionID = 0 Then
            MsgBox("No contact selected!")
            Exit Sub
        End If

        Try
            Dim myTableLogonInfo As TableLogOnInfo = New TableLogOnInfo()
            Dim myConnectionInfo As ConnectionInfo = New ConnectionInfo()
            Dim frm As Report = New Report()
            Dim rpDetailed As crDetailedReport = New crDetailedReport()
            Dim sReportFormula As String = ""

            rpDetailed.Load()

            Select Case eWorkingType
                Case WorkingType.Client
                    Dim tmp() As String = modServerMySQL.conn.Split(";")
                    myConnectionInfo.ServerName = tmp.GetValue(0).ToString.Substring(7)
                    myConnectionInfo.DatabaseName = tmp.GetValue(4).ToString.Substring(9)
                    myConnectionInfo.UserID = tmp.GetValue(1).ToString.Substring(8)
                    myConnectionInfo.Password = tmp.GetValue(2).ToString.Substring(9)

                Case WorkingType.Server
                    Dim tmp() As String = modServerSQLite.conn.Split(";")
                    myConnectionInfo.DatabaseName = tmp.GetValue(0).ToString.Substring(12)
                    myConnectionInfo.Password = tmp.GetValue(1).ToString.Substring(9)
            End Select

            For Each myTable In rpDetailed.Database.Tables
                myTableLogonInfo = myTable.LogOnInfo
                myTableLogonInfo.ConnectionInfo = myConnectionInfo
                myTable.ApplyLogOnInfo(myTableLogonInfo)
            Next

            sReportFormula = "{GPSlog1.UserID} = " & iActiveConnectionID & " AND {GPSlog1.DateAndTime} >= DATETIME(" & CDate(dtpFromDate.Value.Date & " " & dtpFromTime.Value.ToShortTimeString).ToUniversalTime.ToString("yyyy,MM,dd,HH,mm,ss") & _
                ") AND {GPSlog1.DateAndTime} <= DATETIME(" & CDate(dtpToDate.Value.Date & " " & dtpToTime.Value.ToShortTimeString).ToUniversalTime.ToString("yyyy,MM,dd,HH,mm,ss") & ")"

            Try
                rpDetailed.DataDefinition.RecordSelectionFormula = sReportFormula

                With rpDetailed
                    .SetParameterValue("parTitle", "DETAILED REPORT")
                    .SetParameterValue("parSubtitle", "For contact: " & lblDisplayName.Text)
                End With

                frm.CrystalReportViewer1.ReportSource = rpDetailed
                frm.Text = frm.Text & " - " & Me.Text
                frm.Show()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "PublicGP")
            End Try
        Catch ex As Exception
            MsgBox("Crystal Reports not installed on this machine.")
        End Try
    End Sub

#End Region

#Region "Threads"

    ''' <summary>
    ''' Bundles a connection, a choice code, period bounds, a marker and a route into one value so
    ''' they can be passed as a single argument.
    ''' </summary>
    Private Structure sGPSupdateP
        Dim _conn As Connection
        Dim _marpolchoice As Int16
        Dim _per As Boolean
        Dim _perFrom As String
        Dim _perTo As DateTime
        Dim _marker As GMapMarker_Central
        Dim _route As GMap.NET.WindowsForms.GMapRoute
    End Structure


#End Region

    ''' <summary>
    ''' Pairs a marker with the route it belongs to.
    ''' </summary>
    Private Structure TrackPlayer
        Dim myMarker As GMapMarker
        Dim myRoute As GMapRoute
    End Structure

End Class

Partial Public Class GMapMarkerCircle
    Inherits GMap.NET.WindowsForms.GMapMarker

    Public Pen As Pen
    Public Fill As Boolean

    ''' <summary>
    ''' The radius is stored as a point on the circle's edge rather than as a length.
    ''' </summary>
    Public maxDistancePoint As GMap.NET.PointLatLng

    ''' <summary>
    ''' Pixel size of the ellipse. OnRender reads it after autoScaleToZoom runs.
    ''' </summary>
    Private drawingSize As Size
    Private MainMap As GMap.NET.WindowsForms.GMapControl

    Sub New(ByVal p As PointLatLng, ByVal distancePoint As PointLatLng, ByVal mapControl As GMapControl, ByVal brush As Brush, ByVal penSize As Integer)
        MyBase.New(p)

        Pen = New Pen(brush, penSize)
        maxDistancePoint = distancePoint
        MainMap = mapControl
    End Sub

    ''' <summary>
    ''' Defaults to a red outline of width 5.
    ''' </summary>
    Sub New(ByVal p As PointLatLng, ByVal distancePoint As PointLatLng, ByVal mainMap As GMapControl)
        Me.New(p, distancePoint, mainMap, Brushes.Red, 5)
    End Sub

    ''' <summary>
    ''' Takes a radius in meters and turns it into the edge point. Fill selects the translucent
    ''' interior.
    ''' </summary>
    Sub New(ByVal p As PointLatLng, ByVal distance As Double, ByVal mapControl As GMapControl, ByVal brush As Brush, ByVal penSize As Integer, ByVal bFill As Boolean)
        MyBase.New(p)

        Pen = New Pen(brush, penSize)
        MainMap = mapControl
        maxDistancePoint = createPointLatLngFromCenterDistance(p, distance)
        Fill = bFill
    End Sub

    ''' <summary>
    ''' Each shorter overload chains down to the four-argument form. With no direction given, the
    ''' bearing is 360, which points due north.
    ''' </summary>
    Public Shared Function createPointLatLngFromCenterDistance(ByVal center As PointLatLng, ByVal xMeter As Double) As PointLatLng
        Return createPointLatLngFromCenterDistance(center, xMeter, xMeter)
    End Function
    Public Shared Function createPointLatLngFromCenterDistance(ByVal center As PointLatLng, ByVal direction As Integer, ByVal xMeter As Double) As PointLatLng
        Return createPointLatLngFromCenterDistance(center, direction, xMeter, xMeter)
    End Function
    Public Shared Function createPointLatLngFromCenterDistance(ByVal center As PointLatLng, ByVal xMeter As Double, ByVal yMeter As Double) As PointLatLng
        Return createPointLatLngFromCenterDistance(center, 360, xMeter, yMeter)
    End Function
    ''' <summary>
    ''' Gives the point reached by going from center along the bearing. The distance comes from
    ''' xMeter, converted to kilometres and divided by the earth radius to get an angle. Example:
    ''' 1000 m gives 1/6367 ≈ 0.000157 rad, so at bearing 360 the latitude rises by about 0.009
    ''' degrees and the longitude stays the same.
    ''' </summary>
    Public Shared Function createPointLatLngFromCenterDistance(ByVal center As PointLatLng, ByVal direction As Integer, ByVal xMeter As Double, ByVal yMeter As Double) As PointLatLng
        Dim rlat1, rlon1, rbearing, rdistance, rlat2, rlon2 As Double
        Dim p As New PointLatLng()

        'Convert from meters to kilometer
        xMeter /= 1000

        Dim rEarthRadiusKms As Double = 6367.0
        rlat1 = center.Lat * (Math.PI / 180)
        rlon1 = center.Lng * (Math.PI / 180)
        rdistance = xMeter / rEarthRadiusKms
        rbearing = direction * (Math.PI / 180)

        ' Spherical destination-point formula: latitude comes from asin, and the longitude change
        ' comes from atan2, which uses the new latitude.
        rlat2 = Math.Asin(Math.Sin(rlat1) * Math.Cos(rdistance) + Math.Cos(rlat1) * Math.Sin(rdistance) * Math.Cos(rbearing))
        rlon2 = rlon1 + Math.Atan2(Math.Sin(rbearing) * Math.Sin(rdistance) * Math.Cos(rlat1), Math.Cos(rdistance) - Math.Sin(rlat1) * Math.Sin(rlat2))

        p.Lat = rlat2 * 180 / Math.PI
        p.Lng = rlon2 * 180 / Math.PI

        Return p
    End Function

    Public Sub setDistance(ByVal p As PointLatLng)
        Me.maxDistancePoint = p
    End Sub
    ''' <summary>
    ''' Uses the current Position, so after the marker moves this must be called again or the edge
    ''' point stays tied to the old center.
    ''' </summary>
    Public Sub setDistance(ByVal range As Double)
        Me.maxDistancePoint = createPointLatLngFromCenterDistance(Me.Position, range)
    End Sub

    ''' <summary>
    ''' rendering
    ''' </summary>
    ''' <param name="g"></param>
    Public Overrides Sub OnRender(ByVal g As Graphics)
        ' Size is refreshed before drawing so the circle matches the current zoom.
        autoScaleToZoom()

        If Fill Then
            ' Blue at alpha 20 of 255 keeps the fill nearly transparent. The brush is made and
            ' disposed on every render.
            Dim b As New SolidBrush(Color.FromArgb(20, 0, 0, 255))
            g.FillEllipse(b, New Rectangle(LocalPosition.X - drawingSize.Width \ 2, LocalPosition.Y - drawingSize.Height \ 2, drawingSize.Width, drawingSize.Height))
            b.Dispose()
        End If

        ' Subtracting half the width and height, with integer division, centers the ellipse on the
        ' marker's local pixel position.
        g.DrawEllipse(Pen, New Rectangle(LocalPosition.X - drawingSize.Width \ 2, LocalPosition.Y - drawingSize.Height \ 2, drawingSize.Width, drawingSize.Height))
    End Sub
End Class

''' <summary>
''' Draws its own icon image instead of the base marker graphic.
''' </summary>
Public Class GMapMarker_Central
    Inherits GMapMarkerGoogleRed

    Private myImage As Image

    Public Sub New(ByVal p As PointLatLng, ByVal IconImage As Image)
        MyBase.New(p)
        myImage = IconImage
    End Sub

    Public Overrides Sub OnRender(ByVal g As System.Drawing.Graphics)
        Try
            ' The image is centered at the position shifted by 10 pixels right and 34 down. Any
            ' drawing error, such as a missing image, is ignored, so the marker just doesn't draw.
            g.DrawImage(myImage, Me.LocalPosition.X + 10 - (myImage.Width \ 2), Me.LocalPosition.Y + 34 - (myImage.Height \ 2), myImage.Width, myImage.Height)
        Catch ex As Exception

        End Try
    End Sub
End Class
