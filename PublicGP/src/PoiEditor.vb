' Manages the signed-in user's points of interest in the MySQL table GPSpoi through a form that
' shows one PointOfInteres control per row, stacked in panPOI. LoadPOI rebuilds that panel from
' the database, and the add and delete handlers call it again afterwards; the activity and rename
' handlers update the shown controls in place. The one connection is created on Load, opened and
' closed around each statement, and disposed on closing. Every action works on the controls whose
' Selected flag is set, so panPOI is both the display and the selection state.
Imports MySql.Data.MySqlClient
Public Class PoiEditor
    ''' <summary>
    ''' Its ID is the owner key: it filters the rows LoadPOI reads and is stored as UserID on new
    ''' rows.
    ''' </summary>
    Dim PGPsettings As New clsSettings
    'conection to MySQL
    Dim connMySQL As MySqlConnection
#Region "Procedures"
    ''' <summary>
    ''' Clears the panel and refills it with one control per GPSpoi row owned by the current user,
    ''' in the order the reader returns them.
    ''' </summary>
    Private Sub LoadPOI()
        ' The panel stays hidden while controls are added and is shown again at the end, even if
        ' the query failed, which leaves it empty.
        panPOI.Visible = False
        panPOI.Controls.Clear()
        Dim sSQLlist As String =
            "SELECT ID,Name,Pos_Lat,Pos_Lng,Active FROM GPSpoi WHERE UserID = @UserID"
        Dim cmdGPSlist As New MySqlCommand(sSQLlist, connMySQL)
        cmdGPSlist.Parameters.AddWithValue("@UserID", PGPsettings.ID)
        Try
            connMySQL.Open()
            Dim rdGPSlist As MySqlDataReader = cmdGPSlist.ExecuteReader()
            If rdGPSlist.HasRows Then
                Do While rdGPSlist.Read()
                    Dim pointOfInteres As New PointOfInteres
                    With pointOfInteres
                        ' Each row is placed 40 pixels below the previous one, using the count
                        ' before this add. For example, the third row goes in with two controls
                        ' already present, giving Y = 80.
                        .Location = New System.Drawing.Point(0, panPOI.Controls.Count * 40)
                        .cID = CInt(rdGPSlist.GetValue(0))
                        ' Column 4 is Active. It is converted with CBool, so a nonzero value shows
                        ' as active.
                        If CBool(rdGPSlist.GetValue(4)) = True Then
                            .Active = True
                        Else
                            .Active = False
                        End If
                        Try
                            .ImageLocation = weburl & "/poi/custom/" & .cID & ".png"
                        Catch ex As System.Exception
                            .ImageLocation = weburl & "/poi/poi.png"
                        End Try

                        .PoiName = rdGPSlist.GetValue(1).ToString
                        .Latitude = CDec(rdGPSlist.GetValue(2))
                        .Longitude = CDec(rdGPSlist.GetValue(3))
                    End With
                    Me.panPOI.Controls.Add(pointOfInteres)
                Loop
            End If
            ' This sits inside the Try, so on a read error the reader stays open and only the
            ' Finally closes the connection.
            cmdGPSlist.Dispose()
            rdGPSlist.Close()
        Catch ex As System.Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Me.Text)
        Finally
            connMySQL.Close()
        End Try
        panPOI.Visible = True
    End Sub
