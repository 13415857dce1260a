<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ContactsEditor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ContactsEditor))
        Me.cboGroups = New System.Windows.Forms.ComboBox()
        Me.cboGroupEdit = New System.Windows.Forms.ComboBox()
        Me.btnGroupDelete = New System.Windows.Forms.Button()
        Me.btnGroupAdd = New System.Windows.Forms.Button()
        Me.btnContactAdd = New System.Windows.Forms.Button()
        Me.btnContactApprove = New System.Windows.Forms.Button()
        Me.btnContactReject = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnContactDelete = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtContactUserName = New System.Windows.Forms.TextBox()
        Me.lvwContacts = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cboLineColor = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnContactLineColor = New System.Windows.Forms.Button()
        Me.lvwRequests = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cboGroups
        '
        Me.cboGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGroups.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.cboGroups.FormattingEnabled = True
        Me.cboGroups.Location = New System.Drawing.Point(88, 12)
        Me.cboGroups.Name = "cboGroups"
        Me.cboGroups.Size = New System.Drawing.Size(161, 24)
        Me.cboGroups.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cboGroups, "Select group.")
        '
        'cboGroupEdit
        '
        Me.cboGroupEdit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGroupEdit.FormattingEnabled = True
        Me.cboGroupEdit.Location = New System.Drawing.Point(255, 133)
        Me.cboGroupEdit.Name = "cboGroupEdit"
        Me.cboGroupEdit.Size = New System.Drawing.Size(111, 21)
        Me.cboGroupEdit.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cboGroupEdit, "Select destination group.")
        '
        'btnGroupDelete
        '
        Me.btnGroupDelete.Image = CType(resources.GetObject("btnGroupDelete.Image"), System.Drawing.Image)
        Me.btnGroupDelete.Location = New System.Drawing.Point(324, 85)
        Me.btnGroupDelete.Name = "btnGroupDelete"
        Me.btnGroupDelete.Size = New System.Drawing.Size(42, 42)
        Me.btnGroupDelete.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.btnGroupDelete, "Remove contact(s) from selected group.")
        Me.btnGroupDelete.UseVisualStyleBackColor = True
        '
        'btnGroupAdd
        '
        Me.btnGroupAdd.Image = CType(resources.GetObject("btnGroupAdd.Image"), System.Drawing.Image)
        Me.btnGroupAdd.Location = New System.Drawing.Point(255, 85)
        Me.btnGroupAdd.Name = "btnGroupAdd"
        Me.btnGroupAdd.Size = New System.Drawing.Size(42, 42)
        Me.btnGroupAdd.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btnGroupAdd, "Add contact(s) in selected group.")
        Me.btnGroupAdd.UseVisualStyleBackColor = True
        '
        'btnContactAdd
        '
        Me.btnContactAdd.Image = CType(resources.GetObject("btnContactAdd.Image"), System.Drawing.Image)
        Me.btnContactAdd.Location = New System.Drawing.Point(255, 294)
        Me.btnContactAdd.Name = "btnContactAdd"
        Me.btnContactAdd.Size = New System.Drawing.Size(42, 42)
        Me.btnContactAdd.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.btnContactAdd, "Add new contact (send request).")
        Me.btnContactAdd.UseVisualStyleBackColor = True
        '
        'btnContactApprove
        '
        Me.btnContactApprove.Image = CType(resources.GetObject("btnContactApprove.Image"), System.Drawing.Image)
        Me.btnContactApprove.Location = New System.Drawing.Point(255, 416)
        Me.btnContactApprove.Name = "btnContactApprove"
        Me.btnContactApprove.Size = New System.Drawing.Size(42, 42)
        Me.btnContactApprove.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.btnContactApprove, "Accept connection with selected contact(s).")
        Me.btnContactApprove.UseVisualStyleBackColor = True
        '
        'btnContactReject
        '
        Me.btnContactReject.Image = CType(resources.GetObject("btnContactReject.Image"), System.Drawing.Image)
        Me.btnContactReject.Location = New System.Drawing.Point(255, 469)
        Me.btnContactReject.Name = "btnContactReject"
        Me.btnContactReject.Size = New System.Drawing.Size(42, 42)
        Me.btnContactReject.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.btnContactReject, "Reject connection with selected contact(s).")
        Me.btnContactReject.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(152, 524)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 11
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnContactDelete
        '
        Me.btnContactDelete.Image = CType(resources.GetObject("btnContactDelete.Image"), System.Drawing.Image)
        Me.btnContactDelete.Location = New System.Drawing.Point(324, 294)
        Me.btnContactDelete.Name = "btnContactDelete"
        Me.btnContactDelete.Size = New System.Drawing.Size(42, 42)
        Me.btnContactDelete.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.btnContactDelete, "Delete selected contact(s).")
        Me.btnContactDelete.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 400)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Requests:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Select group:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Contacts:"
        '
        'txtContactUserName
        '
        Me.txtContactUserName.Location = New System.Drawing.Point(255, 355)
        Me.txtContactUserName.Name = "txtContactUserName"
        Me.txtContactUserName.Size = New System.Drawing.Size(111, 20)
        Me.txtContactUserName.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.txtContactUserName, "Type your new contact user name." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Request will be sent to your contact.")
        '
        'lvwContacts
        '
        Me.lvwContacts.CheckBoxes = True
        Me.lvwContacts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lvwContacts.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lvwContacts.FullRowSelect = True
        Me.lvwContacts.GridLines = True
        Me.lvwContacts.Location = New System.Drawing.Point(12, 69)
        Me.lvwContacts.Name = "lvwContacts"
        Me.lvwContacts.Size = New System.Drawing.Size(237, 306)
        Me.lvwContacts.TabIndex = 20
        Me.lvwContacts.UseCompatibleStateImageBehavior = False
        Me.lvwContacts.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        Me.ColumnHeader1.Width = 132
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Line color"
        Me.ColumnHeader2.Width = 85
        '
        'cboLineColor
        '
        Me.cboLineColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLineColor.FormattingEnabled = True
        Me.cboLineColor.Location = New System.Drawing.Point(255, 238)
        Me.cboLineColor.Name = "cboLineColor"
        Me.cboLineColor.Size = New System.Drawing.Size(111, 21)
        Me.cboLineColor.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.cboLineColor, "Select line color.")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(252, 156)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(121, 13)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "___________________"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(252, 260)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(121, 13)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "___________________"
        '
        'btnContactLineColor
        '
        Me.btnContactLineColor.Image = CType(resources.GetObject("btnContactLineColor.Image"), System.Drawing.Image)
        Me.btnContactLineColor.Location = New System.Drawing.Point(291, 190)
        Me.btnContactLineColor.Name = "btnContactLineColor"
        Me.btnContactLineColor.Size = New System.Drawing.Size(42, 42)
        Me.btnContactLineColor.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.btnContactLineColor, "Change line color.")
        Me.btnContactLineColor.UseVisualStyleBackColor = True
        '
        'lvwRequests
        '
        Me.lvwRequests.CheckBoxes = True
        Me.lvwRequests.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4})
        Me.lvwRequests.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lvwRequests.FullRowSelect = True
        Me.lvwRequests.GridLines = True
        Me.lvwRequests.Location = New System.Drawing.Point(12, 416)
        Me.lvwRequests.Name = "lvwRequests"
        Me.lvwRequests.Size = New System.Drawing.Size(237, 95)
        Me.lvwRequests.TabIndex = 26
        Me.lvwRequests.UseCompatibleStateImageBehavior = False
        Me.lvwRequests.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Date/Time"
        Me.ColumnHeader3.Width = 122
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "User"
        Me.ColumnHeader4.Width = 93
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(252, 69)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(94, 13)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "Group add/delete:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(252, 174)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "Line color:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(252, 278)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(102, 13)
        Me.Label8.TabIndex = 29
        Me.Label8.Text = "Contact add/delete:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(252, 339)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(61, 13)
        Me.Label9.TabIndex = 30
        Me.Label9.Text = "User name:"
        '
        'ContactsEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(378, 552)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lvwRequests)
        Me.Controls.Add(Me.btnContactLineColor)
        Me.Controls.Add(Me.cboLineColor)
        Me.Controls.Add(Me.lvwContacts)
        Me.Controls.Add(Me.txtContactUserName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnContactDelete)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnContactReject)
        Me.Controls.Add(Me.btnContactApprove)
        Me.Controls.Add(Me.btnContactAdd)
        Me.Controls.Add(Me.btnGroupDelete)
        Me.Controls.Add(Me.btnGroupAdd)
        Me.Controls.Add(Me.cboGroupEdit)
        Me.Controls.Add(Me.cboGroups)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ContactsEditor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Contacts Editor"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cboGroups As System.Windows.Forms.ComboBox
    Friend WithEvents cboGroupEdit As System.Windows.Forms.ComboBox
    Friend WithEvents btnGroupDelete As System.Windows.Forms.Button
    Friend WithEvents btnGroupAdd As System.Windows.Forms.Button
    Friend WithEvents btnContactAdd As System.Windows.Forms.Button
    Friend WithEvents btnContactApprove As System.Windows.Forms.Button
    Friend WithEvents btnContactReject As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnContactDelete As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtContactUserName As System.Windows.Forms.TextBox
    Friend WithEvents lvwContacts As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cboLineColor As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnContactLineColor As System.Windows.Forms.Button
    Friend WithEvents lvwRequests As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
