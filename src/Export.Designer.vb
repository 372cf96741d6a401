<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Export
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Export))
        Me.GB_Export = New System.Windows.Forms.GroupBox()
        Me.CB_Export_Ausgabe = New System.Windows.Forms.CheckBox()
        Me.CB_Export_DB = New System.Windows.Forms.CheckBox()
        Me.CB_Export_FTP = New System.Windows.Forms.CheckBox()
        Me.CB_Export_Einstellungen = New System.Windows.Forms.CheckBox()
        Me.BT_Export_Export = New System.Windows.Forms.Button()
        Me.BT_Export_Abbruch = New System.Windows.Forms.Button()
        Me.GB_Export.SuspendLayout()
        Me.SuspendLayout()
        '
        'GB_Export
        '
        Me.GB_Export.Controls.Add(Me.CB_Export_Einstellungen)
        Me.GB_Export.Controls.Add(Me.CB_Export_FTP)
        Me.GB_Export.Controls.Add(Me.CB_Export_DB)
        Me.GB_Export.Controls.Add(Me.CB_Export_Ausgabe)
        Me.GB_Export.Location = New System.Drawing.Point(12, 12)
        Me.GB_Export.Name = "GB_Export"
        Me.GB_Export.Size = New System.Drawing.Size(267, 123)
        Me.GB_Export.TabIndex = 0
        Me.GB_Export.TabStop = False
        Me.GB_Export.Text = "Exportauswahl"
        '
        'CB_Export_Ausgabe
        '
        Me.CB_Export_Ausgabe.AutoSize = True
        Me.CB_Export_Ausgabe.Checked = True
        Me.CB_Export_Ausgabe.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CB_Export_Ausgabe.Location = New System.Drawing.Point(6, 19)
        Me.CB_Export_Ausgabe.Name = "CB_Export_Ausgabe"
        Me.CB_Export_Ausgabe.Size = New System.Drawing.Size(68, 17)
        Me.CB_Export_Ausgabe.TabIndex = 0
        Me.CB_Export_Ausgabe.Text = "Ausgabe"
        Me.CB_Export_Ausgabe.UseVisualStyleBackColor = True
        '
        'CB_Export_DB
        '
        Me.CB_Export_DB.AutoSize = True
        Me.CB_Export_DB.Checked = True
        Me.CB_Export_DB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CB_Export_DB.Location = New System.Drawing.Point(6, 42)
        Me.CB_Export_DB.Name = "CB_Export_DB"
        Me.CB_Export_DB.Size = New System.Drawing.Size(141, 17)
        Me.CB_Export_DB.TabIndex = 1
        Me.CB_Export_DB.Text = "Datenbankeinstellungen"
        Me.CB_Export_DB.UseVisualStyleBackColor = True
        '
        'CB_Export_FTP
        '
        Me.CB_Export_FTP.AutoSize = True
        Me.CB_Export_FTP.Checked = True
        Me.CB_Export_FTP.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CB_Export_FTP.Location = New System.Drawing.Point(6, 65)
        Me.CB_Export_FTP.Name = "CB_Export_FTP"
        Me.CB_Export_FTP.Size = New System.Drawing.Size(112, 17)
        Me.CB_Export_FTP.TabIndex = 2
        Me.CB_Export_FTP.Text = "FTP-Einstellungen"
        Me.CB_Export_FTP.UseVisualStyleBackColor = True
        '
        'CB_Export_Einstellungen
        '
        Me.CB_Export_Einstellungen.AutoSize = True
        Me.CB_Export_Einstellungen.Checked = True
        Me.CB_Export_Einstellungen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CB_Export_Einstellungen.Location = New System.Drawing.Point(6, 88)
        Me.CB_Export_Einstellungen.Name = "CB_Export_Einstellungen"
        Me.CB_Export_Einstellungen.Size = New System.Drawing.Size(143, 17)
        Me.CB_Export_Einstellungen.TabIndex = 3
        Me.CB_Export_Einstellungen.Text = "Allgemeine Einstellungen"
        Me.CB_Export_Einstellungen.UseVisualStyleBackColor = True
        '
        'BT_Export_Export
        '
        Me.BT_Export_Export.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BT_Export_Export.Location = New System.Drawing.Point(204, 141)
        Me.BT_Export_Export.Name = "BT_Export_Export"
        Me.BT_Export_Export.Size = New System.Drawing.Size(75, 23)
        Me.BT_Export_Export.TabIndex = 4
        Me.BT_Export_Export.Text = "Export"
        Me.BT_Export_Export.UseVisualStyleBackColor = True
        '
        'BT_Export_Abbruch
        '
        Me.BT_Export_Abbruch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BT_Export_Abbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BT_Export_Abbruch.Location = New System.Drawing.Point(123, 141)
        Me.BT_Export_Abbruch.Name = "BT_Export_Abbruch"
        Me.BT_Export_Abbruch.Size = New System.Drawing.Size(75, 23)
        Me.BT_Export_Abbruch.TabIndex = 5
        Me.BT_Export_Abbruch.Text = "Abbruch"
        Me.BT_Export_Abbruch.UseVisualStyleBackColor = True
        '
        'Export
        '
        Me.AcceptButton = Me.BT_Export_Export
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BT_Export_Abbruch
        Me.ClientSize = New System.Drawing.Size(295, 182)
        Me.Controls.Add(Me.BT_Export_Abbruch)
        Me.Controls.Add(Me.BT_Export_Export)
        Me.Controls.Add(Me.GB_Export)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Export"
        Me.ShowInTaskbar = False
        Me.Text = "Export"
        Me.TopMost = True
        Me.GB_Export.ResumeLayout(False)
        Me.GB_Export.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GB_Export As System.Windows.Forms.GroupBox
    Friend WithEvents CB_Export_Ausgabe As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Export_FTP As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Export_DB As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Export_Einstellungen As System.Windows.Forms.CheckBox
    Friend WithEvents BT_Export_Export As System.Windows.Forms.Button
    Friend WithEvents BT_Export_Abbruch As System.Windows.Forms.Button
End Class
