<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FuelLevel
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FuelLevel))
        Me.ImageList1 = New System.Windows.Forms.ImageList()
        Me.lblFuel = New System.Windows.Forms.Label()
        Me.lblLiter = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "fuel_0_s.png")
        Me.ImageList1.Images.SetKeyName(1, "fuel_10_s.png")
        Me.ImageList1.Images.SetKeyName(2, "fuel_20_s.png")
        Me.ImageList1.Images.SetKeyName(3, "fuel_30_s.png")
        Me.ImageList1.Images.SetKeyName(4, "fuel_40_s.png")
        Me.ImageList1.Images.SetKeyName(5, "fuel_50_s.png")
        Me.ImageList1.Images.SetKeyName(6, "fuel_60_s.png")
        Me.ImageList1.Images.SetKeyName(7, "fuel_70_s.png")
        Me.ImageList1.Images.SetKeyName(8, "fuel_80_s.png")
        Me.ImageList1.Images.SetKeyName(9, "fuel_90_s.png")
        Me.ImageList1.Images.SetKeyName(10, "fuel_100_s.png")
        '
        'lblFuel
        '
        Me.lblFuel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFuel.BackColor = System.Drawing.Color.Transparent
        Me.lblFuel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblFuel.Location = New System.Drawing.Point(80, 48)
        Me.lblFuel.Name = "lblFuel"
        Me.lblFuel.Size = New System.Drawing.Size(34, 17)
        Me.lblFuel.TabIndex = 0
        Me.lblFuel.Text = "100%"
        Me.lblFuel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLiter
        '
        Me.lblLiter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLiter.BackColor = System.Drawing.Color.Transparent
        Me.lblLiter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblLiter.Location = New System.Drawing.Point(3, 48)
        Me.lblLiter.Name = "lblLiter"
        Me.lblLiter.Size = New System.Drawing.Size(34, 17)
        Me.lblLiter.TabIndex = 1
        Me.lblLiter.Text = "0.0L"
        Me.lblLiter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FuelLevel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Controls.Add(Me.lblLiter)
        Me.Controls.Add(Me.lblFuel)
        Me.DoubleBuffered = True
        Me.Name = "FuelLevel"
        Me.Size = New System.Drawing.Size(117, 65)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lblFuel As System.Windows.Forms.Label
    Friend WithEvents lblLiter As System.Windows.Forms.Label

End Class
