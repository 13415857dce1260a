<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PoiEditor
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PoiEditor))
        Me.btnClose = New System.Windows.Forms.Button
        Me.panPOI = New System.Windows.Forms.Panel
        Me.btnPoiAdd = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnPoiDelete = New System.Windows.Forms.Button
        Me.btnPoiEdit = New System.Windows.Forms.Button
        Me.btnPoiActive = New System.Windows.Forms.Button
        Me.btnPoiIcon = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(266, 255)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 12
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'panPOI
        '
        Me.panPOI.AutoScroll = True
        Me.panPOI.BackColor = System.Drawing.Color.White
        Me.panPOI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panPOI.Dock = System.Windows.Forms.DockStyle.Left
        Me.panPOI.Location = New System.Drawing.Point(0, 0)
        Me.panPOI.Name = "panPOI"
        Me.panPOI.Size = New System.Drawing.Size(260, 290)
        Me.panPOI.TabIndex = 13
        '
        'btnPoiAdd
        '
        Me.btnPoiAdd.Image = CType(resources.GetObject("btnPoiAdd.Image"), System.Drawing.Image)
        Me.btnPoiAdd.Location = New System.Drawing.Point(282, 12)
        Me.btnPoiAdd.Name = "btnPoiAdd"
        Me.btnPoiAdd.Size = New System.Drawing.Size(42, 42)
        Me.btnPoiAdd.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.btnPoiAdd, "Add new POI.")
        Me.btnPoiAdd.UseVisualStyleBackColor = True
        '
        'btnPoiDelete
        '
        Me.btnPoiDelete.Image = CType(resources.GetObject("btnPoiDelete.Image"), System.Drawing.Image)
        Me.btnPoiDelete.Location = New System.Drawing.Point(282, 156)
        Me.btnPoiDelete.Name = "btnPoiDelete"
        Me.btnPoiDelete.Size = New System.Drawing.Size(42, 42)
        Me.btnPoiDelete.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.btnPoiDelete, "Delete selected POI.")
        Me.btnPoiDelete.UseVisualStyleBackColor = True
        '
        'btnPoiEdit
        '
        Me.btnPoiEdit.Image = CType(resources.GetObject("btnPoiEdit.Image"), System.Drawing.Image)
        Me.btnPoiEdit.Location = New System.Drawing.Point(282, 60)
        Me.btnPoiEdit.Name = "btnPoiEdit"
        Me.btnPoiEdit.Size = New System.Drawing.Size(42, 42)
        Me.btnPoiEdit.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.btnPoiEdit, "Change POI name.")
        Me.btnPoiEdit.UseVisualStyleBackColor = True
        '
        'btnPoiActive
        '
        Me.btnPoiActive.Image = CType(resources.GetObject("btnPoiActive.Image"), System.Drawing.Image)
        Me.btnPoiActive.Location = New System.Drawing.Point(282, 108)
        Me.btnPoiActive.Name = "btnPoiActive"
        Me.btnPoiActive.Size = New System.Drawing.Size(42, 42)
        Me.btnPoiActive.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.btnPoiActive, "Activate/deactivate POI.")
        Me.btnPoiActive.UseVisualStyleBackColor = True
        '
        'btnPoiIcon
        '
        Me.btnPoiIcon.Image = CType(resources.GetObject("btnPoiIcon.Image"), System.Drawing.Image)
        Me.btnPoiIcon.Location = New System.Drawing.Point(282, 204)
        Me.btnPoiIcon.Name = "btnPoiIcon"
        Me.btnPoiIcon.Size = New System.Drawing.Size(42, 42)
        Me.btnPoiIcon.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.btnPoiIcon, "Change POI icon." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Note: Due to security reasons," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "icon you choose will be sent to us" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "by e" & _
                "mail, and we will post it.")
        Me.btnPoiIcon.UseVisualStyleBackColor = True
        '
        'PoiEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(349, 290)
        Me.Controls.Add(Me.btnPoiIcon)
        Me.Controls.Add(Me.btnPoiActive)
        Me.Controls.Add(Me.btnPoiDelete)
        Me.Controls.Add(Me.btnPoiEdit)
        Me.Controls.Add(Me.btnPoiAdd)
        Me.Controls.Add(Me.panPOI)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PoiEditor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "POI Editor"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents panPOI As System.Windows.Forms.Panel
    Friend WithEvents btnPoiAdd As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnPoiDelete As System.Windows.Forms.Button
    Friend WithEvents btnPoiEdit As System.Windows.Forms.Button
    Friend WithEvents btnPoiActive As System.Windows.Forms.Button
    Friend WithEvents btnPoiIcon As System.Windows.Forms.Button
End Class
