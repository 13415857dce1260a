<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BatteryLevel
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BatteryLevel))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblBattery = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "battery_0_s.png")
        Me.ImageList1.Images.SetKeyName(1, "battery_10_s.png")
        Me.ImageList1.Images.SetKeyName(2, "battery_20_s.png")
        Me.ImageList1.Images.SetKeyName(3, "battery_30_s.png")
        Me.ImageList1.Images.SetKeyName(4, "battery_40_s.png")
        Me.ImageList1.Images.SetKeyName(5, "battery_50_s.png")
        Me.ImageList1.Images.SetKeyName(6, "battery_60_s.png")
        Me.ImageList1.Images.SetKeyName(7, "battery_70_s.png")
        Me.ImageList1.Images.SetKeyName(8, "battery_80_s.png")
        Me.ImageList1.Images.SetKeyName(9, "battery_90_s.png")
        Me.ImageList1.Images.SetKeyName(10, "battery_100_s.png")
        '
        'lblBattery
        '
        Me.lblBattery.BackColor = System.Drawing.Color.Transparent
        Me.lblBattery.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblBattery.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblBattery.Location = New System.Drawing.Point(0, 93)
        Me.lblBattery.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblBattery.Name = "lblBattery"
        Me.lblBattery.Size = New System.Drawing.Size(28, 25)
        Me.lblBattery.TabIndex = 0
        Me.lblBattery.Text = "11.87" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Volt"
        Me.lblBattery.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'BatteryLevel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Controls.Add(Me.lblBattery)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "BatteryLevel"
        Me.Size = New System.Drawing.Size(28, 118)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lblBattery As System.Windows.Forms.Label

End Class
