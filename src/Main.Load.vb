' Runs the main form's startup: a licence dialog and a settings upgrade that each happen once, a
' database connector choice, the Import dialog for command-line arguments, then DoSettings. Flags
' in My.Settings are saved right away so the one-time steps do not repeat. The chosen connector is
' stored in the shared Connector field as a string.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    Private Sub Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The flag is saved only when the dialog returns OK, so the dialog appears on every start
        ' until it is accepted.
        If My.Settings.Lizenzfenster = False Then
            If Lizenzbestimmung.ShowDialog = DialogResult.OK Then
                My.Settings.Lizenzfenster = True
                My.Settings.Save()
            Else
                Me.Close()
            End If
        End If
        If My.Settings.Upgraded = False Then
            ' Upgrade copies user settings from the previously installed version.
            My.Settings.Upgrade()
            My.Settings.Upgraded = True
            'Upgrade auf 1.6.0 
            If String.Format("{0}", My.Application.Info.Version.ToString) = "1.6.0.0" Then
                CB_FTP_passiv.Checked = True
                My.Settings.FTP_passiv = CB_FTP_passiv.Checked
                TB_FTP_Remote.Text = "{db}"
                My.Settings.FTP_Remote = TB_FTP_Remote.Text
                MsgBox("Achtung!" & vbCrLf & _
                       "Durch die Überarbeitung des FTP-Zuganges ist es notwendig, dass die FTP-Einstellungen überprüft werden müssen. Das gilt vor allem für das Passwort und die Unterverzeichniseinstellung.", MsgBoxStyle.Information, "FTP-Einstellungen prüfen!")
            End If
            My.Settings.Save()
        End If

        ' The first installed connector in this order wins, so the .NET connector is preferred
        ' over ODBC.
        If IsInstalled("MySQL Connector Net 6.") Then
            Connector = "MySQL.NET"
            TB_Log.Text += "MYSQL .NET Connector verwendet" + vbCrLf
        ElseIf IsInstalled("MySQL Connector/ODBC 5.1") Then
            Connector = "MySQL.ODBC"
            TB_Log.Text += "MYSQL ODBC 5.1 Connector verwendet" + vbCrLf
        ElseIf IsInstalled("MySQL Connector/ODBC 8.0") Then
            Connector = "MySQL.ODBC8"
            TB_Log.Text += "MYSQL ODBC 8.0 Connector verwendet" + vbCrLf
        Else
            MsgBox("Kein Datenbanktreiber gefunden!" & vbCrLf &
                   "Bitte passenden Connector installieren.", MsgBoxStyle.Critical)
            TB_Log.Text += "Kein Datenbanktreiber gefunden!" & vbCrLf &
                   "Bitte passenden Connector installieren." + vbCrLf
        End If

        ' The first argument is the executable path. Each argument that contains "xml" opens the
        ' Import dialog again.
        For Each arg As String In Environment.GetCommandLineArgs
            If arg.Contains("xml") Then
                Import.ShowDialog()
            End If
        Next

        DoSettings()
    End Sub

    Private Sub BT_Exit_Click(sender As Object, e As EventArgs) Handles BT_Exit.Click
        Me.Close()
    End Sub
End Class
