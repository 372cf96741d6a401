' Imports chosen sections of an XML settings export into the application's saved settings. On
' load, the form asks for a file and loads it into the shared document. It checks that the root
' element is "alderix-online" and enables and ticks one checkbox for each recognised child
' section. Clicking the import button copies each ticked section into My.Settings, logs any
' failure to the main form's log and sets the shared error flag. Settings are saved and the main
' form is refreshed whether or not errors occurred. Closing the form unticks and disables all four
' checkboxes, so the next opening offers only the sections found in its own file.
Imports System.Xml

Public Class Import
    Public Dateiname As String
    ''' <summary>
    ''' Filled by Import_Load and read by SettingsImport, so the click handler depends on Load
    ''' having loaded a file first.
    ''' </summary>
    Public xmlDoc As New XmlDocument
    ''' <summary>
    ''' Set to True by any section whose import throws; it only chooses which message box
    ''' SettingsImport shows.
    ''' </summary>
    Public ImportFehler As Boolean = False

    Private Sub SettingsImport(sender As Object, e As EventArgs) Handles BT_Import_Import.Click
        Dim xmlElem As XmlElement

        ' Each section has its own Try, so one failing section does not stop the others. A missing
        ' element makes SelectSingleNode return Nothing, and the member access then throws. Values
        ' assigned before the failing line keep their new values: if "typesort" is missing, the
        ' eleven earlier output settings are already changed.
        If CB_Import_Ausgabe.Checked Then
            xmlElem = xmlDoc.SelectSingleNode("alderix-online/ausgabe")
            Try
                ' InnerText returns plain text, so a stored "A &amp; B" is assigned as "A & B".
                My.Settings.Turniername_alternativ = xmlElem.SelectSingleNode("turniername").InnerText
                ' CInt and CBool throw on text they cannot convert, for example "abc", and that
                ' lands in the same Catch as a missing node.
                My.Settings.Gruppenraster = CInt(xmlElem.SelectSingleNode("gruppenraster").InnerXml)
                My.Settings.GruppendetailsUhrzeit = CInt(xmlElem.SelectSingleNode("gruppendetailsuhrzeit").InnerXml)
                My.Settings.DoWinners = CBool(xmlElem.SelectSingleNode("dowinners").InnerXml)
                ' Unlike its neighbours, this value is assigned as text without an explicit
                ' conversion.
                My.Settings.max_Winners = xmlElem.SelectSingleNode("max_winners").InnerText
                My.Settings.only_played_types = CBool(xmlElem.SelectSingleNode("only_played_types").InnerXml)
                My.Settings.Zeitplan = CBool(xmlElem.SelectSingleNode("zeitplan").InnerXml)
                My.Settings.NoQTTR = CBool(xmlElem.SelectSingleNode("noqttr").InnerXml)
                My.Settings.DoStarters = CBool(xmlElem.SelectSingleNode("dostarters").InnerXml)
                My.Settings.StartersNoDoubles = CBool(xmlElem.SelectSingleNode("startersnodoubles").InnerXml)
                My.Settings.StarterOnlyPaid = CBool(xmlElem.SelectSingleNode("starteronlypaid").InnerXml)
                My.Settings.TypeSort = CInt(xmlElem.SelectSingleNode("typesort").InnerXml)
                My.Settings.StartersSort = CInt(xmlElem.SelectSingleNode("starterssort").InnerXml)
            Catch ex As Exception
                Main.TB_Log.Text &= Date.Now & " - Fehler beim Import der Ausgabeeinstellungen: " & ex.Message & vbCrLf
                ImportFehler = True
            End Try
        End If

        If CB_Import_DB.Checked Then
            ' The database values, including the password, are copied as plain element text with
            ' no conversion.
            xmlElem = xmlDoc.SelectSingleNode("alderix-online/db")
            Try
                My.Settings.Datenbankpfad = xmlElem.SelectSingleNode("pfad").InnerText
                My.Settings.Datenbankname = xmlElem.SelectSingleNode("name").InnerText
                My.Settings.Datenbankpasswort = xmlElem.SelectSingleNode("passwort").InnerText
                My.Settings.Datenbankusername = xmlElem.SelectSingleNode("username").InnerText
                My.Settings.Datenbankport = xmlElem.SelectSingleNode("port").InnerText
            Catch ex As Exception
                Main.TB_Log.Text &= Date.Now & " - Fehler beim DB-Import: " & ex.Message & vbCrLf
                ImportFehler = True
            End Try
        End If

        If CB_Import_FTP.Checked Then
            xmlElem = xmlDoc.SelectSingleNode("alderix-online/ftp")
            Try
                My.Settings.FTP_Host = xmlElem.SelectSingleNode("host").InnerText
                My.Settings.FTP_Login = xmlElem.SelectSingleNode("login").InnerText
                My.Settings.FTP_Passwort = xmlElem.SelectSingleNode("passwort").InnerText
                My.Settings.FTP_Remote = xmlElem.SelectSingleNode("remote").InnerText
                ' The port is the only numeric database or FTP value that is converted explicitly
                ' with CInt.
                My.Settings.FTP_Port = CInt(xmlElem.SelectSingleNode("port").InnerXml)
                My.Settings.FTP_SSH = xmlElem.SelectSingleNode("ssh").InnerText
                My.Settings.FTP_accept_all = CBool(xmlElem.SelectSingleNode("accept_all").InnerXml)
                My.Settings.FTP_Protokoll = xmlElem.SelectSingleNode("protokoll").InnerText
                My.Settings.FTP_passiv = CBool(xmlElem.SelectSingleNode("passiv").InnerXml)
                My.Settings.man_Upload = CBool(xmlElem.SelectSingleNode("man_upload").InnerXml)
            Catch ex As Exception
                Main.TB_Log.Text &= Date.Now & " - Fehler beim FTP-Import: " & ex.Message & vbCrLf
                ImportFehler = True
            End Try
        End If

        If CB_Import_Einstellungen.Checked Then
            xmlElem = xmlDoc.SelectSingleNode("alderix-online/einstellungen")
            Try
                My.Settings.Intervall = CInt(xmlElem.SelectSingleNode("intervall").InnerXml)
                My.Settings.NavTextDel = xmlElem.SelectSingleNode("navtextdel").InnerText
                My.Settings.VorlageLayout = xmlElem.SelectSingleNode("vorlagelayout").InnerText
                My.Settings.NavLage = xmlElem.SelectSingleNode("navlage").InnerText
                My.Settings.AnzKlasseProReihe = xmlElem.SelectSingleNode("anzklasseproreihe").InnerText
            Catch ex As Exception
                Main.TB_Log.Text &= Date.Now & " - Fehler beim Import der allgemeinen Einstellungen: " & ex.Message & vbCrLf
                ImportFehler = True
            End Try
        End If

        ' Both branches save, so sections that were imported completely, and partial sections up
        ' to their failing line, are kept even when the error message is shown.
        If Not ImportFehler Then
            My.Settings.Save()
            MsgBox("Import erfolgreich abgeschlossen!", MsgBoxStyle.Information)
            ' DoSettings runs only after Save in both branches.
            Main.DoSettings()
            Me.Close()
        Else
            My.Settings.Save()
            MsgBox("Import (teilweise) fehlerhaft!" & vbCrLf & "Möglicherweise wurde die XML-Datei mit einer älteren Version erstellt." & vbCrLf & "Zusätzliche Hinweise siehe Log." & vbCrLf & "Bitte die Einstellungen prüfen und eine neue XML-Datei exportieren!", MsgBoxStyle.Critical)
            Main.DoSettings()
            Me.Close()
        End If
    End Sub

    Private Sub Import_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim openfile As New OpenFileDialog
        Dim rootNode As XmlNode

        With openfile
            .Filter = "XML|*.xml"
            .Title = "Wählen sie einen Dateinamen"
        End With

        ' The dialog result is ignored; on Cancel, FileName stays empty and the next test handles
        ' it.
        openfile.ShowDialog()

        If openfile.FileName = "" Then
            MsgBox("Kein Dateiname gewählt!")
            Me.Close()
            Exit Sub
        Else
            Dateiname = openfile.FileName

            Try
                ' With no resolver, Load does not fetch external DTDs or entities referenced by
                ' the file.
                xmlDoc.XmlResolver = Nothing
                xmlDoc.Load(Dateiname)

                ' LastChild is used because an XML declaration, if present, is the document's
                ' first child. For "<?xml …?><alderix-online>…" there are two children, and the
                ' last one is the root element.
                rootNode = xmlDoc.LastChild

                If rootNode.Name <> "alderix-online" Then
                    MsgBox("Die Datei enthält keine Einstellungen von ALDERIX-online!" & vbCrLf & "Bitte eine geeignete Datei auswählen.", MsgBoxStyle.Critical)
                    Me.Close()
                End If

                If rootNode.HasChildNodes Then
                    Dim i As Integer
                    ' Only the four known section names enable a checkbox. Other child names are
                    ' ignored, and a repeated section just sets the same checkbox again.
                    For i = 0 To rootNode.ChildNodes.Count - 1
                        Select Case rootNode.ChildNodes(i).Name
                            Case "ausgabe"
                                Me.CB_Import_Ausgabe.Enabled = True
                                Me.CB_Import_Ausgabe.Checked = True
                            Case "db"
                                Me.CB_Import_DB.Enabled = True
                                Me.CB_Import_DB.Checked = True
                            Case "ftp"
                                Me.CB_Import_FTP.Enabled = True
                                Me.CB_Import_FTP.Checked = True
                            Case "einstellungen"
                                Me.CB_Import_Einstellungen.Enabled = True
                                Me.CB_Import_Einstellungen.Checked = True
                        End Select
                    Next

                End If
            Catch ex As Exception
                ' This catches unreadable files and malformed XML thrown by Load, as well as any
                ' exception from the root check and loop.
                MessageBox.Show("Fehler beim Lesen der Import Datei: " & ex.Message)
                Me.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Resetting here keeps sections from a previous file from staying ticked or enabled when the
    ''' form is opened again for another file.
    ''' </summary>
    Private Sub Import_Close(sender As Object, e As EventArgs) Handles Me.FormClosing
        Me.CB_Import_Ausgabe.Checked = False
        Me.CB_Import_DB.Checked = False
        Me.CB_Import_FTP.Checked = False
        Me.CB_Import_Einstellungen.Checked = False

        Me.CB_Import_Ausgabe.Enabled = False
        Me.CB_Import_DB.Enabled = False
        Me.CB_Import_FTP.Enabled = False
        Me.CB_Import_Einstellungen.Enabled = False
    End Sub
End Class
