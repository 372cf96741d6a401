<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Import
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Import))
        Me.BT_Import_Abbruch = New System.Windows.Forms.Button()
        Me.BT_Import_Import = New System.Windows.Forms.Button()
        Me.GB_Import = New System.Windows.Forms.GroupBox()
        Me.CB_Import_Einstellungen = New System.Windows.Forms.CheckBox()
        Me.CB_Import_FTP = New System.Windows.Forms.CheckBox()
        Me.CB_Import_DB = New System.Windows.Forms.CheckBox()
        Me.CB_Import_Ausgabe = New System.Windows.Forms.CheckBox()
        Me.GB_Import.SuspendLayout()
        Me.SuspendLayout()
        '
        'BT_Import_Abbruch
        '
        Me.BT_Import_Abbruch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BT_Import_Abbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BT_Import_Abbruch.Location = New System.Drawing.Point(116, 141)
        Me.BT_Import_Abbruch.Name = "BT_Import_Abbruch"
        Me.BT_Import_Abbruch.Size = New System.Drawing.Size(75, 23)
        Me.BT_Import_Abbruch.TabIndex = 8
        Me.BT_Import_Abbruch.Text = "Abbruch"
        Me.BT_Import_Abbruch.UseVisualStyleBackColor = True
        '
        'BT_Import_Import
        '
        Me.BT_Import_Import.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BT_Import_Import.Location = New System.Drawing.Point(197, 141)
        Me.BT_Import_Import.Name = "BT_Import_Import"
        Me.BT_Import_Import.Size = New System.Drawing.Size(75, 23)
        Me.BT_Import_Import.TabIndex = 7
        Me.BT_Import_Import.Text = "Import"
        Me.BT_Import_Import.UseVisualStyleBackColor = True
        '
        'GB_Import
        '
        Me.GB_Import.Controls.Add(Me.CB_Import_Einstellungen)
        Me.GB_Import.Controls.Add(Me.CB_Import_FTP)
        Me.GB_Import.Controls.Add(Me.CB_Import_DB)
        Me.GB_Import.Controls.Add(Me.CB_Import_Ausgabe)
        Me.GB_Import.Location = New System.Drawing.Point(5, 12)
        Me.GB_Import.Name = "GB_Import"
        Me.GB_Import.Size = New System.Drawing.Size(267, 123)
        Me.GB_Import.TabIndex = 6
        Me.GB_Import.TabStop = False
        Me.GB_Import.Text = "Importauswahl"
        '
        'CB_Import_Einstellungen
        '
        Me.CB_Import_Einstellungen.AutoSize = True
        Me.CB_Import_Einstellungen.Enabled = False
        Me.CB_Import_Einstellungen.Location = New System.Drawing.Point(6, 88)
        Me.CB_Import_Einstellungen.Name = "CB_Import_Einstellungen"
        Me.CB_Import_Einstellungen.Size = New System.Drawing.Size(143, 17)
        Me.CB_Import_Einstellungen.TabIndex = 3
        Me.CB_Import_Einstellungen.Text = "Allgemeine Einstellungen"
        Me.CB_Import_Einstellungen.UseVisualStyleBackColor = True
        '
        'CB_Import_FTP
        '
        Me.CB_Import_FTP.AutoSize = True
        Me.CB_Import_FTP.Enabled = False
        Me.CB_Import_FTP.Location = New System.Drawing.Point(6, 65)
        Me.CB_Import_FTP.Name = "CB_Import_FTP"
        Me.CB_Import_FTP.Size = New System.Drawing.Size(112, 17)
        Me.CB_Import_FTP.TabIndex = 2
        Me.CB_Import_FTP.Text = "FTP-Einstellungen"
        Me.CB_Import_FTP.UseVisualStyleBackColor = True
        '
        'CB_Import_DB
        '
        Me.CB_Import_DB.AutoSize = True
        Me.CB_Import_DB.Enabled = False
        Me.CB_Import_DB.Location = New System.Drawing.Point(6, 42)
        Me.CB_Import_DB.Name = "CB_Import_DB"
        Me.CB_Import_DB.Size = New System.Drawing.Size(141, 17)
        Me.CB_Import_DB.TabIndex = 1
        Me.CB_Import_DB.Text = "Datenbankeinstellungen"
        Me.CB_Import_DB.UseVisualStyleBackColor = True
        '
        'CB_Import_Ausgabe
        '
        Me.CB_Import_Ausgabe.AutoSize = True
        Me.CB_Import_Ausgabe.Enabled = False
        Me.CB_Import_Ausgabe.Location = New System.Drawing.Point(6, 19)
        Me.CB_Import_Ausgabe.Name = "CB_Import_Ausgabe"
        Me.CB_Import_Ausgabe.Size = New System.Drawing.Size(68, 17)
        Me.CB_Import_Ausgabe.TabIndex = 0
        Me.CB_Import_Ausgabe.Text = "Ausgabe"
        Me.CB_Import_Ausgabe.UseVisualStyleBackColor = True
        '
        'Import
        '
        Me.AcceptButton = Me.BT_Import_Import
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BT_Import_Abbruch
        Me.ClientSize = New System.Drawing.Size(284, 179)
        Me.Controls.Add(Me.BT_Import_Abbruch)
        Me.Controls.Add(Me.BT_Import_Import)
        Me.Controls.Add(Me.GB_Import)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Import"
        Me.ShowInTaskbar = False
        Me.Text = "Import"
        Me.TopMost = True
        Me.GB_Import.ResumeLayout(False)
        Me.GB_Import.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BT_Import_Abbruch As System.Windows.Forms.Button
    Friend WithEvents BT_Import_Import As System.Windows.Forms.Button
    Friend WithEvents GB_Import As System.Windows.Forms.GroupBox
    Friend WithEvents CB_Import_Einstellungen As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Import_FTP As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Import_DB As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Import_Ausgabe As System.Windows.Forms.CheckBox
End Class
