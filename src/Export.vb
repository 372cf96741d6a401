''' <summary>
''' Export is a form whose export button click builds an XML settings file by hand from My.Settings
''' values and writes it to a path the user picks. The four checkboxes each decide whether one group
''' (ausgabe, db, ftp, einstellungen) goes under the alderix-online root. The form closes only after
''' the file is written; a cancelled dialog or a write error leaves it open.
''' </summary>
Public Class Export

    ''' <summary>
    ''' Exportiert die Einstellungen des Programms in eine XML-Datei, deren Namen der Benutzer wählt.
    ''' </summary>
    Private Sub SettingsExport(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Export_Export.Click
        Dim SaveFileDialog1 As New SaveFileDialog
        SaveFileDialog1.Filter = "XML|*.xml"
        SaveFileDialog1.Title = "Wählen sie einen Dateinamen"
        ' The result of ShowDialog is not read: a new dialog starts with an empty FileName, and
        ' cancelling leaves it empty, so the check below catches a cancel.
        SaveFileDialog1.ShowDialog()
        ' On an empty name a message is shown and nothing is written, and the form stays open.
        If SaveFileDialog1.FileName = "" Then
            MsgBox("Kein Dateiname gewählt!")
            Return
        End If

        ' Text values are joined with + and passed through SecurityElement.Escape. Values joined
        ' with & skip Escape and appear in their default string form; for example, a Boolean
        ' setting becomes True or False.
        Dim xmltext As String = ""
        ' The encoding declared here matches the UTF8 encoding the StreamWriter uses below.
        xmltext += "<?xml version='1.0' encoding='utf-8'?>" + vbNewLine
        xmltext += "<alderix-online>" + vbNewLine
        ' Each unchecked group is left out entirely, so if all four boxes are cleared the file
        ' holds only an empty alderix-online root.
        If CB_Export_Ausgabe.Checked = True Then
            xmltext += "  <ausgabe>" + vbNewLine
            ' Escape turns the characters <, >, &, " and ' into entities, so free text cannot
            ' break the markup; for example, "A & B" is written as "A &amp; B".
            xmltext += "     <turniername>" + System.Security.SecurityElement.Escape(My.Settings.Turniername_alternativ) + "</turniername>" + vbNewLine
            xmltext &= "     <gruppenraster>" & My.Settings.Gruppenraster & "</gruppenraster>" & vbNewLine
            xmltext &= "     <gruppendetailsuhrzeit>" & My.Settings.GruppendetailsUhrzeit & "</gruppendetailsuhrzeit>" & vbNewLine
            xmltext &= "     <dowinners>" & My.Settings.DoWinners & "</dowinners>" & vbNewLine
            ' Escape takes a string, so max_Winners goes through string conversion before
            ' escaping.
            xmltext += "     <max_winners>" + System.Security.SecurityElement.Escape(My.Settings.max_Winners) + "</max_winners>" + vbNewLine
            xmltext &= "     <only_played_types>" & My.Settings.only_played_types & "</only_played_types>" & vbNewLine
            xmltext &= "     <zeitplan>" & My.Settings.Zeitplan & "</zeitplan>" & vbNewLine
            xmltext &= "     <noqttr>" & My.Settings.NoQTTR & "</noqttr>" & vbNewLine
            xmltext &= "     <dostarters>" & My.Settings.DoStarters & "</dostarters>" & vbNewLine
            xmltext &= "     <startersnodoubles>" & My.Settings.StartersNoDoubles & "</startersnodoubles>" & vbNewLine
            xmltext &= "     <starteronlypaid>" & My.Settings.StarterOnlyPaid & "</starteronlypaid>" & vbNewLine
            xmltext &= "     <typesort>" & My.Settings.TypeSort & "</typesort>" & vbNewLine
            xmltext &= "     <starterssort>" & My.Settings.StartersSort & "</starterssort>" & vbNewLine
            xmltext += "  </ausgabe>" + vbNewLine
        End If
        If CB_Export_DB.Checked = True Then
            xmltext += "  <db>" + vbNewLine
            xmltext += "     <pfad>" + System.Security.SecurityElement.Escape(My.Settings.Datenbankpfad) + "</pfad>" + vbNewLine
            xmltext += "     <name>" + System.Security.SecurityElement.Escape(My.Settings.Datenbankname) + "</name>" + vbNewLine
            ' Both the db and ftp groups use an element named passwort; only the parent element
            ' tells them apart.
            xmltext += "     <passwort>" + System.Security.SecurityElement.Escape(My.Settings.Datenbankpasswort) + "</passwort>" + vbNewLine
            xmltext += "     <username>" + System.Security.SecurityElement.Escape(My.Settings.Datenbankusername) + "</username>" + vbNewLine
            ' The database port is escaped as text, while the FTP port below is appended unescaped
            ' with &.
            xmltext += "     <port>" + System.Security.SecurityElement.Escape(My.Settings.Datenbankport) + "</port>" + vbNewLine
            xmltext += "  </db>" + vbNewLine
        End If
        If CB_Export_FTP.Checked = True Then
            xmltext += "  <ftp>" + vbNewLine
            xmltext += "     <host>" + System.Security.SecurityElement.Escape(My.Settings.FTP_Host) + "</host>" + vbNewLine
            xmltext += "     <login>" + System.Security.SecurityElement.Escape(My.Settings.FTP_Login) + "</login>" + vbNewLine
            xmltext += "     <passwort>" + System.Security.SecurityElement.Escape(My.Settings.FTP_Passwort) + "</passwort>" + vbNewLine
            xmltext += "     <remote>" + System.Security.SecurityElement.Escape(My.Settings.FTP_Remote) + "</remote>" + vbNewLine
            xmltext &= "     <port>" & My.Settings.FTP_Port & "</port>" & vbNewLine
            xmltext += "     <ssh>" + System.Security.SecurityElement.Escape(My.Settings.FTP_SSH) + "</ssh>" + vbNewLine
            xmltext &= "     <accept_all>" & My.Settings.FTP_accept_all & "</accept_all>" & vbNewLine
            xmltext += "     <protokoll>" + System.Security.SecurityElement.Escape(My.Settings.FTP_Protokoll) + "</protokoll>" + vbNewLine
            xmltext &= "     <passiv>" & My.Settings.FTP_passiv & "</passiv>" & vbNewLine
            xmltext &= "     <man_upload>" & My.Settings.man_Upload & "</man_upload>" & vbNewLine
            xmltext += "  </ftp>" + vbNewLine
        End If
        ' All five einstellungen values except intervall are escaped text.
        If CB_Export_Einstellungen.Checked = True Then
            xmltext += "  <einstellungen>" + vbNewLine
            xmltext &= "     <intervall>" & My.Settings.Intervall & "</intervall>" & vbNewLine
            xmltext += "     <navtextdel>" + System.Security.SecurityElement.Escape(My.Settings.NavTextDel) + "</navtextdel>" + vbNewLine
            xmltext += "     <vorlagelayout>" + System.Security.SecurityElement.Escape(My.Settings.VorlageLayout) + "</vorlagelayout>" + vbNewLine
            xmltext += "     <navlage>" + System.Security.SecurityElement.Escape(My.Settings.NavLage) + "</navlage>" + vbNewLine
            xmltext += "     <anzklasseproreihe>" + System.Security.SecurityElement.Escape(My.Settings.AnzKlasseProReihe) + "</anzklasseproreihe>" + vbNewLine
            xmltext += "  </einstellungen>" + vbNewLine
        End If
        ' The closing root tag is added no matter which groups were checked, so the result is
        ' always a single well-formed root element.
        xmltext += "</alderix-online>"

        Try
            ' Passing False overwrites an existing file instead of appending to it. Encoding.UTF8
            ' makes the writer put a byte order mark at the start.
            Dim StreamWriter As New System.IO.StreamWriter(SaveFileDialog1.FileName, False, System.Text.Encoding.UTF8)
            ' WriteLine adds a line break after the closing root tag.
            StreamWriter.WriteLine(xmltext)
            StreamWriter.Close()
            ' The form is closed only after Close has flushed the file. If an exception occurs,
            ' this line is skipped and the user can try again.
            Me.Close()
        Catch ex As Exception
            ' Only the exception message is shown. The stream is not closed on this path if the
            ' failure happened after it was opened.
            MessageBox.Show("Fehler beim Schreiben der Export Datei: " + ex.Message)
        End Try
    End Sub

End Class
