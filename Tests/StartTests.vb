Imports PublicGP

''' <summary>
''' The start: the log-in and its refusals, a new user, and the main window loaded behind the
''' log-in.
''' </summary>
Public Class StartTests

    Public Sub New()
        Db.Seed()
    End Sub

    ''' <summary>
    ''' Types the user name and password into the log-in window and presses OK.
    ''' </summary>
    Private Shared Function LogIn(ByVal user As String, ByVal pass As String) As String
        Using frm As New LoginForm1, dlg As New Dialogs
            frm.Show()
            frm.txtUserName.Text = user
            frm.txtPassword.Text = pass
            frm.OK.PerformClick()
            Assert.True(frm.Visible, "the log-in window closed")
            Return String.Join("|", dlg.Texts)
        End Using
    End Function

    <Fact>
    Public Sub EachRefusalShowsItsMessageAndIsSigned()
        Assert.Equal("User don't exists!", LogIn("nobody", "x"))
        Assert.Equal("User don't exists!", LogIn("admin", "wrong"))
        Assert.Equal("User not active!", LogIn("olduser", "old123"))
        ' No seeded user holds a licence, so a good password ends at the licence check.
        Assert.Equal("Login error", LogIn("admin", "admin123"))
        Assert.Equal("0:4,0:4,3:3,1:5", Db.Scalar("SELECT GROUP_CONCAT(UserID, ':', StatusID ORDER BY ID) FROM GPSsigning"))
        Assert.False(Application.OpenForms.OfType(Of PublicGP.PublicGP).Any)
    End Sub

    <Fact>
    Public Sub RegisterAddsAUserTheLogInFinds()
        Using frm As New LoginForm1, dlg As New Dialogs
            frm.Show()
            frm.btnNewUser.PerformClick()
            Dim reg = Application.OpenForms.OfType(Of Register).Single
            Assert.False(reg.chkConnect.Enabled)
            reg.txtUserName.Text = "newbie"
            reg.txtPassword.Text = "secret1"
            reg.txtConfirm.Text = "secret2"
            reg.OK.PerformClick()
            Assert.Equal("Passwords don't match!", dlg.Texts.Last)
            reg.txtConfirm.Text = "secret1"
            reg.txtFirstName.Text = "Nina"
            reg.OK.PerformClick()
            Assert.Equal("User registered!", dlg.Texts.Last)
            Assert.False(reg.Visible)
        End Using
        Assert.Equal("Nina newbie 2 1", Db.Scalar("SELECT CONCAT(FirstName, ' ', DisplayName, ' ', AccountID, ' ', Active) FROM GPSusers WHERE UserName='newbie'"))
        ' The password is kept as the log-in keeps it: the log-in finds the user and stops at
        ' the licence, which a new user does not have.
        Assert.Equal("Login error", LogIn("newbie", "secret1"))
    End Sub

    <Fact>
    Public Sub MainWindowListsTheSeededGroupsContactsAndPois()
        Using frm = Db.OpenMainWindow()
            Assert.Equal({"Full list", "Vehicles"}, frm.cboGroups.Items.Cast(Of Object).Select(Function(i) i.ToString))
            Assert.Equal({"Delivery van", "Pocket tracker"}, frm.panConnections.Controls.OfType(Of Connection).Select(Function(c) c.UserName).OrderBy(Function(n) n))
            Assert.Equal(2, frm.panPOI.Controls.OfType(Of PointOfInteres).Count)
            Assert.True(frm.ToolStripStatusNewConnReq.Visible)
            Assert.Equal("User: Anna Admin", frm.ToolStripStatusUser.Text)
            frm.Close()
        End Using
    End Sub

End Class
