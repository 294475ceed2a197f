<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.txtHost = New System.Windows.Forms.TextBox()
        Me.txtUser = New System.Windows.Forms.TextBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.txtZielverzeichnis = New System.Windows.Forms.TextBox()
        Me.txtLocalOUT = New System.Windows.Forms.TextBox()
        Me.txtFileIN = New System.Windows.Forms.TextBox()
        Me.txtStichwort = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.txtInfo = New System.Windows.Forms.TextBox()
        Me.cmdVerbinden = New System.Windows.Forms.Button()
        Me.cmdTrennen = New System.Windows.Forms.Button()
        Me.cmdLoeschen = New System.Windows.Forms.Button()
        Me.cmdSuchen = New System.Windows.Forms.Button()
        Me.cmdHochladen = New System.Windows.Forms.Button()
        Me.cmdHerunterladen = New System.Windows.Forms.Button()
        Me.BackgroundWorker_Warten = New System.ComponentModel.BackgroundWorker()
        Me.lblWarten = New System.Windows.Forms.Label()
        Me.BackgroundWorker_LiBraS = New System.ComponentModel.BackgroundWorker()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(33, 84)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(365, 342)
        Me.ListBox1.TabIndex = 0
        '
        'txtHost
        '
        Me.txtHost.Location = New System.Drawing.Point(162, 21)
        Me.txtHost.Name = "txtHost"
        Me.txtHost.Size = New System.Drawing.Size(100, 20)
        Me.txtHost.TabIndex = 1
        '
        'txtUser
        '
        Me.txtUser.Location = New System.Drawing.Point(162, 57)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(100, 20)
        Me.txtUser.TabIndex = 2
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(162, 92)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(100, 20)
        Me.txtPassword.TabIndex = 3
        '
        'txtZielverzeichnis
        '
        Me.txtZielverzeichnis.Location = New System.Drawing.Point(162, 166)
        Me.txtZielverzeichnis.Name = "txtZielverzeichnis"
        Me.txtZielverzeichnis.Size = New System.Drawing.Size(100, 20)
        Me.txtZielverzeichnis.TabIndex = 4
        '
        'txtLocalOUT
        '
        Me.txtLocalOUT.Location = New System.Drawing.Point(162, 203)
        Me.txtLocalOUT.Name = "txtLocalOUT"
        Me.txtLocalOUT.Size = New System.Drawing.Size(100, 20)
        Me.txtLocalOUT.TabIndex = 5
        '
        'txtFileIN
        '
        Me.txtFileIN.Location = New System.Drawing.Point(162, 238)
        Me.txtFileIN.Name = "txtFileIN"
        Me.txtFileIN.Size = New System.Drawing.Size(100, 20)
        Me.txtFileIN.TabIndex = 7
        '
        'txtStichwort
        '
        Me.txtStichwort.Location = New System.Drawing.Point(162, 333)
        Me.txtStichwort.Name = "txtStichwort"
        Me.txtStichwort.Size = New System.Drawing.Size(100, 20)
        Me.txtStichwort.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(40, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Host"
        Me.ToolTip1.SetToolTip(Me.Label1, "Bitte den Host in folgender Form eingeben: ftp://ihrHost.nurIhrer.de")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(40, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Benutzername"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(40, 95)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Passwort"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(40, 171)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Zielverzeichnis"
        Me.ToolTip1.SetToolTip(Me.Label4, "Hier muss das Zielverzeichnis auf dem Server eingegeben werden")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(40, 206)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 13)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Hochzuladende Datei"
        Me.ToolTip1.SetToolTip(Me.Label5, "Datei zum Upload, z.B. C:\test.txt")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(40, 242)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(107, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Empfangsverzeichnis"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(40, 337)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(52, 13)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "Suchwort"
        Me.ToolTip1.SetToolTip(Me.Label10, "Sucht im aktuellen Verzeichnis nach einer eingegebenen Zeichenfolge")
        Me.ToolTip1.IsBalloon = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtStichwort)
        Me.GroupBox1.Controls.Add(Me.txtFileIN)
        Me.GroupBox1.Controls.Add(Me.txtLocalOUT)
        Me.GroupBox1.Controls.Add(Me.txtZielverzeichnis)
        Me.GroupBox1.Controls.Add(Me.txtPassword)
        Me.GroupBox1.Controls.Add(Me.txtUser)
        Me.GroupBox1.Controls.Add(Me.txtHost)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(431, 49)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(308, 377)
        Me.GroupBox1.TabIndex = 31
        Me.GroupBox1.TabStop = False
        '
        'txtInfo
        '
        Me.txtInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.txtInfo.Cursor = System.Windows.Forms.Cursors.Cross
        Me.txtInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInfo.Location = New System.Drawing.Point(33, 12)
        Me.txtInfo.Multiline = True
        Me.txtInfo.Name = "txtInfo"
        Me.txtInfo.ReadOnly = True
        Me.txtInfo.Size = New System.Drawing.Size(364, 63)
        Me.txtInfo.TabIndex = 34
        Me.txtInfo.Text = "Durch Doppelklick auf einen Ordner in der List-Box kann in das Verzeichnis gewechse" & _
            "lt werden. Durch Doppelklick auf eine Datei hat man die Option die Datei zu öffn" & _
            "en."
        '
        'cmdVerbinden
        '
        Me.cmdVerbinden.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmdVerbinden.Location = New System.Drawing.Point(474, 480)
        Me.cmdVerbinden.Name = "cmdVerbinden"
        Me.cmdVerbinden.Size = New System.Drawing.Size(120, 24)
        Me.cmdVerbinden.TabIndex = 35
        Me.cmdVerbinden.Text = "Verbinden"
        Me.cmdVerbinden.UseVisualStyleBackColor = False
        '
        'cmdTrennen
        '
        Me.cmdTrennen.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmdTrennen.Location = New System.Drawing.Point(619, 480)
        Me.cmdTrennen.Name = "cmdTrennen"
        Me.cmdTrennen.Size = New System.Drawing.Size(120, 24)
        Me.cmdTrennen.TabIndex = 36
        Me.cmdTrennen.Text = "Trennen"
        Me.cmdTrennen.UseVisualStyleBackColor = False
        '
        'cmdLoeschen
        '
        Me.cmdLoeschen.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmdLoeschen.Location = New System.Drawing.Point(278, 481)
        Me.cmdLoeschen.Name = "cmdLoeschen"
        Me.cmdLoeschen.Size = New System.Drawing.Size(119, 23)
        Me.cmdLoeschen.TabIndex = 37
        Me.cmdLoeschen.Text = "Datei löschen"
        Me.cmdLoeschen.UseVisualStyleBackColor = False
        '
        'cmdSuchen
        '
        Me.cmdSuchen.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmdSuchen.Location = New System.Drawing.Point(156, 441)
        Me.cmdSuchen.Name = "cmdSuchen"
        Me.cmdSuchen.Size = New System.Drawing.Size(119, 23)
        Me.cmdSuchen.TabIndex = 38
        Me.cmdSuchen.Text = "Datei suchen"
        Me.cmdSuchen.UseVisualStyleBackColor = False
        '
        'cmdHochladen
        '
        Me.cmdHochladen.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmdHochladen.Location = New System.Drawing.Point(33, 441)
        Me.cmdHochladen.Name = "cmdHochladen"
        Me.cmdHochladen.Size = New System.Drawing.Size(119, 23)
        Me.cmdHochladen.TabIndex = 39
        Me.cmdHochladen.Text = "Datei hochladen"
        Me.cmdHochladen.UseVisualStyleBackColor = False
        '
        'cmdHerunterladen
        '
        Me.cmdHerunterladen.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.cmdHerunterladen.Location = New System.Drawing.Point(278, 441)
        Me.cmdHerunterladen.Name = "cmdHerunterladen"
        Me.cmdHerunterladen.Size = New System.Drawing.Size(119, 23)
        Me.cmdHerunterladen.TabIndex = 40
        Me.cmdHerunterladen.Text = "Datei herunterladen"
        Me.cmdHerunterladen.UseVisualStyleBackColor = False
        '
        'lblWarten
        '
        Me.lblWarten.AutoSize = True
        Me.lblWarten.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblWarten.Font = New System.Drawing.Font("Microsoft Sans Serif", 48.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWarten.Location = New System.Drawing.Point(195, 207)
        Me.lblWarten.Name = "lblWarten"
        Me.lblWarten.Size = New System.Drawing.Size(456, 73)
        Me.lblWarten.TabIndex = 41
        Me.lblWarten.Text = "Bitte Warten ..."
        Me.lblWarten.Visible = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(777, 529)
        Me.Controls.Add(Me.lblWarten)
        Me.Controls.Add(Me.cmdHerunterladen)
        Me.Controls.Add(Me.cmdHochladen)
        Me.Controls.Add(Me.cmdSuchen)
        Me.Controls.Add(Me.cmdLoeschen)
        Me.Controls.Add(Me.cmdTrennen)
        Me.Controls.Add(Me.cmdVerbinden)
        Me.Controls.Add(Me.txtInfo)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ListBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(787, 558)
        Me.MinimumSize = New System.Drawing.Size(787, 558)
        Me.Name = "Form1"
        Me.Text = "LiBraS-FTP"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents txtHost As System.Windows.Forms.TextBox
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtZielverzeichnis As System.Windows.Forms.TextBox
    Friend WithEvents txtLocalOUT As System.Windows.Forms.TextBox
    Friend WithEvents txtFileIN As System.Windows.Forms.TextBox
    Friend WithEvents txtStichwort As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents txtInfo As System.Windows.Forms.TextBox
    Friend WithEvents cmdVerbinden As System.Windows.Forms.Button
    Friend WithEvents cmdTrennen As System.Windows.Forms.Button
    Friend WithEvents cmdLoeschen As System.Windows.Forms.Button
    Friend WithEvents cmdSuchen As System.Windows.Forms.Button
    Friend WithEvents cmdHochladen As System.Windows.Forms.Button
    Friend WithEvents cmdHerunterladen As System.Windows.Forms.Button
    Friend WithEvents BackgroundWorker_Warten As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblWarten As System.Windows.Forms.Label
    Friend WithEvents BackgroundWorker_LiBraS As System.ComponentModel.BackgroundWorker

End Class
