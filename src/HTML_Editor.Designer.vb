<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HTML_Editor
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TB_Content = New System.Windows.Forms.TextBox()
        Me.BT_Save = New System.Windows.Forms.Button()
        Me.BT_Cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TB_Content
        '
        Me.TB_Content.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Content.Font = New System.Drawing.Font("Courier New", 9.75!)
        Me.TB_Content.Location = New System.Drawing.Point(12, 12)
        Me.TB_Content.Multiline = True
        Me.TB_Content.Name = "TB_Content"
        Me.TB_Content.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TB_Content.Size = New System.Drawing.Size(560, 300)
        Me.TB_Content.TabIndex = 0
        Me.TB_Content.WordWrap = False
        '
        'BT_Save
        '
        Me.BT_Save.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BT_Save.Location = New System.Drawing.Point(366, 322)
        Me.BT_Save.Name = "BT_Save"
        Me.BT_Save.Size = New System.Drawing.Size(100, 28)
        Me.BT_Save.TabIndex = 1
        Me.BT_Save.Text = "Speichern"
        Me.BT_Save.UseVisualStyleBackColor = True
        '
        'BT_Cancel
        '
        Me.BT_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BT_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BT_Cancel.Location = New System.Drawing.Point(472, 322)
        Me.BT_Cancel.Name = "BT_Cancel"
        Me.BT_Cancel.Size = New System.Drawing.Size(100, 28)
        Me.BT_Cancel.TabIndex = 2
        Me.BT_Cancel.Text = "Abbrechen"
        Me.BT_Cancel.UseVisualStyleBackColor = True
        '
        'HTML_Editor
        '
        Me.CancelButton = Me.BT_Cancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 362)
        Me.Controls.Add(Me.BT_Cancel)
        Me.Controls.Add(Me.BT_Save)
        Me.Controls.Add(Me.TB_Content)
        Me.Name = "HTML_Editor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Inhalt der Startseite bearbeiten (index.content)"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TB_Content As System.Windows.Forms.TextBox
    Friend WithEvents BT_Save As System.Windows.Forms.Button
    Friend WithEvents BT_Cancel As System.Windows.Forms.Button
End Class
