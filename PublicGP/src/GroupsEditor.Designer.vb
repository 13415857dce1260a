<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GroupsEditor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GroupsEditor))
        Me.lstGroups = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnGroupAdd = New System.Windows.Forms.Button()
        Me.btnGroupEdit = New System.Windows.Forms.Button()
        Me.btnGroupDelete = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'lstGroups
        '
        Me.lstGroups.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lstGroups.FormattingEnabled = True
        Me.lstGroups.ItemHeight = 24
        Me.lstGroups.Location = New System.Drawing.Point(12, 25)
        Me.lstGroups.Name = "lstGroups"
        Me.lstGroups.Size = New System.Drawing.Size(173, 148)
        Me.lstGroups.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Groups:"
        '
        'btnGroupAdd
        '
        Me.btnGroupAdd.Image = CType(resources.GetObject("btnGroupAdd.Image"), System.Drawing.Image)
        Me.btnGroupAdd.Location = New System.Drawing.Point(191, 25)
        Me.btnGroupAdd.Name = "btnGroupAdd"
        Me.btnGroupAdd.Size = New System.Drawing.Size(42, 42)
        Me.btnGroupAdd.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btnGroupAdd, "Add new group name.")
        Me.btnGroupAdd.UseVisualStyleBackColor = True
        '
        'btnGroupEdit
        '
        Me.btnGroupEdit.Image = CType(resources.GetObject("btnGroupEdit.Image"), System.Drawing.Image)
        Me.btnGroupEdit.Location = New System.Drawing.Point(191, 73)
        Me.btnGroupEdit.Name = "btnGroupEdit"
        Me.btnGroupEdit.Size = New System.Drawing.Size(42, 42)
        Me.btnGroupEdit.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.btnGroupEdit, "Rename selected group.")
        Me.btnGroupEdit.UseVisualStyleBackColor = True
        '
        'btnGroupDelete
        '
        Me.btnGroupDelete.Image = CType(resources.GetObject("btnGroupDelete.Image"), System.Drawing.Image)
        Me.btnGroupDelete.Location = New System.Drawing.Point(191, 121)
        Me.btnGroupDelete.Name = "btnGroupDelete"
        Me.btnGroupDelete.Size = New System.Drawing.Size(42, 42)
        Me.btnGroupDelete.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.btnGroupDelete, "Deleted selected group.")
        Me.btnGroupDelete.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(83, 179)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'GroupsEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(240, 206)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnGroupDelete)
        Me.Controls.Add(Me.btnGroupEdit)
        Me.Controls.Add(Me.btnGroupAdd)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstGroups)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GroupsEditor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Groups Editor"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstGroups As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnGroupAdd As System.Windows.Forms.Button
    Friend WithEvents btnGroupEdit As System.Windows.Forms.Button
    Friend WithEvents btnGroupDelete As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
