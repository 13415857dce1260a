Imports System.Reflection
Imports PublicGP

''' <summary>
''' The reports of the main window's menu, opened in the viewer with their titles, selection
''' formula and connection.
''' </summary>
Public Class ReportTests

    Public Sub New()
        Db.Seed()
    End Sub

    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>
    ''' Clicks the report's menu item and returns the text of the viewer it opened.
    ''' </summary>
    Private Shared Function Open(ByVal item As ToolStripMenuItem) As String
        item.PerformClick()
        Dim rpt = Application.OpenForms.OfType(Of Report).Single
        Dim text = rpt.CrystalReportViewer1.Controls.OfType(Of TextBox).Single.Text
        rpt.Close()
        Return text
    End Function

    ''' <summary>
    ''' Picking a unit is another job (it sets iActiveConnectionID): here the field is set as that
    ''' pick would set it.
    ''' </summary>
    Private Shared Sub PickUnit(ByVal frm As PublicGP.PublicGP, ByVal id As Short)
        GetType(PublicGP.PublicGP).GetField("iActiveConnectionID", Hidden).SetValue(frm, id)
    End Sub

    <Fact>
    Public Sub ContactsListShowsTheUsersContacts()
        Using frm = Db.OpenMainWindow()
            ' The reports are picked from Tools, Reports.
            Assert.True(frm.ReportsToolStripMenuItem.Available)
            Dim text = Open(frm.mnuReportContactsList)
            Assert.Contains("parTitle = CONTACTS LIST", text)
            Assert.Contains("parSubtitle = - User: Anna Admin -", text)
            Assert.Contains("{GPSconnections1.UserID} = 1", text)
            Assert.Contains("server db.example, database gps_data, user gps", text)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub UnitReportsSelectTheUnitAndPeriod()
        Using frm = Db.OpenMainWindow()
            PickUnit(frm, 1001)
            ' The period is today's, from the pickers, in UTC.
            Dim period = String.Format("{{GPSlog1.UserID}} = 1001 AND {{GPSlog1.DateAndTime}} >= DATETIME({0:yyyy,MM,dd,HH,mm,ss}) AND {{GPSlog1.DateAndTime}} <= DATETIME({1:yyyy,MM,dd,HH,mm,ss})",
                                       Date.Today.ToUniversalTime, Date.Today.AddMinutes(23 * 60 + 59).ToUniversalTime)
            Dim text = Open(frm.mnuReportTrackingLog)
            Assert.Contains("parReportTitle = TRACKING LOG", text)
            Assert.Contains("parTitle = TRACKING LOG", text)
            Assert.Contains(period, text)
            text = Open(frm.mnuReportSpeedLog)
            Assert.Contains("parTitle = SPEEDING LOG", text)
            Assert.Contains(period, text)
            text = Open(frm.mnuReportFull)
            Assert.Contains("parTitle = DETAILED REPORT", text)
            Assert.Contains(period, text)
            ' Server mode keeps the log in the SQLite file.
            Dim mode = GetType(PublicGP.PublicGP).GetField("eWorkingType", Hidden)
            mode.SetValue(frm, [Enum].ToObject(mode.FieldType, 1))
            Dim file = modServerSQLite.conn.Split(";"c)(0).Substring("Data Source=".Length)
            Assert.Contains("server (none), database " & file & ", user (none)", Open(frm.mnuReportTrackingLog))
            Assert.Contains("server (none), database " & file & ", user (none)", Open(frm.mnuReportSpeedLog))
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub UnitReportsNeedAUnit()
        Using frm = Db.OpenMainWindow(), dlg As New Dialogs
            For Each item In {frm.mnuReportTrackingLog, frm.mnuReportSpeedLog, frm.mnuReportFull}
                item.PerformClick()
            Next
            Assert.Equal({"No contact selected!", "No contact selected!", "No contact selected!"}, dlg.Texts)
            Assert.Empty(Application.OpenForms.OfType(Of Report))
            frm.Close()
        End Using
    End Sub

End Class
