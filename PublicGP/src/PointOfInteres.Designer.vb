<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PointOfInteres
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PointOfInteres))
        Me.chkSelect = New System.Windows.Forms.CheckBox()
        Me.pboImage = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblLatitude = New System.Windows.Forms.Label()
        Me.lblLongitude = New System.Windows.Forms.Label()
        Me.pboActive = New System.Windows.Forms.PictureBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.pboImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.pboActive, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkSelect
        '
        Me.chkSelect.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkSelect.BackColor = System.Drawing.Color.White
        Me.chkSelect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkSelect.Location = New System.Drawing.Point(3, 3)
        Me.chkSelect.Name = "chkSelect"
        Me.TableLayoutPanel1.SetRowSpan(Me.chkSelect, 2)
        Me.chkSelect.Size = New System.Drawing.Size(14, 34)
        Me.chkSelect.TabIndex = 1
        Me.chkSelect.UseVisualStyleBackColor = False
        '
        'pboImage
        '
        Me.pboImage.BackColor = System.Drawing.Color.White
        Me.pboImage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pboImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pboImage.Location = New System.Drawing.Point(20, 0)
        Me.pboImage.Margin = New System.Windows.Forms.Padding(0)
        Me.pboImage.Name = "pboImage"
        Me.TableLayoutPanel1.SetRowSpan(Me.pboImage, 2)
        Me.pboImage.Size = New System.Drawing.Size(32, 40)
        Me.pboImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pboImage.TabIndex = 2
        Me.pboImage.TabStop = False
        Me.pboImage.WaitOnLoad = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 56.28743!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 43.71257!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblName, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pboImage, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.chkSelect, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblLatitude, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblLongitude, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.pboActive, 4, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(240, 40)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lblName
        '
        Me.lblName.AutoEllipsis = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblName, 2)
        Me.lblName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblName.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblName.Location = New System.Drawing.Point(55, 0)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(161, 20)
        Me.lblName.TabIndex = 3
        Me.lblName.Text = "Label1"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLatitude
        '
        Me.lblLatitude.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLatitude.Location = New System.Drawing.Point(55, 20)
        Me.lblLatitude.Name = "lblLatitude"
        Me.lblLatitude.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.lblLatitude.Size = New System.Drawing.Size(88, 20)
        Me.lblLatitude.TabIndex = 4
        Me.lblLatitude.Text = "0"
        Me.lblLatitude.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblLongitude
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblLongitude, 2)
        Me.lblLongitude.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLongitude.Location = New System.Drawing.Point(149, 20)
        Me.lblLongitude.Name = "lblLongitude"
        Me.lblLongitude.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.lblLongitude.Size = New System.Drawing.Size(88, 20)
        Me.lblLongitude.TabIndex = 5
        Me.lblLongitude.Text = "0"
        Me.lblLongitude.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'pboActive
        '
        Me.pboActive.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pboActive.Location = New System.Drawing.Point(219, 0)
        Me.pboActive.Margin = New System.Windows.Forms.Padding(0)
        Me.pboActive.Name = "pboActive"
        Me.pboActive.Size = New System.Drawing.Size(21, 20)
        Me.pboActive.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pboActive.TabIndex = 6
        Me.pboActive.TabStop = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "ball_red.png")
        Me.ImageList1.Images.SetKeyName(1, "ball_green.png")
        '
        'PointOfInteres
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "PointOfInteres"
        Me.Size = New System.Drawing.Size(240, 40)
        CType(Me.pboImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.pboActive, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkSelect As System.Windows.Forms.CheckBox
    Friend WithEvents pboImage As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblLatitude As System.Windows.Forms.Label
    Friend WithEvents lblLongitude As System.Windows.Forms.Label
    Friend WithEvents pboActive As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

End Class
