<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AppointmentForm
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AppointmentForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.tbTitel = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbZusatz = New System.Windows.Forms.TextBox()
        Me.GBTermin = New System.Windows.Forms.GroupBox()
        Me.RBvierteljährlich = New System.Windows.Forms.RadioButton()
        Me.RBmonatlich = New System.Windows.Forms.RadioButton()
        Me.RBjährlich = New System.Windows.Forms.RadioButton()
        Me.RBeinmalig = New System.Windows.Forms.RadioButton()
        Me.LBLVon = New System.Windows.Forms.Label()
        Me.CBabMonat = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CHKab50 = New System.Windows.Forms.CheckBox()
        Me.optGeburtstag = New System.Windows.Forms.RadioButton()
        Me.lblGebJahr = New System.Windows.Forms.Label()
        Me.tbgebjahr = New System.Windows.Forms.TextBox()
        Me.LBLVom = New System.Windows.Forms.Label()
        Me.LBLBisDatum = New System.Windows.Forms.Label()
        Me.UPDBis = New System.Windows.Forms.NumericUpDown()
        Me.LBLBis = New System.Windows.Forms.Label()
        Me.LBLDatum = New System.Windows.Forms.Label()
        Me.LBLUhrzeit = New System.Windows.Forms.Label()
        Me.tbUhrzeit = New System.Windows.Forms.TextBox()
        Me.CMDlöschen = New System.Windows.Forms.Button()
        Me.CMDKill = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BTNFarbspeich = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TBTelefon = New System.Windows.Forms.TextBox()
        Me.DGVListen = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PbOK = New System.Windows.Forms.PictureBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.DGVFarben = New System.Windows.Forms.DataGridView()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TBFarbkennung = New System.Windows.Forms.TextBox()
        Me.LBLFarbcode = New System.Windows.Forms.Label()
        Me.GBTermin.SuspendLayout()
        CType(Me.UPDBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGVListen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PbOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGVFarben, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SaveButton
        '
        Me.SaveButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SaveButton.Image = CType(resources.GetObject("cmdok.Image"), System.Drawing.Image)
        Me.SaveButton.Location = New System.Drawing.Point(704, 482)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(50, 47)
        Me.SaveButton.TabIndex = 24
        Me.ToolTip1.SetToolTip(Me.SaveButton, "Termin speichern")
        Me.SaveButton.UseVisualStyleBackColor = False
        '
        'tbTitel
        '
        Me.tbTitel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbTitel.Location = New System.Drawing.Point(28, 68)
        Me.tbTitel.Name = "tbTitel"
        Me.tbTitel.Size = New System.Drawing.Size(273, 23)
        Me.tbTitel.TabIndex = 13
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(25, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(133, 17)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "Terminbezeichnung"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(25, 97)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 17)
        Me.Label2.TabIndex = 33
        Me.Label2.Text = "Zusatztext"
        '
        'tbZusatz
        '
        Me.tbZusatz.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbZusatz.Location = New System.Drawing.Point(28, 115)
        Me.tbZusatz.Name = "tbZusatz"
        Me.tbZusatz.Size = New System.Drawing.Size(420, 23)
        Me.tbZusatz.TabIndex = 15
        '
        'GBTermin
        '
        Me.GBTermin.Controls.Add(Me.RBvierteljährlich)
        Me.GBTermin.Controls.Add(Me.RBmonatlich)
        Me.GBTermin.Controls.Add(Me.RBjährlich)
        Me.GBTermin.Controls.Add(Me.RBeinmalig)
        Me.GBTermin.Controls.Add(Me.LBLVon)
        Me.GBTermin.Controls.Add(Me.CBabMonat)
        Me.GBTermin.Controls.Add(Me.Label5)
        Me.GBTermin.Controls.Add(Me.CHKab50)
        Me.GBTermin.Controls.Add(Me.optGeburtstag)
        Me.GBTermin.Controls.Add(Me.lblGebJahr)
        Me.GBTermin.Controls.Add(Me.tbgebjahr)
        Me.GBTermin.Controls.Add(Me.LBLVom)
        Me.GBTermin.Controls.Add(Me.LBLBisDatum)
        Me.GBTermin.Controls.Add(Me.UPDBis)
        Me.GBTermin.Controls.Add(Me.LBLBis)
        Me.GBTermin.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBTermin.Location = New System.Drawing.Point(28, 236)
        Me.GBTermin.Name = "GBTermin"
        Me.GBTermin.Size = New System.Drawing.Size(417, 293)
        Me.GBTermin.TabIndex = 36
        Me.GBTermin.TabStop = False
        '
        'RBvierteljährlich
        '
        Me.RBvierteljährlich.AutoSize = True
        Me.RBvierteljährlich.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBvierteljährlich.ForeColor = System.Drawing.Color.Blue
        Me.RBvierteljährlich.Location = New System.Drawing.Point(21, 158)
        Me.RBvierteljährlich.Name = "RBvierteljährlich"
        Me.RBvierteljährlich.Size = New System.Drawing.Size(124, 21)
        Me.RBvierteljährlich.TabIndex = 56
        Me.RBvierteljährlich.TabStop = True
        Me.RBvierteljährlich.Text = "vierteljährlich"
        Me.RBvierteljährlich.UseVisualStyleBackColor = True
        '
        'RBmonatlich
        '
        Me.RBmonatlich.AutoSize = True
        Me.RBmonatlich.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBmonatlich.ForeColor = System.Drawing.Color.Blue
        Me.RBmonatlich.Location = New System.Drawing.Point(21, 131)
        Me.RBmonatlich.Name = "RBmonatlich"
        Me.RBmonatlich.Size = New System.Drawing.Size(95, 21)
        Me.RBmonatlich.TabIndex = 55
        Me.RBmonatlich.TabStop = True
        Me.RBmonatlich.Text = "monatlich"
        Me.RBmonatlich.UseVisualStyleBackColor = True
        '
        'RBjährlich
        '
        Me.RBjährlich.AutoSize = True
        Me.RBjährlich.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBjährlich.ForeColor = System.Drawing.Color.Blue
        Me.RBjährlich.Location = New System.Drawing.Point(21, 104)
        Me.RBjährlich.Name = "RBjährlich"
        Me.RBjährlich.Size = New System.Drawing.Size(79, 21)
        Me.RBjährlich.TabIndex = 54
        Me.RBjährlich.TabStop = True
        Me.RBjährlich.Text = "jährlich"
        Me.RBjährlich.UseVisualStyleBackColor = True
        '
        'RBeinmalig
        '
        Me.RBeinmalig.AutoSize = True
        Me.RBeinmalig.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBeinmalig.ForeColor = System.Drawing.Color.Blue
        Me.RBeinmalig.Location = New System.Drawing.Point(21, 77)
        Me.RBeinmalig.Name = "RBeinmalig"
        Me.RBeinmalig.Size = New System.Drawing.Size(86, 21)
        Me.RBeinmalig.TabIndex = 53
        Me.RBeinmalig.TabStop = True
        Me.RBeinmalig.Text = "einmalig"
        Me.RBeinmalig.UseVisualStyleBackColor = True
        '
        'LBLVon
        '
        Me.LBLVon.AutoSize = True
        Me.LBLVon.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLVon.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.LBLVon.Location = New System.Drawing.Point(132, 33)
        Me.LBLVon.Name = "LBLVon"
        Me.LBLVon.Size = New System.Drawing.Size(26, 17)
        Me.LBLVon.TabIndex = 50
        Me.LBLVon.Text = "01"
        '
        'CBabMonat
        '
        Me.CBabMonat.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBabMonat.FormattingEnabled = True
        Me.CBabMonat.Items.AddRange(New Object() {"Januar", "Februar", "März"})
        Me.CBabMonat.Location = New System.Drawing.Point(262, 156)
        Me.CBabMonat.Name = "CBabMonat"
        Me.CBabMonat.Size = New System.Drawing.Size(117, 24)
        Me.CBabMonat.TabIndex = 49
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(151, 160)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(105, 17)
        Me.Label5.TabIndex = 48
        Me.Label5.Text = "beginnend im"
        '
        'CHKab50
        '
        Me.CHKab50.AutoSize = True
        Me.CHKab50.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHKab50.ForeColor = System.Drawing.Color.DarkGreen
        Me.CHKab50.Location = New System.Drawing.Point(42, 251)
        Me.CHKab50.Name = "CHKab50"
        Me.CHKab50.Size = New System.Drawing.Size(300, 21)
        Me.CHKab50.TabIndex = 47
        Me.CHKab50.Text = "Anzeige nur ab 50. Lebensjahr alle 5 Jahre"
        Me.CHKab50.UseVisualStyleBackColor = True
        '
        'optGeburtstag
        '
        Me.optGeburtstag.AutoSize = True
        Me.optGeburtstag.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optGeburtstag.ForeColor = System.Drawing.Color.DarkGreen
        Me.optGeburtstag.Location = New System.Drawing.Point(21, 220)
        Me.optGeburtstag.Name = "optGeburtstag"
        Me.optGeburtstag.Size = New System.Drawing.Size(107, 21)
        Me.optGeburtstag.TabIndex = 44
        Me.optGeburtstag.Text = "Geburtstag"
        Me.optGeburtstag.UseVisualStyleBackColor = True
        '
        'lblGebJahr
        '
        Me.lblGebJahr.AutoSize = True
        Me.lblGebJahr.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGebJahr.ForeColor = System.Drawing.Color.DarkGreen
        Me.lblGebJahr.Location = New System.Drawing.Point(140, 222)
        Me.lblGebJahr.Name = "lblGebJahr"
        Me.lblGebJahr.Size = New System.Drawing.Size(87, 17)
        Me.lblGebJahr.TabIndex = 46
        Me.lblGebJahr.Text = "Geburtsjahr:"
        '
        'tbgebjahr
        '
        Me.tbgebjahr.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbgebjahr.ForeColor = System.Drawing.Color.DarkGreen
        Me.tbgebjahr.Location = New System.Drawing.Point(233, 219)
        Me.tbgebjahr.Name = "tbgebjahr"
        Me.tbgebjahr.Size = New System.Drawing.Size(77, 23)
        Me.tbgebjahr.TabIndex = 45
        '
        'LBLVom
        '
        Me.LBLVom.AutoSize = True
        Me.LBLVom.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLVom.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.LBLVom.Location = New System.Drawing.Point(92, 33)
        Me.LBLVom.Name = "LBLVom"
        Me.LBLVom.Size = New System.Drawing.Size(37, 17)
        Me.LBLVom.TabIndex = 42
        Me.LBLVom.Text = "vom"
        '
        'LBLBisDatum
        '
        Me.LBLBisDatum.AutoSize = True
        Me.LBLBisDatum.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLBisDatum.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.LBLBisDatum.Location = New System.Drawing.Point(253, 33)
        Me.LBLBisDatum.Name = "LBLBisDatum"
        Me.LBLBisDatum.Size = New System.Drawing.Size(72, 17)
        Me.LBLBisDatum.TabIndex = 40
        Me.LBLBisDatum.Text = ".01.1900"
        '
        'UPDBis
        '
        Me.UPDBis.BackColor = System.Drawing.SystemColors.Control
        Me.UPDBis.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UPDBis.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.UPDBis.Location = New System.Drawing.Point(202, 31)
        Me.UPDBis.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.UPDBis.Name = "UPDBis"
        Me.UPDBis.Size = New System.Drawing.Size(45, 23)
        Me.UPDBis.TabIndex = 39
        Me.UPDBis.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LBLBis
        '
        Me.LBLBis.AutoSize = True
        Me.LBLBis.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLBis.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.LBLBis.Location = New System.Drawing.Point(162, 33)
        Me.LBLBis.Name = "LBLBis"
        Me.LBLBis.Size = New System.Drawing.Size(39, 17)
        Me.LBLBis.TabIndex = 38
        Me.LBLBis.Text = ". bis"
        '
        'LBLDatum
        '
        Me.LBLDatum.AutoSize = True
        Me.LBLDatum.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLDatum.ForeColor = System.Drawing.Color.Maroon
        Me.LBLDatum.Location = New System.Drawing.Point(25, 23)
        Me.LBLDatum.Name = "LBLDatum"
        Me.LBLDatum.Size = New System.Drawing.Size(54, 17)
        Me.LBLDatum.TabIndex = 30
        Me.LBLDatum.Text = "Datum"
        '
        'LBLUhrzeit
        '
        Me.LBLUhrzeit.AutoSize = True
        Me.LBLUhrzeit.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLUhrzeit.Location = New System.Drawing.Point(319, 71)
        Me.LBLUhrzeit.Name = "LBLUhrzeit"
        Me.LBLUhrzeit.Size = New System.Drawing.Size(53, 17)
        Me.LBLUhrzeit.TabIndex = 32
        Me.LBLUhrzeit.Text = "Uhrzeit"
        '
        'tbUhrzeit
        '
        Me.tbUhrzeit.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbUhrzeit.Location = New System.Drawing.Point(371, 68)
        Me.tbUhrzeit.Name = "tbUhrzeit"
        Me.tbUhrzeit.Size = New System.Drawing.Size(77, 23)
        Me.tbUhrzeit.TabIndex = 14
        '
        'CMDlöschen
        '
        Me.CMDlöschen.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.CMDlöschen.Image = CType(resources.GetObject("CMDlöschen.Image"), System.Drawing.Image)
        Me.CMDlöschen.Location = New System.Drawing.Point(760, 482)
        Me.CMDlöschen.Name = "CMDlöschen"
        Me.CMDlöschen.Size = New System.Drawing.Size(50, 47)
        Me.CMDlöschen.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.CMDlöschen, "Termin aus der Anzeige nehmen")
        Me.CMDlöschen.UseVisualStyleBackColor = False
        '
        'CMDKill
        '
        Me.CMDKill.BackColor = System.Drawing.Color.Red
        Me.CMDKill.Image = CType(resources.GetObject("CMDKill.Image"), System.Drawing.Image)
        Me.CMDKill.Location = New System.Drawing.Point(816, 482)
        Me.CMDKill.Name = "CMDKill"
        Me.CMDKill.Size = New System.Drawing.Size(50, 47)
        Me.CMDKill.TabIndex = 26
        Me.ToolTip1.SetToolTip(Me.CMDKill, "Datensatz vollkommen löschen")
        Me.CMDKill.UseVisualStyleBackColor = False
        '
        'BTNFarbspeich
        '
        Me.BTNFarbspeich.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BTNFarbspeich.Enabled = False
        Me.BTNFarbspeich.Image = CType(resources.GetObject("BTNFarbspeich.Image"), System.Drawing.Image)
        Me.BTNFarbspeich.Location = New System.Drawing.Point(629, 461)
        Me.BTNFarbspeich.Name = "BTNFarbspeich"
        Me.BTNFarbspeich.Size = New System.Drawing.Size(34, 36)
        Me.BTNFarbspeich.TabIndex = 46
        Me.ToolTip1.SetToolTip(Me.BTNFarbspeich, "Farbzuweisung speichern")
        Me.BTNFarbspeich.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(25, 149)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 17)
        Me.Label4.TabIndex = 39
        Me.Label4.Text = "Telefon"
        '
        'TBTelefon
        '
        Me.TBTelefon.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBTelefon.Location = New System.Drawing.Point(28, 167)
        Me.TBTelefon.Name = "TBTelefon"
        Me.TBTelefon.Size = New System.Drawing.Size(420, 23)
        Me.TBTelefon.TabIndex = 38
        '
        'DGVListen
        '
        Me.DGVListen.AllowUserToAddRows = False
        Me.DGVListen.AllowUserToDeleteRows = False
        Me.DGVListen.AllowUserToResizeColumns = False
        Me.DGVListen.AllowUserToResizeRows = False
        Me.DGVListen.BackgroundColor = System.Drawing.Color.FloralWhite
        Me.DGVListen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVListen.ColumnHeadersVisible = False
        Me.DGVListen.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.DGVListen.Location = New System.Drawing.Point(678, 68)
        Me.DGVListen.Name = "DGVListen"
        Me.DGVListen.RowHeadersVisible = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGVListen.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGVListen.Size = New System.Drawing.Size(216, 391)
        Me.DGVListen.TabIndex = 40
        '
        'Column1
        '
        Me.Column1.HeaderText = "Name"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 180
        '
        'Column2
        '
        Me.Column2.HeaderText = "Index"
        Me.Column2.Name = "Column2"
        Me.Column2.Visible = False
        '
        'PbOK
        '
        Me.PbOK.Image = CType(resources.GetObject("PbOK.Image"), System.Drawing.Image)
        Me.PbOK.Location = New System.Drawing.Point(724, 518)
        Me.PbOK.Name = "PbOK"
        Me.PbOK.Size = New System.Drawing.Size(30, 29)
        Me.PbOK.TabIndex = 42
        Me.PbOK.TabStop = False
        Me.PbOK.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'DGVFarben
        '
        Me.DGVFarben.AllowUserToAddRows = False
        Me.DGVFarben.AllowUserToDeleteRows = False
        Me.DGVFarben.AllowUserToOrderColumns = True
        Me.DGVFarben.AllowUserToResizeColumns = False
        Me.DGVFarben.AllowUserToResizeRows = False
        Me.DGVFarben.BackgroundColor = System.Drawing.Color.FloralWhite
        Me.DGVFarben.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVFarben.ColumnHeadersVisible = False
        Me.DGVFarben.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column3, Me.Column4, Me.Column5})
        Me.DGVFarben.Location = New System.Drawing.Point(475, 68)
        Me.DGVFarben.Name = "DGVFarben"
        Me.DGVFarben.RowHeadersVisible = False
        Me.DGVFarben.Size = New System.Drawing.Size(188, 391)
        Me.DGVFarben.TabIndex = 43
        '
        'Column3
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FloralWhite
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle2.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.IndianRed
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle2
        Me.Column3.FillWeight = 200.0!
        Me.Column3.HeaderText = "Farbe (Text)"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 140
        '
        'Column4
        '
        Me.Column4.HeaderText = "Farbe"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 25
        '
        'Column5
        '
        Me.Column5.HeaderText = "Index"
        Me.Column5.Name = "Column5"
        Me.Column5.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(472, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 15)
        Me.Label3.TabIndex = 44
        Me.Label3.Text = "Kennfarbe:"
        '
        'TBFarbkennung
        '
        Me.TBFarbkennung.BackColor = System.Drawing.Color.FloralWhite
        Me.TBFarbkennung.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBFarbkennung.Location = New System.Drawing.Point(475, 469)
        Me.TBFarbkennung.Name = "TBFarbkennung"
        Me.TBFarbkennung.Size = New System.Drawing.Size(152, 23)
        Me.TBFarbkennung.TabIndex = 45
        '
        'LBLFarbcode
        '
        Me.LBLFarbcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLFarbcode.Location = New System.Drawing.Point(25, 198)
        Me.LBLFarbcode.Name = "LBLFarbcode"
        Me.LBLFarbcode.Size = New System.Drawing.Size(420, 35)
        Me.LBLFarbcode.TabIndex = 47
        Me.LBLFarbcode.Text = "Farbcode"
        Me.LBLFarbcode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AppointmentForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(927, 556)
        Me.Controls.Add(Me.LBLFarbcode)
        Me.Controls.Add(Me.BTNFarbspeich)
        Me.Controls.Add(Me.TBFarbkennung)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DGVFarben)
        Me.Controls.Add(Me.PbOK)
        Me.Controls.Add(Me.DGVListen)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TBTelefon)
        Me.Controls.Add(Me.CMDKill)
        Me.Controls.Add(Me.CMDlöschen)
        Me.Controls.Add(Me.tbUhrzeit)
        Me.Controls.Add(Me.LBLUhrzeit)
        Me.Controls.Add(Me.LBLDatum)
        Me.Controls.Add(Me.GBTermin)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.tbZusatz)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbTitel)
        Me.Controls.Add(Me.SaveButton)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AppointmentForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Terminverwaltung"
        Me.GBTermin.ResumeLayout(False)
        Me.GBTermin.PerformLayout()
        CType(Me.UPDBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGVListen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PbOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGVFarben, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents SaveButton As Button
    Friend WithEvents tbTitel As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents tbZusatz As TextBox
    Friend WithEvents GBTermin As GroupBox
    Friend WithEvents LBLDatum As Label
    Friend WithEvents LBLUhrzeit As Label
    Friend WithEvents tbUhrzeit As TextBox
    Friend WithEvents CMDlöschen As Button
    Friend WithEvents CMDKill As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Label4 As Label
    Friend WithEvents TBTelefon As TextBox
    Friend WithEvents DGVListen As DataGridView
    Friend WithEvents LBLBisDatum As Label
    Friend WithEvents UPDBis As NumericUpDown
    Friend WithEvents LBLBis As Label
    Friend WithEvents PbOK As PictureBox
    Friend WithEvents Timer1 As Timer
    Friend WithEvents LBLVom As Label
    Friend WithEvents CHKab50 As CheckBox
    Friend WithEvents optGeburtstag As RadioButton
    Friend WithEvents lblGebJahr As Label
    Friend WithEvents tbgebjahr As TextBox
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents DGVFarben As DataGridView
    Friend WithEvents Label3 As Label
    Friend WithEvents TBFarbkennung As TextBox
    Friend WithEvents BTNFarbspeich As Button
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents LBLFarbcode As Label
    Friend WithEvents CBabMonat As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents LBLVon As Label
    Friend WithEvents RBvierteljährlich As RadioButton
    Friend WithEvents RBmonatlich As RadioButton
    Friend WithEvents RBjährlich As RadioButton
    Friend WithEvents RBeinmalig As RadioButton
End Class
