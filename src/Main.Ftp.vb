Imports System.IO
Imports System.Text
Imports System.Web
Imports WinSCP 'https://winscp.net/eng/docs/library 
Imports System.Xml
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    '### Spieler
    Structure Spieler
        'Felder der Tabelle Spieler
        Dim Id As Int16
        Dim FirstName As String
        Dim LastName As String
        Dim FirstNameShort As String
        Dim Club_Id As Int16
        Dim TTR As Int16
        Dim StartNr As Int16
        Dim Sex As String
    End Structure
    '### Team
    Structure Team
        Dim Id As Int16
        Dim Name As String
        Dim Club_Id As Int16
        Dim Type_Id As Int16
    End Structure
    '### Doppel
    Structure Doppel
        Dim Id As Int16
        Dim Play1_Id As Int16
        Dim Play2_Id As Int16
        Dim Type_Id As Int16
    End Structure
    '### Club
    Structure Club
        Dim Id As Int16
        Dim Name As String
    End Structure
    '### Gruppen
    Structure Gruppe
        Dim Id As Int16
        Dim Name As String
        Dim GrouType As Int16
    End Structure

    '### Disziplingruppen
    Structure [Type]
        Dim Id As Int16
        Dim Kind As Int16
        Dim KOSize As Int16
        Dim Active As Int16
        Dim Name As String
        Dim PrintName As String
        Dim Sex As String
        Dim DritterPlatz As Int16
        Dim Trostrunde As Int16
        Dim KomplettKO As Int16
        Dim Syst_ID As Int16
        Dim TrostRundeSize As Int16
        Dim KORounds As Int16
    End Structure

    '### KO-Phase, an Create_KO als Trostrunde übergeben (1 = Trostrunde)
    Enum KOCreateMode As Short
        normal = 0
        Trost = 1
    End Enum

    '### Table
    Structure Table
        Dim Id As Int16
        Dim Name As String
    End Structure
    '### FTP PATH preparation

    '### Variablen für den Löschvorgang lokal und auf dem Server

    Public Function FTP_Delete() As Integer
        'Löscht die Turnierdaten auf dem Server
        '-------------------------------------------------------
        Dim FTPpath As String = FTPRegex(My.Settings.FTP_Remote)
        Try
            'FTP-Zugangsdaten in SessionOptions übertragen
            Dim mySessionOptions As SessionOptions = FTP_Daten()
            Using session As New WinSCP.Session
                session.Open(mySessionOptions)
                'Alle Kinder mit Wildcards löschen
                session.RemoveFiles(session.EscapeFileMask(FTPpath) + "*").Check()
                TB_Log.Text &= DateTime.Now & " - Löschen erfolgreich." & vbNewLine
            End Using
            ' -1 is the integer value of True, so callers can treat the result as a Boolean. 0
            ' means failure.
            Return -1
        Catch ex As Exception
            TB_Log.Text &= DateTime.Now & " - Löschen nicht erfolgreich! Fehler: " & ex.ToString & vbNewLine
            Return 0
        End Try
    End Function

    Public Function FTP_Reachable() As Boolean
        'Testet, ob der FTP-Server erreichbar ist.
        '-------------------------------------------------------
        If FTP_PATH.Length = 2 Then
            MsgBox("FTP: FTP-Pfad hat kein Unterverzeichnis!" & vbNewLine &
                "Bitte Unterverzeichnis unter 'Pfad auf Server' angeben:")
            Return False 'weil Kinder gelöscht werden sollen, brauchen wir ein Verzeichnis.
        End If
        Try
            'FTP-Zugangsdaten in SessionOptions übertragen
            Dim mySessionOptions As SessionOptions = FTP_Daten()
            Using session As New WinSCP.Session
                session.Open(mySessionOptions)
                TB_Log.Text &= DateTime.Now & " - FTP-Server gefunden." & vbNewLine
            End Using
            Return True
        Catch ex As Exception
            TB_Log.Text &= DateTime.Now & " - FTP-Server nicht NICHT gefunden! Überprüfen Sie die Enstellungen oder die Verbindung zum Internet." & vbNewLine
            Return False
        End Try
    End Function


    Public Function FTP_CreateDir() As Boolean
        'Das FTP-Wurzelvereichnis muss neu angelegt werden, damit die nachfolgenden
        'Daten dann von HTML geholt werden können.
        '-------------------------------------------------------
        Dim FTPpath As String = FTPRegex(My.Settings.FTP_Remote)
        Try
            'FTP-Zugangsdaten in SessionOptions übertragen
            'Verbindungsoptionen
            Dim mySessionOptions As SessionOptions = FTP_Daten()
            Using session As New WinSCP.Session
                'Test, ob path existiert, dann neu anlegen,
                session.Open(mySessionOptions)
                ' The existence test uses the path without its trailing slash. An existing folder
                ' returns True without a log entry.
                If session.FileExists(FTPpath.Substring(0, FTPpath.Length - 1)) Then
                    Return True
                End If
                session.CreateDirectory(FTPpath)
                TB_Log.Text &= DateTime.Now & " - FTP-Verzeichnis erfolgreich erstellt." & vbNewLine
            End Using
            Return True
        Catch ex As Exception
            TB_Log.Text &= DateTime.Now & " - Fehler beim Erstellen des FTP-Verzeichnisses" & ex.ToString & vbNewLine
            Return False
        End Try
    End Function

    Public Function FTPRegex(ByVal RemoteTxt As String) As String
        'Verwandle '{turnier}'
        Dim Turniername = GetTourname()
        'Turnierdatum
        Dim Tourdate = GetTourdate()
        RemoteTxt = RemoteTxt.Trim.ToLower
        'Vollständigen Remote-Pfad bilden
        'Ersetze Tourname
        RemoteTxt = RemoteTxt.Replace("{turnier}", HttpUtility.UrlEncode(TXTConvert(Turniername.ToLower.Trim().Replace(" ", "_").Replace("/", "-").Replace("*", "-"))) & "_" & Tourdate)
        'Ersetze DB
        RemoteTxt = RemoteTxt.Replace("{db}", TB_DB_Name.Text.Trim.Replace("alderix_", "").ToLower)
        ' The pattern is greedy. It removes everything from the first remaining "{" to the last
        ' "}", including text between two unknown placeholders.
        RemoteTxt = System.Text.RegularExpressions.Regex.Replace(RemoteTxt, "{.*}", "")

        ' Callers rely on both the leading and the trailing slash. FTP_CreateDir strips the last
        ' character, and FTP_CheckAndRead_access splits on "/".
        Return "/" + RemoteTxt + "/"
    End Function


    Public Function FTP_CheckAndRead_access() As Boolean
        'Ist der Datensatz in access.xml ausreichend, wird der Löschbutton aktiviert
        'temp wird die Datei access.xml in einen temp Tempfile geladen und dann gelesen.

        Dim tmpFile As String = System.IO.Path.GetTempFileName()

        'wo befindet sich die access.xml??
        Dim remoteFile As String = ""
        ' Example: "/web/kreis/" splits into "", "web", "kreis", "". Joining all parts but the
        ' last two gives "/web/", so access.xml is read from the parent of the tournament folder.
        Dim tmpArr() As String = FTPRegex(My.Settings.FTP_Remote).Split("/"c)

        For x = 0 To tmpArr.Length - 3
            remoteFile &= tmpArr(x) & "/"
        Next
        remoteFile &= "access.xml"

        Try
            'FTP-Zugangsdaten in SessionOptions übertragen
            Dim mySessionOptions As SessionOptions = FTP_Daten()
            Using session As New WinSCP.Session
                session.Open(mySessionOptions)
                ' Check() throws if the transfer failed, so a missing access.xml goes to the Catch
                ' and returns False.
                session.GetFiles(remoteFile, tmpFile, False, Nothing).Check()
                'nun die Datei laden und lesen.
                Dim xmlDoc As New XmlDocument()
                ' Without a resolver, the document cannot load external DTDs or entities while it
                ' is parsed.
                xmlDoc.XmlResolver = Nothing
                xmlDoc.Load(tmpFile)
                ' Only direct children of the root element are read. If a tag occurs twice, the
                ' last one wins. A missing "enabled" tag leaves DelTurniereOK at its previous
                ' value.
                For Each myNode As XmlNode In xmlDoc.DocumentElement.ChildNodes
                    If myNode.Name = "enabled" Then
                        ' The comparison is case-sensitive, so "True" or "TRUE" disables deletion.
                        If myNode.InnerText.Trim = "true" Then
                            DelTurniereOK = True
                        Else
                            DelTurniereOK = False
                        End If
                    End If
                    If myNode.Name = "password" Then
                        DelTurnierePW = myNode.InnerText.Trim
                    End If
                Next
                'und die TMP-Datei wieder löschen
                System.IO.File.Delete(tmpFile)
            End Using
            Return True
        Catch ex As Exception
            TB_Log.Text &= DateTime.Now & " - access.xml nicht gefunden. Button 'Turniere löschen' bleibt gesperrt." & ex.ToString & vbNewLine
            Return False
        Finally
            System.IO.File.Delete(tmpFile)
        End Try
    End Function

End Class
