<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_LED8
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.LB_Nr = New System.Windows.Forms.Label()
        Me.BT_reset = New System.Windows.Forms.Button()
        Me.BT_set = New System.Windows.Forms.Button()
        Me.LB_Wert = New System.Windows.Forms.Label()
        Me.BT_Einfügen = New System.Windows.Forms.Button()
        Me.BT_Kopie = New System.Windows.Forms.Button()
        Me.PB8 = New System.Windows.Forms.PictureBox()
        Me.PB7 = New System.Windows.Forms.PictureBox()
        Me.PB6 = New System.Windows.Forms.PictureBox()
        Me.PB5 = New System.Windows.Forms.PictureBox()
        Me.PB4 = New System.Windows.Forms.PictureBox()
        Me.PB3 = New System.Windows.Forms.PictureBox()
        Me.PB2 = New System.Windows.Forms.PictureBox()
        Me.PB1 = New System.Windows.Forms.PictureBox()
        CType(Me.PB8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LB_Nr
        '
        Me.LB_Nr.AutoSize = True
        Me.LB_Nr.Location = New System.Drawing.Point(7, 6)
        Me.LB_Nr.Name = "LB_Nr"
        Me.LB_Nr.Size = New System.Drawing.Size(25, 13)
        Me.LB_Nr.TabIndex = 0
        Me.LB_Nr.Text = "128"
        '
        'BT_reset
        '
        Me.BT_reset.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.BT_reset.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BT_reset.Location = New System.Drawing.Point(211, 6)
        Me.BT_reset.Name = "BT_reset"
        Me.BT_reset.Size = New System.Drawing.Size(15, 15)
        Me.BT_reset.TabIndex = 11
        Me.BT_reset.UseVisualStyleBackColor = False
        '
        'BT_set
        '
        Me.BT_set.BackColor = System.Drawing.Color.Yellow
        Me.BT_set.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BT_set.Location = New System.Drawing.Point(231, 6)
        Me.BT_set.Name = "BT_set"
        Me.BT_set.Size = New System.Drawing.Size(15, 15)
        Me.BT_set.TabIndex = 12
        Me.BT_set.UseVisualStyleBackColor = False
        '
        'LB_Wert
        '
        Me.LB_Wert.AutoSize = True
        Me.LB_Wert.Location = New System.Drawing.Point(252, 6)
        Me.LB_Wert.Name = "LB_Wert"
        Me.LB_Wert.Size = New System.Drawing.Size(25, 13)
        Me.LB_Wert.TabIndex = 13
        Me.LB_Wert.Text = "255"
        Me.LB_Wert.Visible = False
        '
        'BT_Einfügen
        '
        Me.BT_Einfügen.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BT_Einfügen.BackgroundImage = My.Resources.Resources.einfügen
        Me.BT_Einfügen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BT_Einfügen.Location = New System.Drawing.Point(191, 6)
        Me.BT_Einfügen.Name = "BT_Einfügen"
        Me.BT_Einfügen.Size = New System.Drawing.Size(15, 15)
        Me.BT_Einfügen.TabIndex = 10
        Me.BT_Einfügen.UseVisualStyleBackColor = False
        '
        'BT_Kopie
        '
        Me.BT_Kopie.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BT_Kopie.BackgroundImage = My.Resources.Resources.kopieren
        Me.BT_Kopie.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BT_Kopie.Location = New System.Drawing.Point(171, 6)
        Me.BT_Kopie.Name = "BT_Kopie"
        Me.BT_Kopie.Size = New System.Drawing.Size(15, 15)
        Me.BT_Kopie.TabIndex = 9
        Me.BT_Kopie.UseVisualStyleBackColor = False
        '
        'PB8
        '
        Me.PB8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB8.Location = New System.Drawing.Point(147, 6)
        Me.PB8.Name = "PB8"
        Me.PB8.Size = New System.Drawing.Size(15, 15)
        Me.PB8.TabIndex = 8
        Me.PB8.TabStop = False
        '
        'PB7
        '
        Me.PB7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB7.Location = New System.Drawing.Point(131, 6)
        Me.PB7.Name = "PB7"
        Me.PB7.Size = New System.Drawing.Size(15, 15)
        Me.PB7.TabIndex = 7
        Me.PB7.TabStop = False
        '
        'PB6
        '
        Me.PB6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB6.Location = New System.Drawing.Point(115, 6)
        Me.PB6.Name = "PB6"
        Me.PB6.Size = New System.Drawing.Size(15, 15)
        Me.PB6.TabIndex = 6
        Me.PB6.TabStop = False
        '
        'PB5
        '
        Me.PB5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB5.Location = New System.Drawing.Point(99, 6)
        Me.PB5.Name = "PB5"
        Me.PB5.Size = New System.Drawing.Size(15, 15)
        Me.PB5.TabIndex = 5
        Me.PB5.TabStop = False
        '
        'PB4
        '
        Me.PB4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB4.Location = New System.Drawing.Point(83, 6)
        Me.PB4.Name = "PB4"
        Me.PB4.Size = New System.Drawing.Size(15, 15)
        Me.PB4.TabIndex = 4
        Me.PB4.TabStop = False
        '
        'PB3
        '
        Me.PB3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB3.Location = New System.Drawing.Point(67, 6)
        Me.PB3.Name = "PB3"
        Me.PB3.Size = New System.Drawing.Size(15, 15)
        Me.PB3.TabIndex = 3
        Me.PB3.TabStop = False
        '
        'PB2
        '
        Me.PB2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB2.Location = New System.Drawing.Point(51, 6)
        Me.PB2.Name = "PB2"
        Me.PB2.Size = New System.Drawing.Size(15, 15)
        Me.PB2.TabIndex = 2
        Me.PB2.TabStop = False
        '
        'PB1
        '
        Me.PB1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PB1.Location = New System.Drawing.Point(35, 6)
        Me.PB1.Name = "PB1"
        Me.PB1.Size = New System.Drawing.Size(15, 15)
        Me.PB1.TabIndex = 1
        Me.PB1.TabStop = False
        '
        'UC_LED8
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.LB_Wert)
        Me.Controls.Add(Me.BT_Einfügen)
        Me.Controls.Add(Me.BT_Kopie)
        Me.Controls.Add(Me.BT_set)
        Me.Controls.Add(Me.BT_reset)
        Me.Controls.Add(Me.PB8)
        Me.Controls.Add(Me.PB7)
        Me.Controls.Add(Me.PB6)
        Me.Controls.Add(Me.PB5)
        Me.Controls.Add(Me.PB4)
        Me.Controls.Add(Me.PB3)
        Me.Controls.Add(Me.PB2)
        Me.Controls.Add(Me.PB1)
        Me.Controls.Add(Me.LB_Nr)
        Me.Name = "UC_LED8"
        Me.Size = New System.Drawing.Size(258, 24)
        CType(Me.PB8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LB_Nr As System.Windows.Forms.Label
    Friend WithEvents PB1 As System.Windows.Forms.PictureBox
    Friend WithEvents PB2 As System.Windows.Forms.PictureBox
    Friend WithEvents PB3 As System.Windows.Forms.PictureBox
    Friend WithEvents PB4 As System.Windows.Forms.PictureBox
    Friend WithEvents PB5 As System.Windows.Forms.PictureBox
    Friend WithEvents PB6 As System.Windows.Forms.PictureBox
    Friend WithEvents PB7 As System.Windows.Forms.PictureBox
    Friend WithEvents PB8 As System.Windows.Forms.PictureBox
    Friend WithEvents BT_reset As System.Windows.Forms.Button
    Friend WithEvents BT_set As System.Windows.Forms.Button
    Friend WithEvents LB_Wert As System.Windows.Forms.Label
    Friend WithEvents BT_Kopie As System.Windows.Forms.Button
    Friend WithEvents BT_Einfügen As System.Windows.Forms.Button

End Class
