<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTerm
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmTerm))
        Me.PBKeinTelefon = New System.Windows.Forms.PictureBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.PbSpeichern = New System.Windows.Forms.PictureBox()
        Me.PBTelefon = New System.Windows.Forms.PictureBox()
        Me.RTBQuickinfo = New System.Windows.Forms.RichTextBox()
        Me.UPDJahr = New System.Windows.Forms.NumericUpDown()
        Me.LstAktu = New System.Windows.Forms.ListBox()
        Me.PBLogo = New System.Windows.Forms.PictureBox()
        Me.CBMonat = New System.Windows.Forms.ComboBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.DateiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BeendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtrasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EinstellungenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.PBKeinTelefon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PbSpeichern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBTelefon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UPDJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PBKeinTelefon
        '
        Me.PBKeinTelefon.Image = CType(resources.GetObject("PBKeinTelefon.Image"), System.Drawing.Image)
        Me.PBKeinTelefon.Location = New System.Drawing.Point(1078, 332)
        Me.PBKeinTelefon.Name = "PBKeinTelefon"
        Me.PBKeinTelefon.Size = New System.Drawing.Size(28, 28)
        Me.PBKeinTelefon.TabIndex = 51
        Me.PBKeinTelefon.TabStop = False
        Me.PBKeinTelefon.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(2, 683)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(1160, 11)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.TabIndex = 50
        '
        'PbSpeichern
        '
        Me.PbSpeichern.Image = CType(resources.GetObject("PbSpeichern.Image"), System.Drawing.Image)
        Me.PbSpeichern.Location = New System.Drawing.Point(1114, 366)
        Me.PbSpeichern.Name = "PbSpeichern"
        Me.PbSpeichern.Size = New System.Drawing.Size(28, 28)
        Me.PbSpeichern.TabIndex = 49
        Me.PbSpeichern.TabStop = False
        Me.PbSpeichern.Visible = False
        '
        'PBTelefon
        '
        Me.PBTelefon.Image = CType(resources.GetObject("PBTelefon.Image"), System.Drawing.Image)
        Me.PBTelefon.Location = New System.Drawing.Point(1112, 332)
        Me.PBTelefon.Name = "PBTelefon"
        Me.PBTelefon.Size = New System.Drawing.Size(28, 28)
        Me.PBTelefon.TabIndex = 37
        Me.PBTelefon.TabStop = False
        Me.PBTelefon.Visible = False
        '
        'RTBQuickinfo
        '
        Me.RTBQuickinfo.Location = New System.Drawing.Point(1044, 175)
        Me.RTBQuickinfo.Name = "RTBQuickinfo"
        Me.RTBQuickinfo.Size = New System.Drawing.Size(96, 53)
        Me.RTBQuickinfo.TabIndex = 40
        Me.RTBQuickinfo.Text = ""
        Me.RTBQuickinfo.Visible = False
        '
        'UPDJahr
        '
        Me.UPDJahr.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UPDJahr.Location = New System.Drawing.Point(1044, 145)
        Me.UPDJahr.Maximum = New Decimal(New Integer() {2030, 0, 0, 0})
        Me.UPDJahr.Minimum = New Decimal(New Integer() {2015, 0, 0, 0})
        Me.UPDJahr.Name = "UPDJahr"
        Me.UPDJahr.Size = New System.Drawing.Size(94, 24)
        Me.UPDJahr.TabIndex = 45
        Me.UPDJahr.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.UPDJahr.Value = New Decimal(New Integer() {2015, 0, 0, 0})
        '
        'LstAktu
        '
        Me.LstAktu.FormattingEnabled = True
        Me.LstAktu.Location = New System.Drawing.Point(969, 309)
        Me.LstAktu.Name = "LstAktu"
        Me.LstAktu.Size = New System.Drawing.Size(169, 17)
        Me.LstAktu.TabIndex = 44
        Me.LstAktu.Visible = False
        '
        'PBLogo
        '
        Me.PBLogo.Image = CType(resources.GetObject("PBLogo.Image"), System.Drawing.Image)
        Me.PBLogo.Location = New System.Drawing.Point(1044, 25)
        Me.PBLogo.Name = "PBLogo"
        Me.PBLogo.Size = New System.Drawing.Size(96, 64)
        Me.PBLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PBLogo.TabIndex = 41
        Me.PBLogo.TabStop = False
        '
        'CBMonat
        '
        Me.CBMonat.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBMonat.FormattingEnabled = True
        Me.CBMonat.Items.AddRange(New Object() {"Januar", "Februar", "März", "April", "Mai", "Juni", "Juli", "August", "September", "Oktober", "November", "Dezember"})
        Me.CBMonat.Location = New System.Drawing.Point(1030, 113)
        Me.CBMonat.Name = "CBMonat"
        Me.CBMonat.Size = New System.Drawing.Size(123, 26)
        Me.CBMonat.TabIndex = 46
        Me.CBMonat.Text = "Januar"
        Me.CBMonat.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateiToolStripMenuItem, Me.ExtrasToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1165, 24)
        Me.MenuStrip1.TabIndex = 52
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'DateiToolStripMenuItem
        '
        Me.DateiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BeendenToolStripMenuItem})
        Me.DateiToolStripMenuItem.Name = "DateiToolStripMenuItem"
        Me.DateiToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.DateiToolStripMenuItem.Text = "Datei"
        '
        'BeendenToolStripMenuItem
        '
        Me.BeendenToolStripMenuItem.Name = "BeendenToolStripMenuItem"
        Me.BeendenToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.BeendenToolStripMenuItem.Text = "beenden"
        '
        'ExtrasToolStripMenuItem
        '
        Me.ExtrasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EinstellungenToolStripMenuItem})
        Me.ExtrasToolStripMenuItem.Name = "ExtrasToolStripMenuItem"
        Me.ExtrasToolStripMenuItem.Size = New System.Drawing.Size(50, 20)
        Me.ExtrasToolStripMenuItem.Text = "Extras"
        '
        'EinstellungenToolStripMenuItem
        '
        Me.EinstellungenToolStripMenuItem.Name = "EinstellungenToolStripMenuItem"
        Me.EinstellungenToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.EinstellungenToolStripMenuItem.Text = "Einstellungen"
        '
        'Timer1
        '
        Me.Timer1.Interval = 10
        '
        'FrmTerm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1165, 698)
        Me.Controls.Add(Me.PBKeinTelefon)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.PbSpeichern)
        Me.Controls.Add(Me.PBTelefon)
        Me.Controls.Add(Me.RTBQuickinfo)
        Me.Controls.Add(Me.UPDJahr)
        Me.Controls.Add(Me.LstAktu)
        Me.Controls.Add(Me.PBLogo)
        Me.Controls.Add(Me.CBMonat)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "FrmTerm"
        Me.Text = "Geburtstage und TErmine"
        CType(Me.PBKeinTelefon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PbSpeichern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBTelefon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UPDJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PBKeinTelefon As PictureBox
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents PbSpeichern As PictureBox
    Friend WithEvents PBTelefon As PictureBox
    Friend WithEvents RTBQuickinfo As RichTextBox
    Friend WithEvents UPDJahr As NumericUpDown
    Friend WithEvents LstAktu As ListBox
    Friend WithEvents PBLogo As PictureBox
    Friend WithEvents CBMonat As ComboBox
    Friend WithEvents Panel As Panel
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents DateiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BeendenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExtrasToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EinstellungenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Timer1 As Timer
End Class