#End Region

    Private Sub PoiEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Errors are ignored here, so closing still completes if the connection was never created
        ' or is already disposed.
        On Error Resume Next
        connMySQL.Dispose()
        connMySQL = Nothing
        PGPsettings = Nothing
    End Sub
    Private Sub PoiEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The connection is built before LoadPOI runs because every handler uses this field.
        connMySQL = New MySqlConnection(modServerMySQL.conn)
        Me.Cursor = Cursors.WaitCursor
        Call LoadPOI()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnPoiActive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPoiActive.Click
        ' Yes is the only answer that acts; No and Cancel both fall through the Select.
        Dim msg As MsgBoxResult = MsgBox("Change 'active' type for all selected POI-s to it's contrary?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Change POI activity")
        Select Case msg
            Case MsgBoxResult.Yes
                For Each poi As PointOfInteres In panPOI.Controls
                    If poi.Selected = True Then
                        ' Concatenating the Boolean gives "True" or "False", which MySQL reads as
                        ' 1 or 0. For example, an active POI with ID 7 produces "UPDATE GPSpoi SET
                        ' Active = False WHERE (ID=7)".
                        Dim sSQL As String = "UPDATE GPSpoi SET Active = " _
                        & (Not poi.Active) & " WHERE (ID=" & poi.cID & ")"
                        Dim SQLCmd As New MySqlCommand(sSQL, connMySQL)
                        Try
                            connMySQL.Open()
                            SQLCmd.ExecuteNonQuery()
                            ' The control is flipped only after the update succeeds, so a failed
                            ' row keeps its old state on screen and no reload is needed.
                            poi.Active = Not poi.Active
                            SQLCmd.Dispose()
                        Catch ex As System.Exception
                            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Change POI activity")
                        Finally
                            connMySQL.Close()
                        End Try
                    End If
                Next
        End Select
    End Sub

    Private Sub btnPoiDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPoiDelete.Click
        Dim msg As MsgBoxResult = MsgBox("Delete all selected POI-s ?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Delete POI")
        Select Case msg
            Case MsgBoxResult.Yes
                ' Each selected row gets its own delete and its own open/close, so one failure
                ' shows a message and the loop goes on with the rest.
                For Each poi As PointOfInteres In panPOI.Controls
                    If poi.Selected = True Then
                        Dim sSQL As String = "DELETE FROM GPSpoi WHERE (ID = " & poi.cID & ")"
                        Dim SQLCmd As New MySqlCommand(sSQL, connMySQL)
                        Try
                            connMySQL.Open()
                            SQLCmd.ExecuteNonQuery()
                            SQLCmd.Dispose()
                        Catch ex As System.Exception
                            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Delete POI")
                        Finally
                            connMySQL.Close()
                        End Try
                    End If
                Next
                ' The panel is rebuilt because the deleted rows' controls are still in it.
                Call LoadPOI()
        End Select
    End Sub

    Private Sub btnPoiEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPoiEdit.Click
        Dim name As String = InputBox("Type NEW POI name:", "Change POI name")
        ' Cancel also returns an empty string, so both an empty entry and Cancel leave every name
        ' unchanged.
        If name.Length = 0 Then Exit Sub
        For Each poi As PointOfInteres In panPOI.Controls
            If poi.Selected = True Then
                Dim sSQL As String = "UPDATE GPSpoi SET Name = @Name WHERE (ID = " & poi.cID & ")"
                Dim SQLCmd As New MySqlCommand(sSQL, connMySQL)
                SQLCmd.Parameters.AddWithValue("@Name", name)
                Try
                    connMySQL.Open()
                    SQLCmd.ExecuteNonQuery()
                    poi.PoiName = name
                    SQLCmd.Dispose()
                Catch ex As System.Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Change POI name")
                Finally
                    connMySQL.Close()
                End Try
                ' Only the first selected POI is renamed, even when several are selected.
                Exit Sub
            End If
        Next
    End Sub

    Private Sub btnPoiAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPoiAdd.Click

        ' The name may be left empty, but an empty latitude or longitude stops the add before
        ' anything is written.
        Dim name As String = InputBox("Type POI name:", "NEW POI")
        Dim lat As String = InputBox("Type POI latitude:", "NEW POI")
        If lat.Length = 0 Then Exit Sub
        Dim lng As String = InputBox("Type POI longitude:", "NEW POI")
        If lng.Length = 0 Then Exit Sub
        Dim sSQL As String = "INSERT INTO GPSpoi (UserID, Name, Pos_Lat, Pos_Lng, Active) " _
            & "VALUES (@UserID, @Name, @Lat, @Lng, true)"
        Dim SQLCmd As New MySqlCommand(sSQL, connMySQL)
        SQLCmd.Parameters.AddWithValue("@UserID", PGPsettings.ID)
        SQLCmd.Parameters.AddWithValue("@Name", name)
        ' A decimal comma becomes a point, so "45,8" is sent as "45.8". The text is passed as
        ' entered otherwise, so a value the column rejects surfaces through the catch below.
        SQLCmd.Parameters.AddWithValue("@Lat", lat.Replace(",", "."))
        SQLCmd.Parameters.AddWithValue("@Lng", lng.Replace(",", "."))
        Try
            connMySQL.Open()
            SQLCmd.ExecuteNonQuery()
            SQLCmd.Dispose()
        Catch ex As System.Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "NEW POI")
        Finally
            connMySQL.Close()
        End Try
        ' Reloading shows the new row with its database ID. It runs even if the insert failed.
        Call LoadPOI()
    End Sub

    Private Sub btnPoiIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPoiIcon.Click
        ' An empty string means nothing is selected. The first selected control's numeric ID is
        ' converted to text here.
        Dim pointID As String = ""
        For Each poi As PointOfInteres In panPOI.Controls
            If poi.Selected = True Then
                pointID = poi.cID : Exit For
            End If
        Next
        If pointID.Length = 0 Then
            MsgBox("Select POI first!", MsgBoxStyle.Information, "Change POI picture")
            Exit Sub
        End If
        Try
            Dim OpenFileDialog1 As New OpenFileDialog
            With OpenFileDialog1
                .AddExtension = True
                .CheckFileExists = True
                .Filter = "Image Files (*.PNG)|*.png"
                .FilterIndex = 0
                .InitialDirectory = IO.Directory.GetCurrentDirectory
                .Multiselect = False
                .Title = "Select file"
            End With
            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Try
                    ' The image is not uploaded; the chosen PNG is attached to a mail request that
                    ' names this user and POI and is shown to the user before sending.
                    With New SendEmail.MAPI
                        .AddAttachment(OpenFileDialog1.FileName)
                        .AddRecipientTo("office@poi-support.example")
                        .SendMailPopup(My.Application.Info.ProductName & " " _
                        & My.Application.Info.Version.ToString _
                        & " - poi picture change request from server:" & modServerMySQL.owner _
                        , "ID: " & PGPsettings.ID _
                        & " -User:" & PGPsettings.UserName _
                        & " -POI:" & pointID)
                    End With
                Catch ex As System.Exception
                    ' If the mail cannot be created, the same details go to the clipboard with
                    ' instructions to send them by hand. A clipboard failure is swallowed
                    ' silently.
                    Try
                        Clipboard.SetText(My.Application.Info.ProductName & " " _
                                        & My.Application.Info.Version.ToString _
                                        & " - display picture change request from server:" & modServerMySQL.owner _
                                        & vbCrLf & "ID: " & PGPsettings.ID _
                                        & " -User:" & PGPsettings.UserName _
                                        & " -POI:" & pointID)
                        MsgBox("Your informations are saved in 'clipboard'!" _
                        & vbCrLf & vbCrLf & "Please send to us text from 'clipboard'" _
                        & " (paste it in email body)," _
                        & " and attach your picture at: office@poi-support.example.", vbCritical Or vbApplicationModal, "POI picture change")
                    Catch ah As System.Exception
                    End Try
                End Try
            End If
        Catch ex As System.Exception
            ' Only failures outside the mail step arrive here, such as building or showing the
            ' file dialog.
            MsgBox("POI picture NOT changed!" & vbCrLf & "Reason:" & ex.Message, MsgBoxStyle.Information, "Change POI picture")
        End Try
    End Sub

End Class
