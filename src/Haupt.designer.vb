Partial Class Haupt
    Inherits System.Windows.Forms.Form

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.TB_kommunikation = New System.Windows.Forms.TextBox
        Me.CBComPort = New System.Windows.Forms.ComboBox
        Me.BT_Port = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar
        Me.GB_Auswahl = New System.Windows.Forms.GroupBox
        Me.RB_K4 = New System.Windows.Forms.RadioButton
        Me.RB_K3 = New System.Windows.Forms.RadioButton
        Me.RB_K2 = New System.Windows.Forms.RadioButton
        Me.CB_Modus = New System.Windows.Forms.ComboBox
        Me.CB_Zaehler_max = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.GB_Modus = New System.Windows.Forms.GroupBox
        Me.RB_PC = New System.Windows.Forms.RadioButton
        Me.RB_Jumper = New System.Windows.Forms.RadioButton
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.CB_Max_Schritte = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.BT_DatenSchreiben = New System.Windows.Forms.Button
        Me.CB_Synchron = New System.Windows.Forms.CheckBox
        Me.CB_Invertiert = New System.Windows.Forms.CheckBox
        Me.BT_PC_save = New System.Windows.Forms.Button
        Me.BT_PC_Lesen = New System.Windows.Forms.Button
        Me.BT_Test = New System.Windows.Forms.Button
        Me.BT_Debug = New System.Windows.Forms.Button
        Me.PB_Uebertragung = New System.Windows.Forms.PictureBox
        Me.BT_Sim = New System.Windows.Forms.Button
        Me.LB_Schritt = New System.Windows.Forms.Label
        Me.LB_Anschluss = New System.Windows.Forms.Label
        Me.LB_Alle = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.PB_Info = New System.Windows.Forms.PictureBox
        Me.BT_Werkseinstellung = New System.Windows.Forms.Button
        Me.CB_Timer0 = New System.Windows.Forms.CheckBox
        Me.GB_Auswahl.SuspendLayout()
        Me.GB_Modus.SuspendLayout()
        CType(Me.PB_Uebertragung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Info, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'SerialPort1
        Me.SerialPort1.BaudRate = 19200
        'TB_kommunikation
        Me.TB_kommunikation.Location = New System.Drawing.Point(500, 13)
        Me.TB_kommunikation.Multiline = True
        Me.TB_kommunikation.Name = "TB_kommunikation"
        Me.TB_kommunikation.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TB_kommunikation.Size = New System.Drawing.Size(279, 474)
        Me.TB_kommunikation.TabIndex = 0
        Me.TB_kommunikation.Visible = False
        'CBComPort
        Me.CBComPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBComPort.FormattingEnabled = True
        Me.CBComPort.Location = New System.Drawing.Point(27, 61)
        Me.CBComPort.Name = "CBComPort"
        Me.CBComPort.Size = New System.Drawing.Size(68, 21)
        Me.CBComPort.TabIndex = 11
        'BT_Port
        Me.BT_Port.Location = New System.Drawing.Point(101, 61)
        Me.BT_Port.Name = "BT_Port"
        Me.BT_Port.Size = New System.Drawing.Size(74, 23)
        Me.BT_Port.TabIndex = 12
        Me.BT_Port.Text = "Öffnen"
        Me.BT_Port.UseVisualStyleBackColor = True
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(143, 20)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Version unbekannt"
        'VScrollBar1
        Me.VScrollBar1.LargeChange = 16
        Me.VScrollBar1.Location = New System.Drawing.Point(463, 82)
        Me.VScrollBar1.Minimum = 1
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(16, 378)
        Me.VScrollBar1.TabIndex = 33
        Me.VScrollBar1.Value = 1
        Me.VScrollBar1.Visible = False
        'GB_Auswahl
        Me.GB_Auswahl.Controls.Add(Me.RB_K4)
        Me.GB_Auswahl.Controls.Add(Me.RB_K3)
        Me.GB_Auswahl.Controls.Add(Me.RB_K2)
        Me.GB_Auswahl.Location = New System.Drawing.Point(27, 145)
        Me.GB_Auswahl.Name = "GB_Auswahl"
        Me.GB_Auswahl.Size = New System.Drawing.Size(148, 39)
        Me.GB_Auswahl.TabIndex = 35
        Me.GB_Auswahl.TabStop = False
        Me.GB_Auswahl.Text = "Auswahl Anschluss"
        'RB_K4
        Me.RB_K4.AutoSize = True
        Me.RB_K4.Enabled = False
        Me.RB_K4.Location = New System.Drawing.Point(104, 19)
        Me.RB_K4.Name = "RB_K4"
        Me.RB_K4.Size = New System.Drawing.Size(38, 17)
        Me.RB_K4.TabIndex = 36
        Me.RB_K4.TabStop = True
        Me.RB_K4.Text = "K4"
        Me.RB_K4.UseVisualStyleBackColor = True
        'RB_K3
        Me.RB_K3.AutoSize = True
        Me.RB_K3.Enabled = False
        Me.RB_K3.Location = New System.Drawing.Point(55, 19)
        Me.RB_K3.Name = "RB_K3"
        Me.RB_K3.Size = New System.Drawing.Size(38, 17)
        Me.RB_K3.TabIndex = 1
        Me.RB_K3.TabStop = True
        Me.RB_K3.Text = "K3"
        Me.RB_K3.UseVisualStyleBackColor = True
        'RB_K2
        Me.RB_K2.AutoSize = True
        Me.RB_K2.Enabled = False
        Me.RB_K2.Location = New System.Drawing.Point(6, 19)
        Me.RB_K2.Name = "RB_K2"
        Me.RB_K2.Size = New System.Drawing.Size(38, 17)
        Me.RB_K2.TabIndex = 0
        Me.RB_K2.TabStop = True
        Me.RB_K2.Text = "K2"
        Me.RB_K2.UseVisualStyleBackColor = True
        'CB_Modus
        Me.CB_Modus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Modus.Enabled = False
        Me.CB_Modus.FormattingEnabled = True
        Me.CB_Modus.Location = New System.Drawing.Point(24, 207)
        Me.CB_Modus.Name = "CB_Modus"
        Me.CB_Modus.Size = New System.Drawing.Size(151, 21)
        Me.CB_Modus.TabIndex = 36
        'CB_Zaehler_max
        Me.CB_Zaehler_max.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Zaehler_max.Enabled = False
        Me.CB_Zaehler_max.FormattingEnabled = True
        Me.CB_Zaehler_max.Location = New System.Drawing.Point(24, 253)
        Me.CB_Zaehler_max.Name = "CB_Zaehler_max"
        Me.CB_Zaehler_max.Size = New System.Drawing.Size(151, 21)
        Me.CB_Zaehler_max.TabIndex = 37
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(24, 188)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 13)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "Betriebsart"
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(24, 280)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 13)
        Me.Label4.TabIndex = 40
        Me.Label4.Text = "Anzahl Schritte"
        'Label5
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(24, 234)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 13)
        Me.Label5.TabIndex = 41
        Me.Label5.Text = "Zeit pro Schritt"
        'GB_Modus
        Me.GB_Modus.Controls.Add(Me.RB_PC)
        Me.GB_Modus.Controls.Add(Me.RB_Jumper)
        Me.GB_Modus.Location = New System.Drawing.Point(27, 100)
        Me.GB_Modus.Name = "GB_Modus"
        Me.GB_Modus.Size = New System.Drawing.Size(148, 39)
        Me.GB_Modus.TabIndex = 42
        Me.GB_Modus.TabStop = False
        Me.GB_Modus.Text = "Einstellung"
        'RB_PC
        Me.RB_PC.AutoSize = True
        Me.RB_PC.Enabled = False
        Me.RB_PC.Location = New System.Drawing.Point(74, 16)
        Me.RB_PC.Name = "RB_PC"
        Me.RB_PC.Size = New System.Drawing.Size(39, 17)
        Me.RB_PC.TabIndex = 1
        Me.RB_PC.TabStop = True
        Me.RB_PC.Text = "PC"
        Me.RB_PC.UseVisualStyleBackColor = True
        'RB_Jumper
        Me.RB_Jumper.AutoSize = True
        Me.RB_Jumper.Enabled = False
        Me.RB_Jumper.Location = New System.Drawing.Point(7, 16)
        Me.RB_Jumper.Name = "RB_Jumper"
        Me.RB_Jumper.Size = New System.Drawing.Size(59, 17)
        Me.RB_Jumper.TabIndex = 0
        Me.RB_Jumper.TabStop = True
        Me.RB_Jumper.Text = "Jumper"
        Me.RB_Jumper.UseVisualStyleBackColor = True
        'Timer1
        Me.Timer1.Interval = 150
        'CB_Max_Schritte
        Me.CB_Max_Schritte.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Max_Schritte.Enabled = False
        Me.CB_Max_Schritte.FormattingEnabled = True
        Me.CB_Max_Schritte.Location = New System.Drawing.Point(24, 299)
        Me.CB_Max_Schritte.Name = "CB_Max_Schritte"
        Me.CB_Max_Schritte.Size = New System.Drawing.Size(151, 21)
        Me.CB_Max_Schritte.TabIndex = 44
        'Label6
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(25, 42)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(153, 13)
        Me.Label6.TabIndex = 45
        Me.Label6.Text = "Verbindung zum Lichtcomputer"
        'BT_DatenSchreiben
        Me.BT_DatenSchreiben.Enabled = False
        Me.BT_DatenSchreiben.Location = New System.Drawing.Point(24, 411)
        Me.BT_DatenSchreiben.Name = "BT_DatenSchreiben"
        Me.BT_DatenSchreiben.Size = New System.Drawing.Size(148, 23)
        Me.BT_DatenSchreiben.TabIndex = 46
        Me.BT_DatenSchreiben.Text = "Daten im LC speichern"
        Me.BT_DatenSchreiben.UseVisualStyleBackColor = True
        'CB_Synchron
        Me.CB_Synchron.AutoSize = True
        Me.CB_Synchron.Enabled = False
        Me.CB_Synchron.Location = New System.Drawing.Point(24, 357)
        Me.CB_Synchron.Name = "CB_Synchron"
        Me.CB_Synchron.Size = New System.Drawing.Size(71, 17)
        Me.CB_Synchron.TabIndex = 47
        Me.CB_Synchron.Text = "Synchron"
        Me.CB_Synchron.UseVisualStyleBackColor = True
        'CB_Invertiert
        Me.CB_Invertiert.AutoSize = True
        Me.CB_Invertiert.Enabled = False
        Me.CB_Invertiert.Location = New System.Drawing.Point(24, 380)
        Me.CB_Invertiert.Name = "CB_Invertiert"
        Me.CB_Invertiert.Size = New System.Drawing.Size(117, 17)
        Me.CB_Invertiert.TabIndex = 48
        Me.CB_Invertiert.Text = "Ausgänge invertiert"
        Me.CB_Invertiert.UseVisualStyleBackColor = True
        'BT_PC_save
        Me.BT_PC_save.Enabled = False
        Me.BT_PC_save.Location = New System.Drawing.Point(24, 440)
        Me.BT_PC_save.Name = "BT_PC_save"
        Me.BT_PC_save.Size = New System.Drawing.Size(148, 23)
        Me.BT_PC_save.TabIndex = 50
        Me.BT_PC_save.Text = "Daten im PC speichern"
        Me.BT_PC_save.UseVisualStyleBackColor = True
        'BT_PC_Lesen
        Me.BT_PC_Lesen.Enabled = False
        Me.BT_PC_Lesen.Location = New System.Drawing.Point(24, 469)
        Me.BT_PC_Lesen.Name = "BT_PC_Lesen"
        Me.BT_PC_Lesen.Size = New System.Drawing.Size(148, 23)
        Me.BT_PC_Lesen.TabIndex = 51
        Me.BT_PC_Lesen.Text = "Daten vom PC lesen"
        Me.BT_PC_Lesen.UseVisualStyleBackColor = True
        'BT_Test
        Me.BT_Test.Enabled = False
        Me.BT_Test.Location = New System.Drawing.Point(24, 498)
        Me.BT_Test.Name = "BT_Test"
        Me.BT_Test.Size = New System.Drawing.Size(148, 23)
        Me.BT_Test.TabIndex = 52
        Me.BT_Test.Text = "Test Lichtcomputer"
        Me.BT_Test.UseVisualStyleBackColor = True
        'BT_Debug
        Me.BT_Debug.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.BT_Debug.BackgroundImage = My.Resources.Resources.debug_ein
        Me.BT_Debug.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BT_Debug.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BT_Debug.Location = New System.Drawing.Point(494, 251)
        Me.BT_Debug.Name = "BT_Debug"
        Me.BT_Debug.Size = New System.Drawing.Size(23, 47)
        Me.BT_Debug.TabIndex = 49
        Me.BT_Debug.UseVisualStyleBackColor = True
        'PB_Uebertragung
        Me.PB_Uebertragung.Location = New System.Drawing.Point(201, 185)
        Me.PB_Uebertragung.Name = "PB_Uebertragung"
        Me.PB_Uebertragung.Size = New System.Drawing.Size(200, 100)
        Me.PB_Uebertragung.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PB_Uebertragung.TabIndex = 43
        Me.PB_Uebertragung.TabStop = False
        Me.PB_Uebertragung.Visible = False
        'BT_Sim
        Me.BT_Sim.Location = New System.Drawing.Point(326, 504)
        Me.BT_Sim.Name = "BT_Sim"
        Me.BT_Sim.Size = New System.Drawing.Size(75, 23)
        Me.BT_Sim.TabIndex = 53
        Me.BT_Sim.Text = "Simulation"
        Me.BT_Sim.UseVisualStyleBackColor = True
        Me.BT_Sim.Visible = False
        'LB_Schritt
        Me.LB_Schritt.AutoSize = True
        Me.LB_Schritt.Location = New System.Drawing.Point(192, 69)
        Me.LB_Schritt.Name = "LB_Schritt"
        Me.LB_Schritt.Size = New System.Drawing.Size(37, 13)
        Me.LB_Schritt.TabIndex = 54
        Me.LB_Schritt.Text = "Schritt"
        Me.LB_Schritt.Visible = False
        'LB_Anschluss
        Me.LB_Anschluss.AutoSize = True
        Me.LB_Anschluss.Location = New System.Drawing.Point(235, 69)
        Me.LB_Anschluss.Name = "LB_Anschluss"
        Me.LB_Anschluss.Size = New System.Drawing.Size(95, 13)
        Me.LB_Anschluss.TabIndex = 55
        Me.LB_Anschluss.Text = "Anschlüsse 1 bis 8"
        Me.LB_Anschluss.Visible = False
        'LB_Alle
        Me.LB_Alle.AutoSize = True
        Me.LB_Alle.Location = New System.Drawing.Point(419, 69)
        Me.LB_Alle.Name = "LB_Alle"
        Me.LB_Alle.Size = New System.Drawing.Size(24, 13)
        Me.LB_Alle.TabIndex = 56
        Me.LB_Alle.Text = "Alle"
        Me.LB_Alle.Visible = False
        'TextBox1
        Me.TextBox1.Location = New System.Drawing.Point(201, 504)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 20)
        Me.TextBox1.TabIndex = 57
        Me.TextBox1.Visible = False
        'PB_Info
        Me.PB_Info.Image = My.Resources.Resources.Info
        Me.PB_Info.Location = New System.Drawing.Point(460, 12)
        Me.PB_Info.Name = "PB_Info"
        Me.PB_Info.Size = New System.Drawing.Size(19, 19)
        Me.PB_Info.TabIndex = 60
        Me.PB_Info.TabStop = False
        'BT_Werkseinstellung
        Me.BT_Werkseinstellung.Enabled = False
        Me.BT_Werkseinstellung.Location = New System.Drawing.Point(24, 527)
        Me.BT_Werkseinstellung.Name = "BT_Werkseinstellung"
        Me.BT_Werkseinstellung.Size = New System.Drawing.Size(148, 23)
        Me.BT_Werkseinstellung.TabIndex = 61
        Me.BT_Werkseinstellung.Text = "Werkseinstellung"
        Me.BT_Werkseinstellung.UseVisualStyleBackColor = True
        'CB_Timer0
        Me.CB_Timer0.AutoSize = True
        Me.CB_Timer0.Enabled = False
        Me.CB_Timer0.Location = New System.Drawing.Point(24, 334)
        Me.CB_Timer0.Name = "CB_Timer0"
        Me.CB_Timer0.Size = New System.Drawing.Size(86, 17)
        Me.CB_Timer0.TabIndex = 62
        Me.CB_Timer0.Text = "Kurze Zeiten"
        Me.CB_Timer0.UseVisualStyleBackColor = True
        Me.CB_Timer0.Visible = False
        'Haupt
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(519, 559)
        Me.Controls.Add(Me.CB_Timer0)
        Me.Controls.Add(Me.BT_Werkseinstellung)
        Me.Controls.Add(Me.PB_Info)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.LB_Alle)
        Me.Controls.Add(Me.LB_Anschluss)
        Me.Controls.Add(Me.LB_Schritt)
        Me.Controls.Add(Me.BT_Sim)
        Me.Controls.Add(Me.BT_Test)
        Me.Controls.Add(Me.BT_PC_Lesen)
        Me.Controls.Add(Me.BT_PC_save)
        Me.Controls.Add(Me.BT_Debug)
        Me.Controls.Add(Me.CB_Invertiert)
        Me.Controls.Add(Me.CB_Synchron)
        Me.Controls.Add(Me.BT_DatenSchreiben)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CB_Max_Schritte)
        Me.Controls.Add(Me.PB_Uebertragung)
        Me.Controls.Add(Me.GB_Modus)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CB_Zaehler_max)
        Me.Controls.Add(Me.CB_Modus)
        Me.Controls.Add(Me.GB_Auswahl)
        Me.Controls.Add(Me.VScrollBar1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BT_Port)
        Me.Controls.Add(Me.CBComPort)
        Me.Controls.Add(Me.TB_kommunikation)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1050, 598)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(527, 598)
        Me.Name = "Haupt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lichtcomputer"
        Me.GB_Auswahl.ResumeLayout(False)
        Me.GB_Auswahl.PerformLayout()
        Me.GB_Modus.ResumeLayout(False)
        Me.GB_Modus.PerformLayout()
        CType(Me.PB_Uebertragung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Info, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents TB_kommunikation As System.Windows.Forms.TextBox
    Friend WithEvents CBComPort As System.Windows.Forms.ComboBox
    Friend WithEvents BT_Port As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents GB_Auswahl As System.Windows.Forms.GroupBox
    Friend WithEvents RB_K4 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_K3 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_K2 As System.Windows.Forms.RadioButton
    Friend WithEvents CB_Modus As System.Windows.Forms.ComboBox
    Friend WithEvents CB_Zaehler_max As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GB_Modus As System.Windows.Forms.GroupBox
    Friend WithEvents RB_PC As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Jumper As System.Windows.Forms.RadioButton
    Friend WithEvents PB_Uebertragung As System.Windows.Forms.PictureBox
End Class
