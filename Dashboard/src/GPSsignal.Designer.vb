<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GPSsignal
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GPSsignal))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblGPS = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "gps_0.png")
        Me.ImageList1.Images.SetKeyName(1, "gps_1.png")
        Me.ImageList1.Images.SetKeyName(2, "gps_2.png")
        Me.ImageList1.Images.SetKeyName(3, "gps_3.png")
        Me.ImageList1.Images.SetKeyName(4, "gps_4.png")
        '
        'lblGPS
        '
        Me.lblGPS.BackColor = System.Drawing.Color.Transparent
        Me.lblGPS.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblGPS.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblGPS.Location = New System.Drawing.Point(0, 28)
        Me.lblGPS.Name = "lblGPS"
        Me.lblGPS.Size = New System.Drawing.Size(53, 12)
        Me.lblGPS.TabIndex = 0
        Me.lblGPS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'GPSsignal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Controls.Add(Me.lblGPS)
        Me.DoubleBuffered = True
        Me.Name = "GPSsignal"
        Me.Size = New System.Drawing.Size(53, 40)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lblGPS As System.Windows.Forms.Label

End Class
