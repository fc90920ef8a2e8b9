Partial Class frmDevotionHour
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CrystalButton1 As crystalButton
    Friend WithEvents mnuStartOnWindows As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ZBookReader1 As bookreader.ZBookReader
    Friend WithEvents CrystalButton3 As crystalButton
    Friend WithEvents CrystalButton4 As crystalButton
    Friend WithEvents CrystalButton5 As crystalButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents CrystalButton2 As crystalButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDevotionHour))
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu()
        Me.MenuItem13 = New System.Windows.Forms.MenuItem()
        Me.MenuItem14 = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.mnuStartOnWindows = New System.Windows.Forms.MenuItem()
        Me.MenuItem15 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuItem9 = New System.Windows.Forms.MenuItem()
        Me.MenuItem12 = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.MenuItem11 = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ZBookReader1 = New bookreader.ZBookReader()
        Me.CrystalButton1 = New crystalButton()
        Me.CrystalButton3 = New crystalButton()
        Me.CrystalButton4 = New crystalButton()
        Me.CrystalButton5 = New crystalButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.CrystalButton2 = New crystalButton()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList2
        '
        Me.ImageList2.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.ImageList2.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Magenta
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem13, Me.MenuItem14, Me.MenuItem1, Me.mnuStartOnWindows, Me.MenuItem15, Me.MenuItem2, Me.MenuItem5, Me.MenuItem4, Me.MenuItem6, Me.MenuItem9, Me.MenuItem12, Me.MenuItem10, Me.MenuItem11, Me.MenuItem8, Me.MenuItem7, Me.MenuItem3})
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 0
        Me.MenuItem13.Text = "About"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 1
        Me.MenuItem14.Text = "-"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 2
        Me.MenuItem1.Text = "View Today's Devotion"
        '
        'mnuStartOnWindows
        '
        Me.mnuStartOnWindows.Checked = True
        Me.mnuStartOnWindows.Index = 3
        Me.mnuStartOnWindows.Text = "Start when Windows starts"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 4
        Me.MenuItem15.Text = "Print Devotion..."
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 5
        Me.MenuItem2.Text = "-"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 6
        Me.MenuItem5.Text = "Visit Bluebird Apps"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 7
        Me.MenuItem4.Text = "Contact Us"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 8
        Me.MenuItem6.Text = "-"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 9
        Me.MenuItem9.Text = "Speak Devotion..."
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 10
        Me.MenuItem12.Text = "Stop Speaking..."
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 11
        Me.MenuItem10.Text = "Save Devotion Speech as .wav..."
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 12
        Me.MenuItem11.Text = "Speech Options..."
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 13
        Me.MenuItem8.Text = "-"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 14
        Me.MenuItem7.Text = "Help"
        Me.MenuItem7.Visible = False
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 15
        Me.MenuItem3.Text = "Exit"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CalendarMonthBackground = System.Drawing.Color.LightGoldenrodYellow
        Me.DateTimePicker1.CalendarTitleBackColor = System.Drawing.Color.RoyalBlue
        Me.DateTimePicker1.CalendarTitleForeColor = System.Drawing.Color.White
        Me.DateTimePicker1.CustomFormat = ""
        Me.DateTimePicker1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(40, 8)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(96, 22)
        Me.DateTimePicker1.TabIndex = 7
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.White
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(488, 8)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(88, 24)
        Me.Button3.TabIndex = 8
        Me.Button3.Text = "Options"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 600000
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.ZBookReader1)
        Me.Panel1.Location = New System.Drawing.Point(24, 117)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(432, 176)
        Me.Panel1.TabIndex = 9
        '
        'ZBookReader1
        '
        Me.ZBookReader1.BackColor = System.Drawing.Color.White
        Me.ZBookReader1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZBookReader1.ForeColor = System.Drawing.Color.White
        Me.ZBookReader1.Location = New System.Drawing.Point(0, 0)
        Me.ZBookReader1.Name = "ZBookReader1"
        Me.ZBookReader1.Size = New System.Drawing.Size(432, 176)
        Me.ZBookReader1.TabIndex = 0
        '
        'CrystalButton1
        '
        Me.CrystalButton1.BackColor = System.Drawing.Color.Gainsboro
        Me.CrystalButton1.CaptionText = "Print"
        Me.CrystalButton1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CrystalButton1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CrystalButton1.Location = New System.Drawing.Point(24, 304)
        Me.CrystalButton1.Name = "CrystalButton1"
        Me.CrystalButton1.Size = New System.Drawing.Size(80, 24)
        Me.CrystalButton1.TabIndex = 10
        '
        'CrystalButton3
        '
        Me.CrystalButton3.BackColor = System.Drawing.Color.Gainsboro
        Me.CrystalButton3.CaptionText = "<"
        Me.CrystalButton3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CrystalButton3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CrystalButton3.Location = New System.Drawing.Point(8, 8)
        Me.CrystalButton3.Name = "CrystalButton3"
        Me.CrystalButton3.Size = New System.Drawing.Size(24, 24)
        Me.CrystalButton3.TabIndex = 12
        '
        'CrystalButton4
        '
        Me.CrystalButton4.BackColor = System.Drawing.Color.Gainsboro
        Me.CrystalButton4.CaptionText = ">"
        Me.CrystalButton4.Cursor = System.Windows.Forms.Cursors.Default
        Me.CrystalButton4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CrystalButton4.Location = New System.Drawing.Point(144, 8)
        Me.CrystalButton4.Name = "CrystalButton4"
        Me.CrystalButton4.Size = New System.Drawing.Size(24, 24)
        Me.CrystalButton4.TabIndex = 13
        '
        'CrystalButton5
        '
        Me.CrystalButton5.BackColor = System.Drawing.Color.Gainsboro
        Me.CrystalButton5.CaptionText = "Options"
        Me.CrystalButton5.Cursor = System.Windows.Forms.Cursors.Default
        Me.CrystalButton5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CrystalButton5.Location = New System.Drawing.Point(392, 5)
        Me.CrystalButton5.Name = "CrystalButton5"
        Me.CrystalButton5.Size = New System.Drawing.Size(80, 32)
        Me.CrystalButton5.TabIndex = 14
        '
        'RadioButton1
        '
        Me.RadioButton1.BackColor = System.Drawing.Color.AliceBlue
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioButton1.Location = New System.Drawing.Point(2, 2)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(74, 24)
        Me.RadioButton1.TabIndex = 15
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Morning"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.RadioButton2)
        Me.Panel2.Controls.Add(Me.RadioButton1)
        Me.Panel2.DockPadding.All = 2
        Me.Panel2.Location = New System.Drawing.Point(376, 48)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(80, 56)
        Me.Panel2.TabIndex = 16
        '
        'RadioButton2
        '
        Me.RadioButton2.BackColor = System.Drawing.Color.AliceBlue
        Me.RadioButton2.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButton2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioButton2.Location = New System.Drawing.Point(2, 26)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(74, 24)
        Me.RadioButton2.TabIndex = 16
        Me.RadioButton2.Text = "Evening"
        '
        'Timer3
        '
        Me.Timer3.Enabled = True
        Me.Timer3.Interval = 1000
        '
        'CrystalButton2
        '
        Me.CrystalButton2.BackColor = System.Drawing.Color.Gainsboro
        Me.CrystalButton2.CaptionText = "Copy Text"
        Me.CrystalButton2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CrystalButton2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CrystalButton2.Location = New System.Drawing.Point(112, 304)
        Me.CrystalButton2.Name = "CrystalButton2"
        Me.CrystalButton2.Size = New System.Drawing.Size(80, 24)
        Me.CrystalButton2.TabIndex = 17
        '
        'frmDevotionHour
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(480, 342)
        Me.Controls.Add(Me.CrystalButton2)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.CrystalButton5)
        Me.Controls.Add(Me.CrystalButton4)
        Me.Controls.Add(Me.CrystalButton3)
        Me.Controls.Add(Me.CrystalButton1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmDevotionHour"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Daily Light"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
