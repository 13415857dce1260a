Imports System.IO
Imports PublicGP

''' <summary>
''' The editors of contacts, groups and points of interest, the track files and the check for
''' updates, on the seeded data.
''' </summary>
Public Class EditorTests

    ''' <summary>The version file that the web server stand-in serves to the update check.</summary>
    Private Shared ReadOnly VersionFile As String = Path.Combine(Db.Root, "stubs", "WebServer", "www", "updates", "publicgp", "version.dat")

    ''' <summary>
    ''' xUnit creates a new instance of the class for each test, so the constructor reseeds the
    ''' database and every test starts from the same rows.
    ''' </summary>
    Public Sub New()
        Db.Seed()
    End Sub

    ''' <summary>
    ''' Runs action on the form of type T once ShowDialog has put it on the screen, then closes it.
    ''' </summary>
    Private Shared Sub WhenShown(Of T As Form)(ByVal action As Action(Of T))
        ' ShowDialog blocks the test until the form closes, so the action is set up first on a
        ' WinForms timer; its Tick runs on the UI thread inside the dialog's message loop.
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 Dim frm = Application.OpenForms.OfType(Of T).FirstOrDefault
                                 ' Polls every 50 ms until a form of type T is open and visible,
                                 ' since its controls are not ready before that.
                                 If frm Is Nothing OrElse Not frm.Visible Then Return
                                 ' The timer is disposed before the action runs, so the action
                                 ' runs only once. Finally closes the form even when an assertion
                                 ' throws, which ends ShowDialog so the failure can reach the
                                 ' test.
                                 tmr.Dispose()
                                 Try
                                     action(frm)
                                 Finally
                                     frm.Close()
                                 End Try
                             End Sub
        tmr.Start()
    End Sub

    Private Shared Function Names(ByVal lvw As ListView) As String()
        Return lvw.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray
    End Function

    <Fact>
    Public Sub ContactsEditorMovesContactsBetweenGroupsAndSetsTheirColour()
        Db.SignIn(1, "admin", "admin123", clsSettings.eAccountType.Admin)
        Using frm As New ContactsEditor, dlg As New Dialogs(DialogResult.Yes, DialogResult.Yes, DialogResult.Yes)
            frm.Show()
            ' Sorted here because the editor's own order is not what this test checks. Filter
            ' index 0 lists every contact, while index 1 shows one group, which holds only the van
            ' in the seeded data.
            Assert.Equal({"Delivery van", "Pocket tracker"}, Names(frm.lvwContacts).OrderBy(Function(n) n))
            frm.cboGroups.SelectedIndex = 1
            Assert.Equal({"Delivery van"}, Names(frm.lvwContacts))
            ' Into the group: the pocket tracker, from the full list.
            frm.cboGroups.SelectedIndex = 0
            frm.lvwContacts.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "Pocket tracker").Checked = True
            frm.cboGroupEdit.SelectedIndex = 0
            frm.btnGroupAdd.PerformClick()
            ' GroupIDs are listed in ConnectionID order, so "1,1" means both of the admin's
            ' contacts are now in group 1.
            Assert.Equal("1,1", Db.Scalar("SELECT GROUP_CONCAT(GroupID ORDER BY ConnectionID) FROM GPSconnections WHERE UserID=1"))
            ' Out of the group: the van.
            frm.cboGroups.SelectedIndex = 1
            frm.lvwContacts.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "Delivery van").Checked = True
            frm.btnGroupDelete.PerformClick()
            ' The van, whose ConnectionID comes first, goes back to GroupID 0, and the tracker
            ' stays in group 1.
            Assert.Equal("0,1", Db.Scalar("SELECT GROUP_CONCAT(GroupID ORDER BY ConnectionID) FROM GPSconnections WHERE UserID=1"))
            ' The route colour of the van.
            frm.lvwContacts.Items(0).Checked = True
            frm.cboLineColor.SelectedItem = "Orange"
            frm.btnContactLineColor.PerformClick()
            Assert.Equal("Orange", Db.Scalar("SELECT LineColor FROM GPSconnections WHERE UserID=1 AND ConnectionID=1001"))
            ' Each bulk action asks before it acts. The three Yes answers given to Dialogs are
            ' used in order, and Texts records the three prompts.
            Assert.Equal({"Add all selected contacts into group: Vehicles?", "Remove all selected contacts from group: Vehicles?", "Change all selected contacts line color to: Orange?"}, dlg.Texts)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ContactsEditorAddsContactsByUserName()
        ' Adds one more account for the admin to add, beside itself and the seeded user.
        Db.Scalar("INSERT INTO GPSusers (ID, UserName, Password, AccountID, DisplayName) VALUES (4, 'boss', 'x', 1, 'Bo Boss')")
        Db.SignIn(1, "admin", "admin123", clsSettings.eAccountType.Admin)
        Using frm As New ContactsEditor, dlg As New Dialogs
            frm.Show()
            ' Adds itself, an existing user, the new account and an unknown name one after
            ' another; only the unknown name produces a message.
            For Each name In {"admin", "user", "boss", "nobody"}
                frm.txtContactUserName.Text = name
                frm.btnContactAdd.PerformClick()
            Next
            Assert.Equal({"Contact don't exist."}, dlg.Texts)
            frm.Close()
        End Using
        ' Signing in again as the ordinary user makes the second editor act with User rights.
        Db.SignIn(2, "user", "user123", clsSettings.eAccountType.User)
        Using frm As New ContactsEditor
            frm.Show()
            frm.txtContactUserName.Text = "unit1001"
            frm.btnContactAdd.PerformClick()
            frm.Close()
        End Using
        ' Self and admin-to-user at once, admin-to-admin and a user's ask wait for approval.
        Assert.Equal("1>1:1,1>2:1,1>4:0,2>1:0,2>1001:0", Db.Scalar("SELECT GROUP_CONCAT(UserID, '>', ConnectionID, ':', Active ORDER BY UserID, ConnectionID) FROM GPSconnections WHERE ID > 2"))
    End Sub

    <Fact>
    Public Sub ContactsEditorApprovesRejectsAndDeletes()
        ' Adds two unit requests to the admin, beside the seeded request from the user.
        Db.Scalar("INSERT INTO GPSconnections (DateAndTime, UserID, ConnectionID) VALUES (UTC_TIMESTAMP(), 1002, 1), (UTC_TIMESTAMP(), 1001, 1)")
        Db.SignIn(1, "admin", "admin123", clsSettings.eAccountType.Admin)
        Using frm As New ContactsEditor, dlg As New Dialogs(DialogResult.Yes, DialogResult.Yes, DialogResult.Yes)
            frm.Show()
            ' SubItems(1) holds the requester's user name, and the three requests are listed in
            ' the order asserted here.
            Assert.Equal({"user", "unit1002", "unit1001"}, frm.lvwRequests.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
            frm.lvwRequests.Items(0).Checked = True
            frm.lvwRequests.Items(1).Checked = True
            frm.btnContactApprove.PerformClick()
            ' After the two approvals only one request is left, so index 0 is reused for the
            ' rejection.
            frm.lvwRequests.Items(0).Checked = True
            frm.btnContactReject.PerformClick()
            Assert.Empty(frm.lvwRequests.Items)
            frm.lvwContacts.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "Pocket tracker").Checked = True
            frm.btnContactDelete.PerformClick()
            ' The deleted tracker is gone, and the approved user now appears among the contacts by
            ' display name.
            Assert.Equal({"Delivery van", "Ulf User"}, Names(frm.lvwContacts).OrderBy(Function(n) n))
            frm.Close()
        End Using
        ' No row of the rejected request remains, and every link still in the table is active.
        Assert.Equal("1>2:1,1>1001:1,2>1:1", Db.Scalar("SELECT GROUP_CONCAT(UserID, '>', ConnectionID, ':', Active ORDER BY UserID, ConnectionID) FROM GPSconnections"))
    End Sub

    <Fact>
    Public Sub TheRequestBadgeOpensTheEditorAndTheMainListsFollow()
        ' WhenShown is set up before the double-click because the badge opens the editor as a
        ' dialog, and the call does not return until the editor closes.
        Using frm = Db.OpenMainWindow()
            WhenShown(Of ContactsEditor)(Sub(ed)
                                             ed.txtContactUserName.Text = "user"
                                             ed.btnContactAdd.PerformClick()
                                         End Sub)
            ' The user double-clicks the badge.
            GetType(ToolStripItem).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.ToolStripStatusNewConnReq, {EventArgs.Empty})
            ' After the editor closes, the main window's connection panels include the user who
            ' was just added.
            Assert.Contains("Ulf User", frm.panConnections.Controls.OfType(Of Connection).Select(Function(c) c.UserName))
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub GroupsEditorAddsRenamesAndDeletesAGroup()
        Db.SignIn(1, "admin", "admin123", clsSettings.eAccountType.Admin)
        ' The answers are used in order: an empty name for the first add, "Trucks" for the second,
        ' "Lorries" for the rename and Yes for the deletion.
        Using frm As New GroupsEditor, dlg As New Dialogs("", "Trucks", "Lorries", DialogResult.Yes)
            frm.Show()
            frm.btnGroupAdd.PerformClick()
            ' The count is still only the seeded group, because a blank name is not saved.
            Assert.Equal(1L, Db.Scalar("SELECT COUNT(*) FROM GPSgroups"))
            frm.btnGroupAdd.PerformClick()
            frm.lstGroups.SelectedItem = "Trucks"
            frm.btnGroupEdit.PerformClick()
            Assert.Equal({"Vehicles", "Lorries"}, frm.lstGroups.Items.Cast(Of String))
            frm.lstGroups.SelectedItem = "Vehicles"
            frm.btnGroupDelete.PerformClick()
            Assert.Equal({"Lorries"}, frm.lstGroups.Items.Cast(Of String))
            frm.Close()
        End Using
        ' The rename and the deletion reach the table, not just the list.
        Assert.Equal("Lorries", Db.Scalar("SELECT GROUP_CONCAT(Name) FROM GPSgroups WHERE UserID=1"))
    End Sub

    <Fact>
    Public Sub PoiEditorAddsRenamesTogglesAndDeletes()
        ' The answers are used in order: the new point's name, latitude and longitude, then the
        ' new name for the rename, then two Yes confirmations. The latitude is typed with a
        ' decimal comma.
        Using frm = Db.OpenMainWindow(), dlg As New Dialogs("Harbour", "40,6350", "22.9350", "Port", DialogResult.Yes, DialogResult.Yes)
            WhenShown(Of PoiEditor)(Sub(ed)
                                        ed.btnPoiAdd.PerformClick()
                                        ' The list is taken after the add, so index 2 is the new
                                        ' point and index 0 is the first seeded one.
                                        Dim pois = ed.panPOI.Controls.OfType(Of PointOfInteres).ToList
                                        pois(2).Selected = True
                                        ed.btnPoiEdit.PerformClick()
                                        ed.btnPoiActive.PerformClick()
                                        pois(2).Selected = False
                                        pois(0).Selected = True
                                        ed.btnPoiDelete.PerformClick()
                                    End Sub)
            frm.mnuPOIEditor.PerformClick()
            ' The first seeded point is gone, and the new point (ID 3) has been renamed and
            ' switched off.
            Assert.Equal("2:White Tower:1,3:Port:0", Db.Scalar("SELECT GROUP_CONCAT(ID, ':', Name, ':', Active ORDER BY ID) FROM GPSpoi"))
            ' "40,6350" is stored as 40.635, so the comma was read as the decimal separator.
            Assert.Equal(40.635D, CDec(Db.Scalar("SELECT Pos_Lat FROM GPSpoi WHERE ID=3")))
            ' After the editor closes, the main window's point panels show the two remaining
            ' points.
            Assert.Equal(2, frm.panPOI.Controls.Count)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub PoiIconRequestGoesToTheMailOrTheClipboard()
        Dim picture = Path.Combine(Db.Root, "stubs", "WebServer", "www", "poi", "poi.png")
        ' Each mailed request lands as a file in this folder, so counting the files before and
        ' after shows whether a mail was written.
        Dim outbox = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "SendEmail", "Outbox")
        Db.SignIn(1, "admin", "admin123", clsSettings.eAccountType.Admin)
        ' Both answers are the same picture, one for each of the two icon requests.
        Using frm As New PoiEditor, dlg As New Dialogs(picture, picture)
            frm.Show()
            Dim before = If(Directory.Exists(outbox), Directory.GetFiles(outbox).Length, 0)
            ' Selects the second point; the request text names it as POI:2 and the signed-in user
            ' as ID 1.
            frm.panPOI.Controls.OfType(Of PointOfInteres)()(1).Selected = True
            frm.btnPoiIcon.PerformClick()
            Dim mail = Directory.GetFiles(outbox).OrderBy(Function(f) f).Last
            Assert.Equal(before + 1, Directory.GetFiles(outbox).Length)
            Dim text = File.ReadAllText(mail)
            Assert.Contains("Attachment: " & picture, text)
            Assert.Contains("ID: 1 -User:admin -POI:2", text)
            ' With no mail client to take it, the request goes to the clipboard.
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", picture)
            Try
                frm.btnPoiIcon.PerformClick()
            Finally
                Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Nothing)
            End Try
            ' No file is added to the outbox; the same request text goes to the clipboard instead.
            Assert.Equal(before + 1, Directory.GetFiles(outbox).Length)
            Assert.EndsWith("ID: 1 -User:admin -POI:2", Clipboard.GetText)
            Assert.StartsWith("Your informations are saved in 'clipboard'!", dlg.Texts.Last)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TrackFileExportsTheSelectedUnitsAndImportsBackOntoTheMap()
        ' The export writes to, and the import reads from, this per-user data folder.
        Dim folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "LansaVik Co", "PublicGP", "Data")
        Dim trip = Path.Combine(folder, "trip.txt")
        ' As for a new user, the data folder is not there yet.
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        ' The answers give the file name for the export and then the full path for the import's
        ' file picker.
        Using frm = Db.OpenMainWindow(), dlg As New Dialogs("trip", trip)
            frm.mnuExport.PerformClick()
            ' Today's points of both units, each unit's newest first.
            Dim today = Date.Today.ToUniversalTime.ToString("yyyy-MM-dd HH:mm:ss")
            Dim lines = File.ReadAllLines(trip)
            ' The file has exactly one line for each point logged since that moment.
            Assert.Equal(CLng(Db.Scalar("SELECT COUNT(*) FROM GPSlog WHERE DateAndTime >= '" & today & "'")), lines.Length)
            Dim newest = CDate(Db.Scalar("SELECT MAX(DateAndTime) FROM GPSlog WHERE UserID=1001"))
            ' Each line is L, the unit ID, the time, then latitude and longitude with eight
            ' decimals.
            Assert.Contains("L,1001," & newest.ToString & ",40.60450000,22.97460000", lines)
            ' Back onto a cleared map: a route and a marker for each unit, and the file's period.
            frm.mnuClear.PerformClick()
            frm.mnuImportFromFile.PerformClick()
            Assert.Equal("2", frm.ToolStripStatusRoutes.Text)
            Assert.Equal("2", frm.ToolStripStatusMarkers.Text)
            ' The overlays are private fields of the main window, so they are read through
            ' reflection.
            Dim routes = CType(GetType(PublicGP.PublicGP).GetField("routes", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), GMap.NET.WindowsForms.GMapOverlay)
            ' Every line of the file becomes a route point, with none dropped or added.
            Assert.Equal(lines.Length, routes.Routes.Sum(Function(r) r.Points.Count))
            Assert.True(frm.rbPeriodCustom.Checked)
            ' Each marker stands on its unit's newest point, and the period starts at the file's
            ' last (oldest) point.
            Dim markers = CType(GetType(PublicGP.PublicGP).GetField("markers", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), GMap.NET.WindowsForms.GMapOverlay)
            ' Unit 1001's marker stands on its newest position, which is the first of its lines in
            ' the file.
            Assert.Equal(40.6045, markers.Markers.Single(Function(m) Equals(m.Tag, 1001)).Position.Lat)
            ' Times in the file are UTC, so the picker's start is the oldest line's time turned
            ' into local time.
            Assert.Equal(CDate(lines.Last.Split(","c)(2)).ToLocalTime, frm.dtpFromDate.Value)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub CheckForUpdatesReadsTheVersionAsksAndRunsTheUpdater()
        ' The log is deleted first, so if it appears later it proves the updater ran during this
        ' test.
        Dim log = Path.Combine(Application.StartupPath, "AutoUpdate.log")
        File.Delete(log)
        Using frm = Db.OpenMainWindow(), dlg As New Dialogs(DialogResult.Yes)
            frm.mnuCheckForUpdates.PerformClick()
            Assert.Equal("New version available!" & vbCrLf & "Your version: 1.0.0.0" & vbCrLf & "Web version: 1.0.1.0" & vbCrLf & vbCrLf & "Would you like to update?", dlg.Texts.Single)
            ' The updater runs on its own.
            Dim waited = Stopwatch.StartNew
            ' Polls every 100 ms for up to 20 seconds; if the log never appears, the assertion
            ' below names its path.
            While Not File.Exists(log) AndAlso waited.ElapsedMilliseconds < 20000
                Threading.Thread.Sleep(100)
            End While
            Assert.True(File.Exists(log), log)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub CheckForUpdatesWithTheInstalledVersionSaysItIsTheLatest()
        ' The file may end with a line break.
        File.WriteAllText(VersionFile, "1.0.0.0" & vbCrLf)
        Try
            Using frm = Db.OpenMainWindow(), dlg As New Dialogs
                frm.mnuCheckForUpdates.PerformClick()
                ' A version that matches except for the trailing line break counts as equal, so no
                ' update is offered.
                Assert.Equal({"You have latest version installed!"}, dlg.Texts)
                frm.Close()
            End Using
        Finally
            File.WriteAllText(VersionFile, "1.0.1.0")
        End Try
    End Sub

    <Fact>
    Public Sub CheckForUpdatesWithoutTheServersVersionReportsTheProblem()
        ' Renaming the file away makes the version request fail; Finally moves it back for the
        ' other tests.
        File.Move(VersionFile, VersionFile & ".off")
        Try
            Using frm = Db.OpenMainWindow(), dlg As New Dialogs
                frm.mnuCheckForUpdates.PerformClick()
                ' A failed version request is reported as a connection problem, and no update is
                ' offered.
                Assert.Equal({"There was a problem checking for updates." & vbCrLf & "Check your internet connection, and try again."}, dlg.Texts)
                frm.Close()
            End Using
        Finally
            File.Move(VersionFile & ".off", VersionFile)
        End Try
    End Sub

End Class
