<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Sensors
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Sensors))
        Me.pbAD3 = New System.Windows.Forms.PictureBox()
        Me.pbAD4 = New System.Windows.Forms.PictureBox()
        Me.pbAD5 = New System.Windows.Forms.PictureBox()
        Me.pbAD8 = New System.Windows.Forms.PictureBox()
        Me.pbAD7 = New System.Windows.Forms.PictureBox()
        Me.pbAD6 = New System.Windows.Forms.PictureBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblAD3 = New System.Windows.Forms.Label()
        Me.lblAD4 = New System.Windows.Forms.Label()
        Me.lblAD5 = New System.Windows.Forms.Label()
        Me.lblAD6 = New System.Windows.Forms.Label()
        Me.lblAD7 = New System.Windows.Forms.Label()
        Me.lblAD8 = New System.Windows.Forms.Label()
        Me.pbEngine = New System.Windows.Forms.PictureBox()
        Me.pbSOS = New System.Windows.Forms.PictureBox()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.pboSpeeding = New System.Windows.Forms.PictureBox()
        Me.pboBattery = New System.Windows.Forms.PictureBox()
        Me.pboMovement = New System.Windows.Forms.PictureBox()
        Me.pboGeofence = New System.Windows.Forms.PictureBox()
        Me.pboPowerCut = New System.Windows.Forms.PictureBox()
        Me.pboGpsAntennaCut = New System.Windows.Forms.PictureBox()
        Me.pboHeadingChange = New System.Windows.Forms.PictureBox()
        CType(Me.pbAD3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAD4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAD5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAD8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAD7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbAD6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbEngine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbSOS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboSpeeding, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboBattery, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboMovement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboGeofence, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboPowerCut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboGpsAntennaCut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboHeadingChange, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbAD3
        '
        Me.pbAD3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbAD3.Location = New System.Drawing.Point(1, 98)
        Me.pbAD3.Name = "pbAD3"
        Me.pbAD3.Size = New System.Drawing.Size(16, 16)
        Me.pbAD3.TabIndex = 0
        Me.pbAD3.TabStop = False
        '
        'pbAD4
        '
        Me.pbAD4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbAD4.Location = New System.Drawing.Point(1, 115)
        Me.pbAD4.Name = "pbAD4"
        Me.pbAD4.Size = New System.Drawing.Size(16, 16)
        Me.pbAD4.TabIndex = 1
        Me.pbAD4.TabStop = False
        '
        'pbAD5
        '
        Me.pbAD5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbAD5.Location = New System.Drawing.Point(79, 98)
        Me.pbAD5.Name = "pbAD5"
        Me.pbAD5.Size = New System.Drawing.Size(16, 16)
        Me.pbAD5.TabIndex = 2
        Me.pbAD5.TabStop = False
        '
        'pbAD8
        '
        Me.pbAD8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbAD8.Location = New System.Drawing.Point(167, 115)
        Me.pbAD8.Name = "pbAD8"
        Me.pbAD8.Size = New System.Drawing.Size(16, 16)
        Me.pbAD8.TabIndex = 5
        Me.pbAD8.TabStop = False
        '
        'pbAD7
        '
        Me.pbAD7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbAD7.Location = New System.Drawing.Point(167, 98)
        Me.pbAD7.Name = "pbAD7"
        Me.pbAD7.Size = New System.Drawing.Size(16, 16)
        Me.pbAD7.TabIndex = 4
        Me.pbAD7.TabStop = False
        '
        'pbAD6
        '
        Me.pbAD6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbAD6.Location = New System.Drawing.Point(79, 115)
        Me.pbAD6.Name = "pbAD6"
        Me.pbAD6.Size = New System.Drawing.Size(16, 16)
        Me.pbAD6.TabIndex = 3
        Me.pbAD6.TabStop = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "ball_red2.png")
        Me.ImageList1.Images.SetKeyName(1, "ball_green2.png")
        Me.ImageList1.Images.SetKeyName(2, "ball_gray2.png")
        '
        'lblAD3
        '
        Me.lblAD3.AutoSize = True
        Me.lblAD3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblAD3.Location = New System.Drawing.Point(20, 101)
        Me.lblAD3.Name = "lblAD3"
        Me.lblAD3.Size = New System.Drawing.Size(24, 12)
        Me.lblAD3.TabIndex = 6
        Me.lblAD3.Text = "AD3"
        '
        'lblAD4
        '
        Me.lblAD4.AutoSize = True
        Me.lblAD4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblAD4.Location = New System.Drawing.Point(20, 117)
        Me.lblAD4.Name = "lblAD4"
        Me.lblAD4.Size = New System.Drawing.Size(24, 12)
        Me.lblAD4.TabIndex = 7
        Me.lblAD4.Text = "AD4"
        '
        'lblAD5
        '
        Me.lblAD5.AutoSize = True
        Me.lblAD5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblAD5.Location = New System.Drawing.Point(98, 101)
        Me.lblAD5.Name = "lblAD5"
        Me.lblAD5.Size = New System.Drawing.Size(24, 12)
        Me.lblAD5.TabIndex = 8
        Me.lblAD5.Text = "AD5"
        '
        'lblAD6
        '
        Me.lblAD6.AutoSize = True
        Me.lblAD6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblAD6.Location = New System.Drawing.Point(98, 117)
        Me.lblAD6.Name = "lblAD6"
        Me.lblAD6.Size = New System.Drawing.Size(24, 12)
        Me.lblAD6.TabIndex = 9
        Me.lblAD6.Text = "AD6"
        '
        'lblAD7
        '
        Me.lblAD7.AutoSize = True
        Me.lblAD7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblAD7.Location = New System.Drawing.Point(186, 101)
        Me.lblAD7.Name = "lblAD7"
        Me.lblAD7.Size = New System.Drawing.Size(24, 12)
        Me.lblAD7.TabIndex = 10
        Me.lblAD7.Text = "AD7"
        '
        'lblAD8
        '
        Me.lblAD8.AutoSize = True
        Me.lblAD8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblAD8.Location = New System.Drawing.Point(186, 117)
        Me.lblAD8.Name = "lblAD8"
        Me.lblAD8.Size = New System.Drawing.Size(24, 12)
        Me.lblAD8.TabIndex = 11
        Me.lblAD8.Text = "AD8"
        '
        'pbEngine
        '
        Me.pbEngine.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbEngine.Location = New System.Drawing.Point(1, 49)
        Me.pbEngine.Name = "pbEngine"
        Me.pbEngine.Size = New System.Drawing.Size(48, 48)
        Me.pbEngine.TabIndex = 12
        Me.pbEngine.TabStop = False
        '
        'pbSOS
        '
        Me.pbSOS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbSOS.Location = New System.Drawing.Point(1, 1)
        Me.pbSOS.Name = "pbSOS"
        Me.pbSOS.Size = New System.Drawing.Size(48, 48)
        Me.pbSOS.TabIndex = 13
        Me.pbSOS.TabStop = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "engine_stop2.png")
        Me.ImageList2.Images.SetKeyName(1, "engine_start2.png")
        Me.ImageList2.Images.SetKeyName(2, "engine_inactive2.png")
        Me.ImageList2.Images.SetKeyName(3, "sos_ok.png")
        Me.ImageList2.Images.SetKeyName(4, "sos_active.png")
        Me.ImageList2.Images.SetKeyName(5, "sos_inactive.png")
        Me.ImageList2.Images.SetKeyName(6, "battery.png")
        Me.ImageList2.Images.SetKeyName(7, "battery_inactive.png")
        Me.ImageList2.Images.SetKeyName(8, "geofence.png")
        Me.ImageList2.Images.SetKeyName(9, "geofence_inactive.png")
        Me.ImageList2.Images.SetKeyName(10, "gps_antenna_cut.png")
        Me.ImageList2.Images.SetKeyName(11, "gps_antenna_cut_inactive.png")
        Me.ImageList2.Images.SetKeyName(12, "heading_change.png")
        Me.ImageList2.Images.SetKeyName(13, "heading_change_inactive.png")
        Me.ImageList2.Images.SetKeyName(14, "movement.png")
        Me.ImageList2.Images.SetKeyName(15, "movement_inactive.png")
        Me.ImageList2.Images.SetKeyName(16, "powercut.png")
        Me.ImageList2.Images.SetKeyName(17, "powercut_inactive.png")
        Me.ImageList2.Images.SetKeyName(18, "speeding.png")
        Me.ImageList2.Images.SetKeyName(19, "speeding_inactive.png")
        '
        'pboSpeeding
        '
        Me.pboSpeeding.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pboSpeeding.Location = New System.Drawing.Point(49, 1)
        Me.pboSpeeding.Name = "pboSpeeding"
        Me.pboSpeeding.Size = New System.Drawing.Size(48, 48)
        Me.pboSpeeding.TabIndex = 14
        Me.pboSpeeding.TabStop = False
        '
        'pboBattery
        '
        Me.pboBattery.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pboBattery.Location = New System.Drawing.Point(49, 49)
        Me.pboBattery.Name = "pboBattery"
        Me.pboBattery.Size = New System.Drawing.Size(48, 48)
        Me.pboBattery.TabIndex = 15
        Me.pboBattery.TabStop = False
        '
        'pboMovement
        '
        Me.pboMovement.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pboMovement.Location = New System.Drawing.Point(97, 1)
        Me.pboMovement.Name = "pboMovement"
        Me.pboMovement.Size = New System.Drawing.Size(48, 48)
        Me.pboMovement.TabIndex = 16
        Me.pboMovement.TabStop = False
        '
        'pboGeofence
        '
        Me.pboGeofence.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pboGeofence.Location = New System.Drawing.Point(97, 49)
        Me.pboGeofence.Name = "pboGeofence"
        Me.pboGeofence.Size = New System.Drawing.Size(48, 48)
        Me.pboGeofence.TabIndex = 17
        Me.pboGeofence.TabStop = False
        '
        'pboPowerCut
        '
        Me.pboPowerCut.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pboPowerCut.Location = New System.Drawing.Point(145, 1)
        Me.pboPowerCut.Name = "pboPowerCut"
        Me.pboPowerCut.Size = New System.Drawing.Size(48, 48)
        Me.pboPowerCut.TabIndex = 18
        Me.pboPowerCut.TabStop = False
        '
        'pboGpsAntennaCut
        '
        Me.pboGpsAntennaCut.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pboGpsAntennaCut.Location = New System.Drawing.Point(145, 49)
        Me.pboGpsAntennaCut.Name = "pboGpsAntennaCut"
        Me.pboGpsAntennaCut.Size = New System.Drawing.Size(48, 48)
        Me.pboGpsAntennaCut.TabIndex = 19
        Me.pboGpsAntennaCut.TabStop = False
        '
        'pboHeadingChange
        '
        Me.pboHeadingChange.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pboHeadingChange.Location = New System.Drawing.Point(193, 1)
        Me.pboHeadingChange.Name = "pboHeadingChange"
        Me.pboHeadingChange.Size = New System.Drawing.Size(48, 48)
        Me.pboHeadingChange.TabIndex = 20
        Me.pboHeadingChange.TabStop = False
        '
        'Sensors
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.pboHeadingChange)
        Me.Controls.Add(Me.pboGpsAntennaCut)
        Me.Controls.Add(Me.pboPowerCut)
        Me.Controls.Add(Me.pboGeofence)
        Me.Controls.Add(Me.pboMovement)
        Me.Controls.Add(Me.pboBattery)
        Me.Controls.Add(Me.pboSpeeding)
        Me.Controls.Add(Me.pbSOS)
        Me.Controls.Add(Me.pbEngine)
        Me.Controls.Add(Me.lblAD8)
        Me.Controls.Add(Me.lblAD7)
        Me.Controls.Add(Me.lblAD6)
        Me.Controls.Add(Me.lblAD5)
        Me.Controls.Add(Me.lblAD4)
        Me.Controls.Add(Me.lblAD3)
        Me.Controls.Add(Me.pbAD8)
        Me.Controls.Add(Me.pbAD7)
        Me.Controls.Add(Me.pbAD6)
        Me.Controls.Add(Me.pbAD5)
        Me.Controls.Add(Me.pbAD4)
        Me.Controls.Add(Me.pbAD3)
        Me.Name = "Sensors"
        Me.Size = New System.Drawing.Size(242, 133)
        CType(Me.pbAD3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAD4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAD5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAD8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAD7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbAD6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbEngine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbSOS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboSpeeding, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboBattery, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboMovement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboGeofence, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboPowerCut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboGpsAntennaCut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboHeadingChange, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbAD3 As System.Windows.Forms.PictureBox
    Friend WithEvents pbAD4 As System.Windows.Forms.PictureBox
    Friend WithEvents pbAD5 As System.Windows.Forms.PictureBox
    Friend WithEvents pbAD8 As System.Windows.Forms.PictureBox
    Friend WithEvents pbAD7 As System.Windows.Forms.PictureBox
    Friend WithEvents pbAD6 As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lblAD3 As System.Windows.Forms.Label
    Friend WithEvents lblAD4 As System.Windows.Forms.Label
    Friend WithEvents lblAD5 As System.Windows.Forms.Label
    Friend WithEvents lblAD6 As System.Windows.Forms.Label
    Friend WithEvents lblAD7 As System.Windows.Forms.Label
    Friend WithEvents lblAD8 As System.Windows.Forms.Label
    Friend WithEvents pbEngine As System.Windows.Forms.PictureBox
    Friend WithEvents pbSOS As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents pboSpeeding As System.Windows.Forms.PictureBox
    Friend WithEvents pboBattery As System.Windows.Forms.PictureBox
    Friend WithEvents pboMovement As System.Windows.Forms.PictureBox
    Friend WithEvents pboGeofence As System.Windows.Forms.PictureBox
    Friend WithEvents pboPowerCut As System.Windows.Forms.PictureBox
    Friend WithEvents pboGpsAntennaCut As System.Windows.Forms.PictureBox
    Friend WithEvents pboHeadingChange As System.Windows.Forms.PictureBox

End Class
