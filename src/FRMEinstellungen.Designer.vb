<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRMEinstellungen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMEinstellungen))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CHKklein = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DisplaySeconds = New System.Windows.Forms.NumericUpDown()
        Me.RBeinmTägl = New System.Windows.Forms.RadioButton()
        Me.RBjederStart = New System.Windows.Forms.RadioButton()
        Me.CHKeinaus = New System.Windows.Forms.CheckBox()
        Me.BTNSpeichern = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DisplaySeconds, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CHKklein)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.DisplaySeconds)
        Me.GroupBox1.Controls.Add(Me.RBeinmTägl)
        Me.GroupBox1.Controls.Add(Me.RBjederStart)
        Me.GroupBox1.Controls.Add(Me.CHKeinaus)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 13)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(356, 217)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "bei Rechnerstart"
        '
        'CHKklein
        '
        Me.CHKklein.AutoSize = True
        Me.CHKklein.Location = New System.Drawing.Point(125, 177)
        Me.CHKklein.Name = "CHKklein"
        Me.CHKklein.Size = New System.Drawing.Size(120, 21)
        Me.CHKklein.TabIndex = 6
        Me.CHKklein.Text = "kleiner Monitor"
        Me.CHKklein.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(206, 141)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 17)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Sekunden"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 141)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 17)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Anzeigedauer"
        '
        'DisplaySeconds
        '
        Me.DisplaySeconds.Location = New System.Drawing.Point(125, 139)
        Me.DisplaySeconds.Margin = New System.Windows.Forms.Padding(4)
        Me.DisplaySeconds.Name = "DisplaySeconds"
        Me.DisplaySeconds.Size = New System.Drawing.Size(73, 23)
        Me.DisplaySeconds.TabIndex = 3
        Me.DisplaySeconds.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RBeinmTägl
        '
        Me.RBeinmTägl.AutoSize = True
        Me.RBeinmTägl.Location = New System.Drawing.Point(44, 93)
        Me.RBeinmTägl.Margin = New System.Windows.Forms.Padding(4)
        Me.RBeinmTägl.Name = "RBeinmTägl"
        Me.RBeinmTägl.Size = New System.Drawing.Size(112, 21)
        Me.RBeinmTägl.TabIndex = 2
        Me.RBeinmTägl.TabStop = True
        Me.RBeinmTägl.Text = "einmal täglich"
        Me.RBeinmTägl.UseVisualStyleBackColor = True
        '
        'RBjederStart
        '
        Me.RBjederStart.AutoSize = True
        Me.RBjederStart.Location = New System.Drawing.Point(44, 64)
        Me.RBjederStart.Margin = New System.Windows.Forms.Padding(4)
        Me.RBjederStart.Name = "RBjederStart"
        Me.RBjederStart.Size = New System.Drawing.Size(121, 21)
        Me.RBjederStart.TabIndex = 1
        Me.RBjederStart.TabStop = True
        Me.RBjederStart.Text = "bei jedem Start"
        Me.RBjederStart.UseVisualStyleBackColor = True
        '
        'CHKeinaus
        '
        Me.CHKeinaus.AutoSize = True
        Me.CHKeinaus.Checked = True
        Me.CHKeinaus.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHKeinaus.Location = New System.Drawing.Point(24, 36)
        Me.CHKeinaus.Margin = New System.Windows.Forms.Padding(4)
        Me.CHKeinaus.Name = "CHKeinaus"
        Me.CHKeinaus.Size = New System.Drawing.Size(144, 21)
        Me.CHKeinaus.TabIndex = 0
        Me.CHKeinaus.Text = "Terminanzeige ein"
        Me.CHKeinaus.UseVisualStyleBackColor = True
        '
        'BTNSpeichern
        '
        Me.BTNSpeichern.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BTNSpeichern.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTNSpeichern.Image = CType(resources.GetObject("BTNSpeichern.Image"), System.Drawing.Image)
        Me.BTNSpeichern.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTNSpeichern.Location = New System.Drawing.Point(129, 237)
        Me.BTNSpeichern.Name = "BTNSpeichern"
        Me.BTNSpeichern.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.BTNSpeichern.Size = New System.Drawing.Size(129, 37)
        Me.BTNSpeichern.TabIndex = 1
        Me.BTNSpeichern.Text = "   speichern"
        Me.BTNSpeichern.UseVisualStyleBackColor = False
        '
        'FRMEinstellungen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(386, 285)
        Me.Controls.Add(Me.BTNSpeichern)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRMEinstellungen"
        Me.Text = "Einstellungen"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DisplaySeconds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents DisplaySeconds As NumericUpDown
    Friend WithEvents RBeinmTägl As RadioButton
    Friend WithEvents RBjederStart As RadioButton
    Friend WithEvents CHKeinaus As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents BTNSpeichern As Button
    Friend WithEvents CHKklein As CheckBox
End Class
