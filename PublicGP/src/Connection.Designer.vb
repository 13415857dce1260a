<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Connection
    Inherits System.Windows.Forms.UserControl

    'UserControl1 überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Connection))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkSelect = New System.Windows.Forms.CheckBox()
        Me.pboImage = New System.Windows.Forms.PictureBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.pboStatus = New System.Windows.Forms.PictureBox()
        Me.lblColor = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.pboImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 152.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 4.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.chkSelect, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pboImage, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblName, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pboStatus, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblColor, 4, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(240, 40)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'chkSelect
        '
        Me.chkSelect.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkSelect.BackColor = System.Drawing.Color.White
        Me.chkSelect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkSelect.Location = New System.Drawing.Point(3, 3)
        Me.chkSelect.Name = "chkSelect"
        Me.chkSelect.Size = New System.Drawing.Size(14, 34)
        Me.chkSelect.TabIndex = 0
        Me.chkSelect.UseVisualStyleBackColor = False
        '
        'pboImage
        '
        Me.pboImage.BackColor = System.Drawing.Color.White
        Me.pboImage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pboImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pboImage.ErrorImage = CType(resources.GetObject("pboImage.ErrorImage"), System.Drawing.Image)
        Me.pboImage.Location = New System.Drawing.Point(20, 0)
        Me.pboImage.Margin = New System.Windows.Forms.Padding(0)
        Me.pboImage.Name = "pboImage"
        Me.pboImage.Size = New System.Drawing.Size(32, 40)
        Me.pboImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pboImage.TabIndex = 1
        Me.pboImage.TabStop = False
        Me.pboImage.WaitOnLoad = True
        '
        'lblName
        '
        Me.lblName.AutoEllipsis = True
        Me.lblName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblName.Location = New System.Drawing.Point(55, 0)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(146, 40)
        Me.lblName.TabIndex = 2
        Me.lblName.Text = "Label1"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pboStatus
        '
        Me.pboStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pboStatus.Location = New System.Drawing.Point(204, 0)
        Me.pboStatus.Margin = New System.Windows.Forms.Padding(0)
        Me.pboStatus.Name = "pboStatus"
        Me.pboStatus.Size = New System.Drawing.Size(32, 40)
        Me.pboStatus.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pboStatus.TabIndex = 3
        Me.pboStatus.TabStop = False
        '
        'lblColor
        '
        Me.lblColor.AutoSize = True
        Me.lblColor.BackColor = System.Drawing.Color.Black
        Me.lblColor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblColor.Location = New System.Drawing.Point(236, 0)
        Me.lblColor.Margin = New System.Windows.Forms.Padding(0)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(4, 40)
        Me.lblColor.TabIndex = 4
        Me.lblColor.Text = "Label1"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "status_off.png")
        Me.ImageList1.Images.SetKeyName(1, "status_on.png")
        '
        'Connection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "Connection"
        Me.Size = New System.Drawing.Size(240, 40)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.pboImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkSelect As System.Windows.Forms.CheckBox
    Friend WithEvents pboImage As System.Windows.Forms.PictureBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents pboStatus As System.Windows.Forms.PictureBox
    Friend WithEvents lblColor As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
