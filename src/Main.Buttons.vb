' Button and option handlers of the main form, plus loaders that read tournament tables into the
' form's shared dictionaries. Generation loads a layout from the tournament's folder under
' "upload" and fills AllPlayers, AllTeams and the other collections through the Grab_ chain. Only
' if every loader succeeds does it write the per-category pages, the tournament XML and index.html
' into that folder. Upload then compares MD5 hashes of that folder's files against FileHashes and
' sends only new or changed files, either by FTP or by copying them to "manueller_upload". Timer1
' drives the automatic mode, and handlers that upload pause and restore it around their work.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.IO
Imports HtmlAgilityPack
Imports WinSCP

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds every page for the current tournament into the upload folder. The folder name is the
    ''' database name with the "alderix_" prefix removed, so "alderix_cup" writes into upload\cup.
    ''' </summary>
    Private Sub BT_Generate_Click(sender As Object, e As EventArgs) Handles BT_Generate.Click
        Dim HTML_Layout_Filename As String
        '##### Bestimmung des Layout
        If RB_NavLageLinks.Checked Then
            HTML_Layout_Filename = "default_left.html"
        ElseIf RB_NavLageOben.Checked Then
            HTML_Layout_Filename = "default_top.html"
        Else
            MsgBox("Kein passendes Vorlagelayout gefunden!", MsgBoxStyle.Critical)
            Exit Sub
        End If
        '##### Check auf ALDERIX-Event oder LIGA-Event
        If File.Exists(Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "upload" & System.IO.Path.DirectorySeparatorChar & My.Settings.Datenbankname.Replace("alderix_", "") & System.IO.Path.DirectorySeparatorChar & "urkunde.php") Then
            IsUrkundenPHP = True
        Else
            IsUrkundenPHP = False
        End If
        '##### Vorbereiten und laden des Hauptlayouts (siehe gesetztes Häcken)
        TS_Label.Text = "Generierung..."
        Me.Refresh()
        ' AllLinksHTML is emptied here, so links collected in an earlier run do not carry over
        ' into this one.
        AllLinksHTML.Clear()

        Dim HTML_Layout As String = ""
        HTML_Layout = LoadHTML(Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "upload" & System.IO.Path.DirectorySeparatorChar & My.Settings.Datenbankname.Replace("alderix_", "") & System.IO.Path.DirectorySeparatorChar & HTML_Layout_Filename)
        ' LoadHTML signals a failed load by returning the text "Fehler". The run ends before
        ' BaseHTML is replaced, so the page builders never see that text as a layout.
        If HTML_Layout = "Fehler" Then Exit Sub
        BaseHTML = HTML_Layout
        '##### Grab Data for Layout and Content
        ' The data loads run in a fixed chain. The first one that fails is logged and stops the
        ' chain, and then no page is generated or saved in this run.
        If Not Grab_CommonData() Then
            TB_Log.Text &= "Fehler bei Ermittlung der allgemeinen Daten" & vbNewLine
        ElseIf Not Grab_Kindes() Then
            TB_Log.Text &= "Fehler bei Artermittlung" & vbNewLine
        ElseIf Not Grab_MatchTypes() Then
            TB_Log.Text &= "Fehler bei Matchtyp Ermittlung" & vbNewLine
        ElseIf Not Grab_Players() Then
            TB_Log.Text &= "Fehler bei Spielerermittlung" & vbNewLine
        ElseIf Not Grab_Doubles() Then
            TB_Log.Text &= "Fehler bei Doppelermittlung" & vbNewLine
        ElseIf Not Grab_Teams() Then
            TB_Log.Text &= "Fehler bei Teamermittlung" & vbNewLine
        ElseIf Not Grab_Clubs() Then
            TB_Log.Text &= "Fehler bei Vereinsermittlung" & vbNewLine
        ElseIf Not Grab_Tables() Then
            TB_Log.Text &= "Fehler bei Tischermittlung" & vbNewLine
        ElseIf Not Grab_Type() Then
            TB_Log.Text &= "Fehler bei Klassenermittlung" & vbNewLine
        ElseIf Not Grab_PlayerperGroup() Then
            TB_Log.Text &= "Fehler bei Ermittlung der Spieler/Teams pro Gruppe" & vbNewLine
        Else
            Create_ActiveTables()
            Create_Teilnehmer()
            Create_Winners()
            Create_Zeitplan()
            SaveHTML(My.Settings.Datenbankname.Replace("alderix_", ""), "turnierinfo", Create_Turnierinfo(), ".xml")
            '##### PER kategorie Generierungen
            For Each Schluessel As Short In AllTypes.Keys
                Create_Groups(Schluessel)
            Next
            For Each Schluessel As Short In AllTypes.Keys
                ' A category gets its main bracket, passed as part number 0, whenever KOSize is
                ' positive. It also gets a consolation bracket when Trostrunde is non-zero, and
                ' that call always passes 0 for the third-place argument.
                If AllTypes(Schluessel).KOSize > 0 Then Create_KO(Schluessel, KOCreateMode.normal, AllTypes(Schluessel).DritterPlatz, AllTypes(Schluessel).KomplettKO, 0)
                If AllTypes(Schluessel).KOSize > 0 And AllTypes(Schluessel).Trostrunde <> 0 Then Create_KO(Schluessel, KOCreateMode.Trost, 0, AllTypes(Schluessel).KomplettKO, 0)
                ' Large brackets are also produced as numbered parts. KOSize 64 gives parts 1 and
                ' 2, and any larger size gives parts 1 to 4, each part with its own consolation
                ' bracket when Trostrunde is set.
                If AllTypes(Schluessel).KOSize >= 64 Then
                    Dim Anzahl As Integer
                    If AllTypes(Schluessel).KOSize = 64 Then
                        Anzahl = 2
                    Else
                        Anzahl = 4 '#### 2xTeiler !!! KOSize darf nicht kleiner als 32 sein für 3 Unter KO's
                    End If
                    For loopAnzahl As Integer = 1 To Anzahl
                        Create_KO(Schluessel, KOCreateMode.normal, AllTypes(Schluessel).DritterPlatz, AllTypes(Schluessel).KomplettKO, loopAnzahl)
                        If AllTypes(Schluessel).Trostrunde <> 0 Then Create_KO(Schluessel, KOCreateMode.Trost, 0, AllTypes(Schluessel).KomplettKO, loopAnzahl)
                    Next
                End If
                '#### eigene KO's
                If AllTypes(Schluessel).Syst_ID = 5 Then
                    Create_KO(Schluessel, KOCreateMode.normal, AllTypes(Schluessel).DritterPlatz, AllTypes(Schluessel).KomplettKO, 0)
                    Create_KO(Schluessel, KOCreateMode.Trost, AllTypes(Schluessel).DritterPlatz, AllTypes(Schluessel).KomplettKO, 0)
                End If
                If AllTypes(Schluessel).Syst_ID = 12 Then Create_KO(Schluessel, KOCreateMode.normal, AllTypes(Schluessel).DritterPlatz, AllTypes(Schluessel).KomplettKO, 0)
                If AllTypes(Schluessel).Syst_ID = 13 Then Create_KO(Schluessel, KOCreateMode.normal, AllTypes(Schluessel).DritterPlatz, AllTypes(Schluessel).KomplettKO, 0)
            Next
            '##### Laden des Haupt Content Layouts
            Dim ContentHTML As String = ReplaceCommonHTMLs(BaseHTML, "")
            ContentHTML = ContentHTML.Replace("%HTML_CONTENT%", LoadHTML(Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "upload" & System.IO.Path.DirectorySeparatorChar & My.Settings.Datenbankname.Replace("alderix_", "") & System.IO.Path.DirectorySeparatorChar & "index.content"))
            '##### Generation der HTML index.html Seite und Abspeicherung
            SaveHTML(My.Settings.Datenbankname.Replace("alderix_", ""), "index", HTMLConvert(ContentHTML), ".html")
            '##############################################################
            SetGenerateTime()
            TB_Log.Text &= DateTime.Now & " - Generierung abgeschlossen" & vbNewLine
            ' The status text reflects whether this run came from the automatic timer, which keeps
            ' running between ticks, or from a manual click.
            If Timer1.Enabled Then
                TS_Label.Text = "Automatik: Pause"
            Else
                TS_Label.Text = "Automatik gestoppt."
            End If
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Picks the tournament files that are new or changed since the last upload, then either sends
    ''' them by FTP or copies them to "manueller_upload", depending on the man_Upload setting.
    ''' </summary>
    Private Sub BT_MUpload_Click(sender As Object, e As EventArgs) Handles BT_MUpload.Click
        Dim UploadList As New List(Of String)
        Dim TimerOff As Boolean = False
        ' The timer is paused so that an automatic tick cannot start during this upload. TimerOff
        ' remembers to switch it back on at every exit, including the early abort.
        If Timer1.Enabled Then
            Timer1.Enabled = False
            TimerOff = True
        End If
        TS_ProgressBar.Value = 0
        If Not My.Settings.man_Upload Then
            TS_Label.Text = "Zusammenstellung läuft..."
            Me.Refresh()
            ' The remote directory is only checked or created for FTP mode. In manual mode nothing
            ' on the server is touched.
            If Not FTP_CreateDir() Then
                MsgBox("FTP-Verzeichnis nicht erreichbar/erstellbar!Abbruch!", MsgBoxStyle.Critical)
                If TimerOff Then Timer1.Enabled = True
                Exit Sub
            End If
        End If

        ' The folder name comes from the text box here, not from the saved setting that generation
        ' uses, so the two must match for the freshly generated files to be found.
        Dim Dir As String = Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "upload" & System.IO.Path.DirectorySeparatorChar & TB_DB_Name.Text.Replace("alderix_", "").Trim()
        Dim d As New IO.DirectoryInfo(Dir)
        Dim Dateien() As IO.FileInfo = d.GetFiles("*.*")
        Dim UploadFileHash As String
        Dim UploadFile As Boolean = False
        ' The bar maximum is the file count, and skipped files also advance it, so the bar ends
        ' full when Step is 1.
        TS_ProgressBar.Maximum = Dateien.Count
        For Each Datei As IO.FileInfo In Dateien
            ' The hash list, the templates and the .content fragments are never uploaded, because
            ' they are inputs for generation, not published pages.
            If Datei.Name = "Hashes.txt" Or Datei.Name.StartsWith("default") Or Datei.Name.EndsWith(".content") Then
                TS_ProgressBar.Value += TS_ProgressBar.Step
                Me.Refresh()
                Continue For '####### brich bei Hash-Datei, default-Dateien oder .content Dateien ab.
            End If
            UploadFileHash = MD5FileHash(Datei.FullName)
            ' A file counts as changed when it has no stored hash or when its MD5 differs from the
            ' stored one. The new hash is stored immediately, before the file is transferred or
            ' copied.
            If FileHashes.ContainsKey(Datei.Name) Then
                If FileHashes(Datei.Name) = UploadFileHash Then
                    UploadFile = False
                Else
                    UploadFile = True
                    FileHashes.Remove(Datei.Name)
                    FileHashes.Add(Datei.Name, UploadFileHash)
                End If
            Else
                UploadFile = True
                FileHashes.Add(Datei.Name, UploadFileHash)
            End If
            If UploadFile Then
                ' In manual mode UploadList stays empty, so FTP_Upload is never called and the
                ' changed files only land in "manueller_upload", overwriting any earlier copy.
                If Not My.Settings.man_Upload Then
                    UploadList.Add(Datei.Name)
                Else '##### prüfe auf aktivierten manuellen Upload und kopiert alle zu verändernden Dateien in den Ordner manueller_upload
                    Dim newPath As String = Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "manueller_upload" & System.IO.Path.DirectorySeparatorChar & Datei.Name
                    Datei.CopyTo(newPath, True)
                End If
                UploadFile = False
            End If
            TS_ProgressBar.Value += TS_ProgressBar.Step
            Me.Refresh()
        Next
        ' The updated hashes are saved before the FTP transfer, so the next run compares against
        ' them whatever the transfer does.
        SaveFileHashes()
        TB_Log.Text &= DateTime.Now & " - Zusammenstellung abgeschlossen" & vbNewLine
        If UploadList.Count > 0 Then
            FTP_Upload(UploadList)
            ' The warning is shown only when FTP_False has reached 3, so single failures produce
            ' no dialog here.
            If FTP_False >= 3 Then
                MsgBox("FTP-Verzeichnis mehrfach nicht erreichbar!Bitte überprüfen.", MsgBoxStyle.Critical)
            End If
        End If
        If TimerOff Then
            Timer1.Enabled = True
            TimerOff = False
            TS_Label.Text = "Automatik: Pause"
        Else
            TS_Label.Text = "Automatik gestoppt."
        End If
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Opens the tournament table as a probe. Only if that query does not throw are the connection
    ''' fields saved, the layout copied and generation unlocked. Meldung lets other code call this
    ''' without dialogs, and a failure is then not logged either.
    ''' </summary>
    Private Sub BT_TestConnect_Click(sender As Object, e As EventArgs, Optional ByVal Meldung As Boolean = True) Handles BT_TestConnect.Click

        Try
            Dim Zeiten As DataTable = DBAbfrage("SELECT * FROM tournament")
            My.Settings.Datenbankpfad = TB_DB_Pfad.Text
            My.Settings.Datenbankname = TB_DB_Name.Text
            My.Settings.Datenbankusername = TB_DB_Username.Text
            My.Settings.Datenbankpasswort = TB_DB_Passwort.Text
            My.Settings.Datenbankport = TB_DB_Port.Text
            My.Settings.Save()
            ' An empty template selection falls back to the "default" folder.
            If CB_VorlageLayout.Text <> "" Then
                ' The layout is copied into the per-tournament folder under upload, named after
                ' the database without the "alderix_" prefix.
                DirectoryCopy(CB_VorlageLayout.Text, My.Settings.Datenbankname.Replace("alderix_", ""), True, False)
            Else
                DirectoryCopy("default", My.Settings.Datenbankname.Replace("alderix_", ""), True, False)
            End If
            If Meldung Then MessageBox.Show("Verbindung zur Datenbank erfolgreich hergestellt.")

            BT_CopyLayoutAgain.Enabled = True
            BT_Generate.Enabled = True
            GenerateOK = True
            ' Hashes are loaded for the now-confirmed tournament, so the next upload compares
            ' against that tournament's record.
            LoadFileHashes()

            CheckLayouts()
        Catch ex As Exception
            If Meldung Then
                TB_Log.Text &= DateTime.Now & " - Keine Verbindung zur Datenbank: " & ex.Message & vbNewLine
                MessageBox.Show("Keine Verbindung zur Datenbank: " + ex.Message)
            End If
            BT_Generate.Enabled = False
            GenerateOK = False
        End Try
    End Sub

    ''' <summary>
    ''' Toggles automatic mode. Starting locks the DB, FTP and settings tabs and the generate
    ''' button, so settings cannot change between ticks. Stopping unlocks the tabs and calls
    ''' TestConnections.
    ''' </summary>
    Private Sub BT_Autorun_Click(sender As Object, e As EventArgs) Handles BT_Autorun.Click
        TS_ProgressBar.Value = 0
        If Timer1.Enabled Then
            Timer1.Enabled = False
            TestConnections()
            TP_DB.Enabled = True
            TP_FTP.Enabled = True
            TP_Settings.Enabled = True
            BT_Autorun.Text = "Automatik"
            TS_Label.Text = "Automatik gestoppt."
        Else
            ' The dropdown gives minutes, so the interval is in milliseconds. For example, 5 gives
            ' 5*60*1000 = 300000.
            Timer1.Interval = CB_Intervall.SelectedItem * 60 * 1000
            If RB_GnUpload.Checked Then
                BT_MUpload.Enabled = False
            End If
            BT_Generate.Enabled = False
            TP_DB.Enabled = False
            TP_FTP.Enabled = False
            TP_Settings.Enabled = False
            BT_Autorun.Text = "Stop"
            ' The tick handler is called once directly, so the first run happens right away
            ' instead of after one full interval.
            Timer1_Tick(Nothing, Nothing)
            Timer1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Checks that host, login, password and remote path are not blank, in that order. Each one is
    ''' written into the settings before the next is checked, but nothing is saved unless all four
    ''' pass.
    ''' </summary>
    Private Sub BT_FTP_Test_Click(sender As Object, e As EventArgs) Handles BT_FTP_Test.Click
        If TB_FTP_Host.Text.Trim <> "" Then
            My.Settings.FTP_Host = TB_FTP_Host.Text.Trim
        Else
            MsgBox("FTP Daten nicht vollständig!")
            Exit Sub
        End If
        If TB_FTP_Login.Text.Trim <> "" Then
            My.Settings.FTP_Login = TB_FTP_Login.Text.Trim
        Else
            MsgBox("FTP Daten nicht vollständig!")
            Exit Sub
        End If
        If TB_FTP_Passwort.Text.Trim <> "" Then
            ' The password is stored only in encrypted form, produced by AES_Encrypt with the key
            ' given in this line.
            My.Settings.FTP_Passwort = AES_Encrypt(TB_FTP_Passwort.Text.Trim, "ENCRYPTION_KEY_PLACEHOLDER")
        Else
            MsgBox("FTP Daten nicht vollständig!")
            Exit Sub
        End If
        If TB_FTP_Remote.Text.Trim <> "" Then
            My.Settings.FTP_Remote = TB_FTP_Remote.Text.Trim
        Else
            MsgBox("FTP Daten nicht vollständig!")
            Exit Sub
        End If

        ' TryParse writes straight into the port setting. Text that is not a number stores 0.
        If Not Int32.TryParse(TB_FTP_Port.Text, My.Settings.FTP_Port) Then My.Settings.FTP_Port = 0

        My.Settings.FTP_SSH = TB_FTP_SSH.Text.Trim
        If CB_FTP_accept_all.Checked Then
            My.Settings.FTP_accept_all = True
        Else
            My.Settings.FTP_accept_all = False
        End If
        My.Settings.FTP_Protokoll = CB_FTP_Protokoll.Text.Trim
        ' The settings are saved before the reachability test, so they are kept even when the
        ' connection fails.
        My.Settings.Save()
        If FTP_Reachable() Then
            MessageBox.Show("Verbindung zum FTP-Server erfolgreich hergestellt.")
            BT_MUpload.Enabled = True
            UploadOK = True
            ' Automatic mode needs both a working database, shown by an enabled generate button,
            ' and a working FTP connection.
            If BT_Generate.Enabled Then BT_Autorun.Enabled = True

            ' The remote delete button needs both read access on the server and DelTurniereOK.
            ' Because And does not short-circuit, FTP_CheckAndRead_access runs even when
            ' DelTurniereOK is False.
            If FTP_CheckAndRead_access() And DelTurniereOK Then
                BT_FTP_Del.Enabled = True
            Else
                BT_FTP_Del.Enabled = False
            End If

        Else
            MsgBox("FTP-Verbindung nicht erfolgreich!" & vbNewLine & "Für mehr Informationen siehe Log-Tab.")
            BT_FTP_Del.Enabled = False
            BT_MUpload.Enabled = False
            UploadOK = False
        End If
    End Sub

    ''' <summary>
    ''' Removes every file directly inside the tournament folder, but not its subfolders, then
    ''' copies the chosen template in again. The copy call differs from the one after the connection
    ''' test only in its last argument.
    ''' </summary>
    Private Sub BT_CopyLayoutAgain_Click(sender As Object, e As EventArgs) Handles BT_CopyLayoutAgain.Click
        Dim Pathfiles As String()
        Pathfiles = Directory.GetFiles(Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "upload" & System.IO.Path.DirectorySeparatorChar & My.Settings.Datenbankname.Replace("alderix_", ""))
        For Each Datei As String In Pathfiles
            System.IO.File.Delete(Datei)
        Next
        If CB_VorlageLayout.Text <> "" Then
            DirectoryCopy(CB_VorlageLayout.Text, My.Settings.Datenbankname.Replace("alderix_", ""), True, True)
        Else
            DirectoryCopy("default", My.Settings.Datenbankname.Replace("alderix_", ""), True, True)
        End If
        CheckLayouts()
    End Sub

    Private Sub CB_Gruppenraster_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CB_Gruppenraster.SelectedIndexChanged
        My.Settings.Gruppenraster = CB_Gruppenraster.SelectedIndex
        My.Settings.Save()
    End Sub

    Private Sub CB_Gruppendetails_Uhrzeit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CB_Gruppendetails_Uhrzeit.SelectedIndexChanged
        My.Settings.GruppendetailsUhrzeit = CB_Gruppendetails_Uhrzeit.SelectedIndex
        My.Settings.Save()
    End Sub

    Private Sub BT_Reset_Click(sender As Object, e As EventArgs) Handles BT_Reset.Click
        ' Clearing FileHashes and deleting the generated .html files makes the next upload treat
        ' every remaining file as new and send all of them.
        If MsgBox("Wollen sie wirklich neustarten?" & vbNewLine & "Ein Neustart sollte nur ausgeführt werden, wenn die lokalen HTML-Dateien nach einem scheibar erfolgreichen Hochladen ungleich denen auf dem FTP-Server sind.", MsgBoxStyle.YesNo, "Hinweis!") = MsgBoxResult.Yes Then
            FileHashes.Clear()
            For Each Datei As String In Directory.GetFiles(Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "upload" & System.IO.Path.DirectorySeparatorChar & TB_DB_Name.Text.Replace("alderix_", "").Trim() & System.IO.Path.DirectorySeparatorChar)
                Try
                    ' Both Contains tests look at the full path, not only the file name. A file
                    ' that cannot be deleted is logged and the loop moves on.
                    If Datei.Contains(".html") And Not Datei.Contains("default") Then System.IO.File.Delete(Datei)
                Catch ex As Exception
                    TB_Log.Text &= DateTime.Now & " - Löschen der Datei nicht möglich: " & ex.Message & vbNewLine
                End Try
            Next
            SaveFileHashes()
        End If
    End Sub

    Private Sub BT_Startuppath_Click(sender As Object, e As EventArgs) Handles BT_Startuppath.Click
        Process.Start("explorer", Application.StartupPath)
    End Sub

    Private Sub BT_HTML_Click(sender As Object, e As EventArgs) Handles BT_HTML.Click
        HTML_Editor.ShowDialog()
    End Sub

    Private Sub BT_Export_Click(sender As Object, e As EventArgs) Handles BT_Export.Click
        Export.ShowDialog()
    End Sub

    Private Sub BT_Import_Click(sender As Object, e As EventArgs) Handles BT_Import.Click
        Import.ShowDialog()
    End Sub

    Private Sub BT_FTP_Del_Click(sender As Object, e As EventArgs) Handles BT_FTP_Del.Click
        Dim Remote_Pass As New DelTurniereLogin
        ' The dialog result and the entered password must both match before the cleanup form
        ' opens. Cancelling also shows the incorrect-password message.
        If Remote_Pass.ShowDialog() = DialogResult.OK And Remote_Pass.Passwordstring = DelTurnierePW Then
            FTP_Cleanup.ShowDialog()
        Else
            MsgBox("Passwort inkorrekt.")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds AllPlayers from the player table, keyed by Play_Id. Any exception, such as a
    ''' repeated Id rejected by Add, is logged, and the False result stops the generation chain.
    ''' </summary>
    Private Function Grab_Players() As Boolean
        Try

            Dim Daten As DataTable = DBAbfrage("SELECT * FROM player")
            AllPlayers.Clear()
            Dim newPlayer As New Spieler
            For Each Row As DataRow In Daten.Rows
                newPlayer.Id = Row("Play_Id")
                newPlayer.Club_Id = Row("Play_Club_Id")
                ' Only TTR and StartNr fall back to 0 for empty database values. A null in any
                ' other column assigned here raises a cast error and aborts the load.
                newPlayer.TTR = CheckNull(Of Integer)(Row, "Play_TTR", 0)
                newPlayer.StartNr = CheckNull(Of Integer)(Row, "Play_StartNr", 0)
                newPlayer.FirstName = Row("Play_FirstName")
                newPlayer.LastName = Row("Play_LastName")
                newPlayer.FirstNameShort = Row("Play_FirstNameShort")
                newPlayer.Sex = Row("Play_Sex")
                AllPlayers.Add(newPlayer.Id, newPlayer)
            Next
            Return True
        Catch ex As Exception
            TB_Log.Text &= DateTime.Now & " - ABBRUCH bei GrabPlayers: " & ex.Message & vbNewLine
            Return False
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Rebuilds AllDoubles from the doubles table, keyed by Doub_Id. A failure returns False, so
    ''' later loaders and all page output are skipped.
    ''' </summary>
    Private Function Grab_Doubles() As Boolean
        Try

            Dim Daten As DataTable = DBAbfrage("SELECT * FROM doubles")
            AllDoubles.Clear()
            Dim newDoppel As New Doppel
            For Each Row As DataRow In Daten.Rows
                newDoppel.Id = Row("Doub_Id")
                newDoppel.Play1_Id = Row("Doub_Play1_Id")
                newDoppel.Play2_Id = Row("Doub_Play2_Id")
                newDoppel.Type_Id = Row("Doub_Type_Id")
                AllDoubles.Add(newDoppel.Id, newDoppel)
            Next
            Return True
        Catch ex As Exception
            TB_Log.Text &= DateTime.Now & " - ABBRUCH bei GrabDoubles: " & ex.Message & vbNewLine
            Return False
        Finally

        End Try
    End Function

    Private Function Grab_Teams() As Boolean
        Try
            ' The query sorts by team name, but the rows are then stored in AllTeams keyed by
            ' team_ID.
            Dim Daten As DataTable = DBAbfrage("SELECT * FROM team as t ORDER BY t.team_Name ASC")
            AllTeams.Clear()
            Dim newTeam As New Team
            For Each Row As DataRow In Daten.Rows
                newTeam.Id = Row("team_ID")
                newTeam.Name = Row("team_Name")
                newTeam.Club_Id = Row("team_club_id")
                newTeam.Type_Id = Row("team_type_id")
                AllTeams.Add(newTeam.Id, newTeam)
            Next
            Return True
        Catch ex As Exception
            TB_Log.Text &= DateTime.Now & " - ABBRUCH bei GrabTeams: " & ex.Message & vbNewLine
            Return False
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Rebuilds AllClubs from the club table, keyed by Club_Id. A repeated Id or a failed query is
    ''' logged and returns False, which stops generation before table data is loaded.
    ''' </summary>
    Private Function Grab_Clubs() As Boolean
        Try
            Dim Daten As DataTable = DBAbfrage("SELECT * FROM club")
            AllClubs.Clear()
            Dim newClub As New Club
            For Each Row As DataRow In Daten.Rows
                newClub.Id = Row("Club_Id")
                newClub.Name = Row("Club_Name")
                AllClubs.Add(newClub.Id, newClub)
            Next
            Return True
        Catch ex As Exception
            TB_Log.Text &= DateTime.Now & " - ABBRUCH bei GrabClubs: " & ex.Message & vbNewLine
            Return False
        Finally

        End Try
    End Function
End Class
