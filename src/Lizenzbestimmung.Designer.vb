<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Lizenzbestimmung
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
        Me.L_Lizenz = New System.Windows.Forms.Label()
        Me.BT_Akzeptieren = New System.Windows.Forms.Button()
        Me.BT_Ablehnen = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'L_Lizenz
        '
        Me.L_Lizenz.Location = New System.Drawing.Point(12, 12)
        Me.L_Lizenz.Name = "L_Lizenz"
        Me.L_Lizenz.Size = New System.Drawing.Size(360, 80)
        Me.L_Lizenz.TabIndex = 0
        Me.L_Lizenz.Text = "Um das Programm zu verwenden, müssen Sie die Lizenzbestimmungen akzeptieren." & vbCrLf & vbCrLf & "Ohne Zustimmung wird das Programm beendet."
        '
        'BT_Akzeptieren
        '
        Me.BT_Akzeptieren.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BT_Akzeptieren.Location = New System.Drawing.Point(116, 100)
        Me.BT_Akzeptieren.Name = "BT_Akzeptieren"
        Me.BT_Akzeptieren.Size = New System.Drawing.Size(120, 28)
        Me.BT_Akzeptieren.TabIndex = 1
        Me.BT_Akzeptieren.Text = "Akzeptieren"
        Me.BT_Akzeptieren.UseVisualStyleBackColor = True
        '
        'BT_Ablehnen
        '
        Me.BT_Ablehnen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BT_Ablehnen.Location = New System.Drawing.Point(252, 100)
        Me.BT_Ablehnen.Name = "BT_Ablehnen"
        Me.BT_Ablehnen.Size = New System.Drawing.Size(120, 28)
        Me.BT_Ablehnen.TabIndex = 2
        Me.BT_Ablehnen.Text = "Ablehnen"
        Me.BT_Ablehnen.UseVisualStyleBackColor = True
        '
        'Lizenzbestimmung
        '
        Me.AcceptButton = Me.BT_Akzeptieren
        Me.CancelButton = Me.BT_Ablehnen
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 170)
        Me.ControlBox = False
        Me.Controls.Add(Me.BT_Ablehnen)
        Me.Controls.Add(Me.BT_Akzeptieren)
        Me.Controls.Add(Me.L_Lizenz)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "Lizenzbestimmung"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lizenzbestimmungen"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents L_Lizenz As System.Windows.Forms.Label
    Friend WithEvents BT_Akzeptieren As System.Windows.Forms.Button
    Friend WithEvents BT_Ablehnen As System.Windows.Forms.Button
End Class
