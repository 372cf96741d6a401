' Builds the tournament's HTML and XML output from in-memory collections and database queries, and
' manages the files behind it. Create_Teilnehmer and Create_Winners assemble table markup for each
' competition type. They merge it into BaseHTML through ReplaceCommonHTMLs and the %HTML_CONTENT%
' placeholder, then write it with SaveHTML under the upload folder. Create_Winners also hands a
' semicolon-separated certificate list to SaveUrkunden, while Create_LastGames and
' Create_Turnierinfo only return markup for callers to place. LoadHTML, DirectoryCopy, MD5FileHash
' and SaveFileHashes read templates, copy template folders from vorlagen into upload and record
' file hashes, and Timer1_Tick reruns generation and upload when their flags allow.
Imports System.IO
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Text
Imports System.Globalization
Imports WinSCP
Imports HtmlAgilityPack


Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the starters page with one heading and table per type. Kind 1 lists single players
    ''' through GetPlayerPerType, Kind 4 lists each team followed by its players, and Kinds 2 and 3
    ''' list each pair followed by both players.
    ''' </summary>
    Private Sub Create_Teilnehmer()
        Dim HTML2 As String = "<A name='anfang' class='alderix_gruppen_ueberschrift'>Turnierteilnehmer</A><BR /><BR />"
        Dim Spielerliste As String
        Dim Spieleranzahl As Int16 = 0
        Dim PageHTML As String

        For Each Typ In AllTypes.Values
            ' When CB_StarterNoDoubles is ticked, Kinds 2 and 3 produce neither a heading nor a
            ' table.
            If (Typ.Kind = 2 Or Typ.Kind = 3) And CB_StarterNoDoubles.Checked = True Then
                'continue
            Else
                ' The count placeholder is filled in only after this type's rows are built.
                ' Replace runs over the whole accumulated HTML2, so it relies on earlier headings
                ' having already had their placeholder replaced.
                HTML2 &= "<SPAN class='alderix_grouptype'>" & Typ.PrintName & ": %SPIELERANZAHL%</SPAN><BR />"
                'Starterliste
                HTML2 &= "<TABLE class='alderix_active_tables'>" & vbNewLine
                If Typ.Kind = 1 Then
                    HTML2 &= "<TR><TH class='alderix_at_tisch'>#</TH><TH class='alderix_at_spieler'>Name</TH><TH class='alderix_at_spieler'>Vorname</TH><TH class='alderix_at_verein'>Verein</TH><TH class='alderix_at_tisch'>QTTR</TH></TR>" & vbNewLine
                    Spielerliste = GetPlayerPerType(Typ.Id)
                    HTML2 &= Spielerliste
                    ' Counts line breaks in the returned rows: a list of three rows, each ending
                    ' in vbNewLine, splits into four pieces with an empty last one, giving 3.
                    Spieleranzahl = Spielerliste.Split(vbNewLine).Length - 1
                    HTML2 = HTML2.Replace("%SPIELERANZAHL%", Spieleranzahl.ToString & " Spieler")
                ElseIf Typ.Kind = 4 Then
                    ' For team types the heading shows the number of teams with this Type_Id, not
                    ' the number of players.
                    Spieleranzahl = 0
                    For Each Team In AllTeams.Values
                        If Team.Type_Id = Typ.Id Then
                            Spieleranzahl += 1
                            HTML2 &= "<TR><TD class='alderix_gruppenname' colspan='5'>" & Team.Name & "</TD></TR>" & vbNewLine
                            HTML2 &= "<TR><TH class='alderix_at_tisch'>#</TH><TH class='alderix_at_spieler'>Name</TH><TH class='alderix_at_spieler'>Vorname</TH><TH class='alderix_at_verein'>Verein</TH><TH class='alderix_at_tisch'>QTTR</TH></TR>" & vbNewLine
                            HTML2 &= GetPlayerPerTeam(Team.Id)
                        End If
                    Next
                    HTML2 = HTML2.Replace("%SPIELERANZAHL%", Spieleranzahl.ToString & " Mannschaften")
                ElseIf Typ.Kind = 2 Or Typ.Kind = 3 Then
                    Spieleranzahl = 0
                    For Each Doppel In AllDoubles.Values
                        If Doppel.Type_Id = Typ.Id Then
                            Spieleranzahl += 1
                            ' Each pair gets a spanning header row with both last names, then one
                            ' row per partner in the same layout as the single-player tables.
                            HTML2 &= "<TR><TD class='alderix_gruppenname' colspan='5'>" & AllPlayers(Doppel.Play1_Id).LastName & "/" & AllPlayers(Doppel.Play2_Id).LastName & "</TD></TR>" & vbNewLine
                            HTML2 &= "<TR><TH class='alderix_at_tisch'>#</TH><TH class='alderix_at_spieler'>Name</TH><TH class='alderix_at_spieler'>Vorname</TH><TH class='alderix_at_verein'>Verein</TH><TH class='alderix_at_tisch'>QTTR</TH></TR>" & vbNewLine
                            Dim StartNr As String
                            ' A start number of 0 is shown as a non-breaking space so the cell
                            ' keeps its height instead of collapsing.
                            If AllPlayers(Doppel.Play1_Id).StartNr <> 0 Then
                                StartNr = AllPlayers(Doppel.Play1_Id).StartNr
                            Else
                                StartNr = "&nbsp;"
                            End If
                            Dim QTTR As String
                            ' With CB_NoQTTR ticked, every rating cell shows "-" instead of the
                            ' player's TTR.
                            If CB_NoQTTR.Checked Then
                                QTTR = "-"
                            Else
                                QTTR = AllPlayers(Doppel.Play1_Id).TTR
                            End If
                            HTML2 &= "<TR><TD>" & StartNr & "</TD><TD>" & AllPlayers(Doppel.Play1_Id).LastName & "</TD><TD>" & AllPlayers(Doppel.Play1_Id).FirstName & "</TD><TD>" & AllClubs(AllPlayers(Doppel.Play1_Id).Club_Id).Name & "</TD><TD>" & QTTR & "</TD></TR>" & vbNewLine
                            If AllPlayers(Doppel.Play2_Id).StartNr <> 0 Then
                                StartNr = AllPlayers(Doppel.Play2_Id).StartNr
                            Else
                                StartNr = "&nbsp;"
                            End If
                            If CB_NoQTTR.Checked Then
                                QTTR = "-"
                            Else
                                QTTR = AllPlayers(Doppel.Play2_Id).TTR
                            End If
                            HTML2 &= "<TR><TD>" & StartNr & "</TD><TD>" & AllPlayers(Doppel.Play2_Id).LastName & "</TD><TD>" & AllPlayers(Doppel.Play2_Id).FirstName & "</TD><TD>" & AllClubs(AllPlayers(Doppel.Play2_Id).Club_Id).Name & "</TD><TD>" & QTTR & "</TD></TR>" & vbNewLine
                        End If
                    Next
                    HTML2 = HTML2.Replace("%SPIELERANZAHL%", Spieleranzahl.ToString & " Paarungen")
                End If
                ' The table is closed for every type that was not skipped, including a type whose
                ' Kind matched none of the branches.
                HTML2 &= "</TABLE><BR /><BR />" & vbNewLine
            End If
        Next
        'Common HTML Ersetzungen vornehmen
        PageHTML = ReplaceCommonHTMLs(BaseHTML, "")
        'Klasse generische Ersetzungen durchführen
        PageHTML = PageHTML.Replace("%HTML_CONTENT%", HTML2)
        ' The folder is the database name without "alderix_", so "alderix_open" writes
        ' upload\open\starters.html.
        SaveHTML(My.Settings.Datenbankname.Replace("alderix_", ""), "starters", HTMLConvert(PageHTML))
    End Sub

    ''' <summary>
    ''' Writes the winners page. For each type it runs one pass per round from 0 to Trostrunde,
    ''' reads placings from the platzierungen table and adds a row per placing. Every placing is
    ''' also collected into UrkundenListe, which is passed to SaveUrkunden once all types are done.
    ''' </summary>
    Private Sub Create_Winners()
        Dim HTML2 As String = "<A name='anfang' class='alderix_gruppen_ueberschrift'>Siegerliste</A><BR /><BR />"
        Dim SQL As String
        Dim DT As DataTable
        ' Stays "999" unless max_Winners is positive, so by default every position up to 999 is
        ' listed.
        Dim max_Platz As String = "999"
        Dim erster As Boolean = False
        Dim UrkundenListe As String = ""
        Dim UrkundenZelle As String = ""
        Dim Titel As String = ""
        Dim PageHTML As String

        For Each Typ In AllTypes.Values
            For TrostId As Integer = 0 To Typ.Trostrunde
                ' Reset for each table. It becomes True only when a position-1 row is read, and
                ' the Finally block uses it to decide whether the competition is reported as
                ' unfinished.
                erster = False
                If Typ.Trostrunde = 0 Then
                    'wenn keine Trostrunde
                    Titel = ""
                ElseIf TrostId = 0 Then
                    'wenn erste Gruppe
                    Titel = " (Hauptrunde)"
                ElseIf TrostId = 1 Then
                    'Wenn zweite Gruppe
                    Titel = " (Trostrunde)"
                End If
                HTML2 &= "<SPAN class='alderix_grouptype'>" & Typ.PrintName & Titel & "</SPAN><BR />"
                HTML2 &= "<TABLE class='alderix_active_tables'>" & vbNewLine
                ' The header cell is put in UrkundenZelle here and overwritten per row. When
                ' IsUrkundenPHP is False it stays empty, so no certificate column appears.
                If IsUrkundenPHP Then UrkundenZelle = "<TH class='alderix_at_tisch'>Urkunde</TH>"

                If Typ.Kind = 1 Or Typ.Kind = 2 Or Typ.Kind = 3 Then
                    HTML2 &= "<TR><TH class='alderix_at_tisch'>#</TH><TH class='alderix_at_spieler'>Name, Vorname</TH><TH class='alderix_at_verein'>Verein</TH>" & UrkundenZelle & "</TR>" & vbNewLine
                ElseIf Typ.Kind = 4 Then
                    HTML2 &= "<TR><TH class='alderix_at_tisch'>#</TH><TH class='alderix_at_spieler'>Team</TH><TH class='alderix_at_verein'>Verein</TH>" & UrkundenZelle & "</TR>" & vbNewLine
                End If
                Try
                    If My.Settings.max_Winners > 0 Then
                        ' Formatted with the invariant culture so the number placed in the SQL
                        ' text never carries a culture-specific separator; a setting of 8 becomes
                        ' "8".
                        max_Platz = CDbl(My.Settings.max_Winners).ToString(CultureInfo.InvariantCulture)
                    End If

                    'Abfrage der Siegerliste
                    If Not Typ.Trostrunde = 0 And Not TrostId = 0 Then
                        'Trostrunde
                        SQL = "SELECT * FROM platzierungen AS p WHERE p.plat_position <= " & max_Platz & " AND p.plat_type_id = " & Typ.Id & " AND p.plat_grou_ID = 1000 ORDER BY p.plat_position ASC"
                    ElseIf Not Typ.Trostrunde = 0 And TrostId = 0 Then
                        'Hauptrunde
                        SQL = "SELECT * FROM platzierungen AS p WHERE p.plat_position <= " & max_Platz & " AND p.plat_type_id = " & Typ.Id & " AND p.plat_grou_ID = 999 ORDER BY p.plat_position ASC"
                    Else
                        SQL = "SELECT * FROM platzierungen AS p WHERE p.plat_position <= " & max_Platz & " AND p.plat_type_id = " & Typ.Id & " ORDER BY p.plat_position ASC"
                    End If

                    DT = DBAbfrage(SQL)
                    For Each DR As DataRow In DT.Rows
                        ' The certificate link always uses plat_play1_id. Kinds 2 and 3 get two
                        ' links with Part=1 and Part=2, which differ only in their labels.
                        If IsUrkundenPHP Then
                            If Typ.Kind = 1 Then
                                UrkundenZelle = "<TD><A href='urkunde.php?ID=" & DR("plat_play1_id").ToString & "'>Urkunde</A></TD>"

                            ElseIf Typ.Kind = 2 Then
                                UrkundenZelle = "<TD><A href='urkunde.php?ID=" & DR("plat_play1_id").ToString & "&Part=1'>Urkunde 1</A><BR />"
                                UrkundenZelle &= "<A href='urkunde.php?ID=" & DR("plat_play1_id").ToString & "&Part=2'>Urkunde 2</A></TD>"

                            ElseIf Typ.Kind = 3 Then
                                UrkundenZelle = "<TD><A href='urkunde.php?ID=" & DR("plat_play1_id").ToString & "&Part=1'>Urkunde</A><BR />"
                                UrkundenZelle &= "<A href='urkunde.php?ID=" & DR("plat_play1_id").ToString & "&Part=2'>Urkunde</A></TD>"

                            ElseIf Typ.Kind = 4 Then
                                UrkundenZelle = "<TD><A href='urkunde.php?ID=" & DR("plat_play1_id").ToString & "'>Urkunde</A></TD>"
                            End If
                        End If

                        ' The page uses the False variant of GetPlayerName and GetPlayerClub,
                        ' while the certificate list below uses the True variant of the same
                        ' lookups.
                        HTML2 &= "<TR><TD>" & DR("plat_position") & "</TD><TD>" & GetPlayerName(DR("plat_play1_id"), Typ.Kind, False) & "</TD><TD>" & GetPlayerClub(DR("plat_play1_id"), Typ.Kind, False) & "</TD>" & UrkundenZelle & "</TR>" & vbNewLine
                        If DR("plat_position") = "1" Then erster = True
                        ' Each certificate line reads id;kind;position;print name;name;club. The
                        ' lines accumulate across all types and rounds.
                        UrkundenListe &= DR("plat_play1_id").ToString & ";" & Typ.Kind & ";" & DR("plat_position") & ";" & Typ.PrintName & ";" & GetPlayerName(DR("plat_play1_id"), Typ.Kind, True) & ";" & GetPlayerClub(DR("plat_play1_id"), Typ.Kind, True) & vbNewLine
                    Next

                Catch ex As Exception
                    ' An error stops only the current table. The Finally block still closes it,
                    ' and the loops go on with the next round or type.
                    TB_Log.Text &= Date.Now & " - ABBRUCH bei Siegerliste: " & ex.Message & vbNewLine
                Finally
                    If erster = False Then
                        ' The notice spans three columns whether or not the certificate column is
                        ' present.
                        HTML2 &= "<TR><TD colspan='3'><CENTER>Konkurenz noch nicht beendet!</CENTER></TD></TR>"
                    End If
                    HTML2 &= "</TABLE><BR /><BR />" & vbNewLine
                End Try
            Next
        Next
        'Common HTML Ersetzungen vornehmen
        PageHTML = ReplaceCommonHTMLs(BaseHTML, "")
        'Klasse generische Ersetzungen durchführen
        PageHTML = PageHTML.Replace("%HTML_CONTENT%", HTML2)
        SaveHTML(My.Settings.Datenbankname.Replace("alderix_", ""), "winners", HTMLConvert(PageHTML))

        ' SaveUrkunden is called only when at least one placing was read.
        If Not UrkundenListe = "" Then
            SaveUrkunden(UrkundenListe, "")
        End If
    End Sub

    ''' <summary>
    ''' Returns a table of matches finished in the last 30 minutes, newest first. The query joins
    ''' each match to its type and schedule entry and keeps only rows with Matc_TeSM_ID 0 and a
    ''' non-zero winner. On an error the message is logged and the HTML built so far is returned.
    ''' </summary>
    Private Function Create_LastGames() As String
        Dim HTML As String = "<BR /><BR /><BR /><A name='anfang' class='alderix_gruppen_ueberschrift'>Beendete Spiele der letzten 30 min</A><BR /><BR />" & vbNewLine
        Try
            Dim SQL As String = "SELECT * FROM matches inner join type on Type_ID = Matc_Type_ID left join schedule on (Matc_Grou_id = Sche_Grou_id and Sche_MatchNr = Matc_nr and matc_roundnumber = Sche_RoundNumber and sche_matc_id = 0) OR (matc_id = Sche_matc_id) WHERE Matc_TeSM_ID = 0 AND NOT Matc_Winner_ID = 0 AND Matc_Timestamp > TIMESTAMP('"
            ' The cutoff comes from the local clock and is written as yyyy-MM-dd HH:mm:ss: at
            ' 14:45:10 only matches stamped after 14:15:10 are selected.
            Dim timestring As DateTime = Date.Now.AddMinutes(-30)
            Dim DT As DataTable = DBAbfrage(SQL & timestring.ToString("yyyy-MM-dd HH:mm:ss") & "') ORDER BY Matc_Timestamp DESC")
            Dim Timestamp As DateTime
            HTML &= "<TABLE class='alderix_group_single_results'>" & vbNewLine
            HTML &= "<TR>"
            HTML &= "<TH class='alderix_gsr_uhrzeit'>Uhrzeit</TH>"
            HTML &= "<TH class='alderix_gsr_spieler'>Spieler 1</TH><TH class='alderix_gsr_spieler'>Spieler 2</TH><TH class='alderix_gsr_einzelsaetze'>Klasse</TH><TH class='alderix_gsr_saetze'>Ergebnis</TH></TR>" & vbNewLine
            For Each DR As DataRow In DT.Rows
                HTML &= "<TR>"
                HTML &= "<TD>"
                ' When CheckNull yields its "0:00" default, the time cell reads n.v.; otherwise it
                ' shows hours and minutes.
                Timestamp = CheckNull(Of String)(DR, "Matc_Timestamp", "0:00")
                If Timestamp = "0:00" Then
                    HTML &= "n.v."
                Else
                    HTML &= Timestamp.ToString("HH:mm")
                End If
                HTML &= "</TD>"
                ' With both team results at 0, the result cell shows the Matc_Result text;
                ' otherwise it shows the team score, such as "3 : 1". In both cases the tooltip
                ' turns a raw result like "11=9,8=11" into the lines "11 : 9" and "8 : 11".
                If DR("Matc_ResultTeam1") = 0 And DR("Matc_ResultTeam2") = 0 Then
                    'Keine Ergebnise
                    HTML &= "<TD>" & GetPlayerName(DR("Matc_Play1_ID"), DR("Type_Kind"), False) & "</TD><TD>" & GetPlayerName(DR("Matc_Play2_ID"), DR("Type_Kind"), False) & "</TD><TD><A href='./type_" & DR("Type_Id") & ".html'>" & DR("Type_PrintName") & "</A></TD><TD><SPAN class='alderix_ko_ergebnisse' title='" & DR("Matc_ResultRAW").Replace(",", vbNewLine).Replace("=", " : ") & "'>" & DR("Matc_Result") & "</SPAN></TD></TR>" & vbNewLine
                Else
                    HTML &= "<TD>" & GetPlayerName(DR("Matc_Play1_ID"), DR("Type_Kind"), False) & "</TD><TD>" & GetPlayerName(DR("Matc_Play2_ID"), DR("Type_Kind"), False) & "</TD><TD><A href='./type_" & DR("Type_Id") & ".html'>" & DR("Type_PrintName") & "</A></TD><TD><SPAN class='alderix_ko_ergebnisse' title='" & DR("Matc_ResultRAW").Replace(",", vbNewLine).Replace("=", " : ") & "'>" & DR("Matc_ResultTeam1") & " : " & DR("Matc_ResultTeam2") & "</SPAN></TD></TR>" & vbNewLine
                End If
            Next
            HTML &= "</TABLE>" & vbNewLine

            Return HTML

        Catch ex As Exception
            TB_Log.Text &= Date.Now & " - ABBRUCH bei Create Last Games: " & ex.Message & vbNewLine
            Return HTML
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Returns one XML item describing the tournament. Its id is the title with spaces turned into
    ''' underscores, followed by "_" and the tour date, so "Open Cup" gives "Open_Cup_" plus the
    ''' date. The title falls back to HTML_TITLE when GetTourname returns an empty string.
    ''' </summary>
    Private Function Create_Turnierinfo() As String
        Dim tmp As String = ""
        Dim titel As String = GetTourname()
        Dim datum As String = GetTourdate()

        ' The date is split on "-" and its first part is kept as the year.
        Dim datumA() As String = datum.Split("-")
        Dim jahr As String = datumA(0)
        If titel = "" Then titel = HTML_TITLE

        tmp &= "<?xml version='1.0' encoding='utf-8'?>" & vbNewLine
        tmp &= "<item>" & vbNewLine
        ' Text values pass through SecurityElement.Escape so characters like & and < stay valid
        ' XML. The date text is inserted without escaping.
        tmp &= "     <id>" & System.Security.SecurityElement.Escape(titel.Replace(" ", "_")) & "_" & datum & "</id>" & vbNewLine
        tmp &= "     <turniername>" & System.Security.SecurityElement.Escape(HTML_TITLE) & "</turniername>" & vbNewLine
        tmp &= "     <datum>" & datum & "</datum>" & vbNewLine
        tmp &= "     <ort>" & System.Security.SecurityElement.Escape(GetTourort()) & "</ort>" & vbNewLine
        ' Date.Now is written in the current culture's default format.
        tmp &= "     <update>" & Date.Now & "</update>" & vbNewLine
        tmp &= "</item>" & vbNewLine
        Return tmp
    End Function

    ''' <summary>
    ''' Reads a file line by line and joins the lines with vbNewLine, so line endings are normalized
    ''' and the result always ends with one. On any error it shows a message box and returns
    ''' "Fehler", which callers must check for.
    ''' </summary>
    Public Function LoadHTML(ByVal filename As String)
        Try
            Dim fs As New IO.StreamReader(filename)
            Dim tmp As String = ""
            Dim Data As String = ""

            Do
                Data = fs.ReadLine
                If Not Data Is Nothing Then
                    tmp &= Data & vbNewLine
                End If
            Loop Until Data Is Nothing

            fs.Close()

            Return tmp

        Catch ex As System.IO.DirectoryNotFoundException
            MessageBox.Show("Fehler: Verzeichnis exsistiert nicht")
            Return "Fehler"

        Catch ex As Exception
            MessageBox.Show("Fehler beim Lesen der default HTML Datei: " & ex.Message)
            Return "Fehler"
        End Try
    End Function

    Public Function SaveHTML(ByVal subdir As String, ByVal filename As String, ByVal sourcecode As String, Optional ByVal Index As String = ".html")
        Try
            Dim fs As New System.IO.StreamWriter(Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "upload" & System.IO.Path.DirectorySeparatorChar & subdir & System.IO.Path.DirectorySeparatorChar & filename & Index, False, System.Text.Encoding.UTF8)
            fs.WriteLine(sourcecode)
            fs.Close()

            Return True

        Catch ex As Exception
            MessageBox.Show("Fehler beim Schreiben der HTML Datei: " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies a folder under vorlagen to a folder under upload, resolving both names relative to
    ''' those roots. A destination that already exists is left untouched, subfolders included,
    ''' unless Overwrite is True; copied files replace existing ones.
    ''' </summary>
    Private Shared Sub DirectoryCopy(ByVal sourceDirName As String, ByVal destDirName As String, ByVal copySubDirs As Boolean, Optional ByVal Overwrite As Boolean = False)

        Dim dir As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "vorlagen" & System.IO.Path.DirectorySeparatorChar & sourceDirName)
        Dim dirs As System.IO.DirectoryInfo() = dir.GetDirectories()
        Dim relDestDirName As String = destDirName

        destDirName = Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "upload" & System.IO.Path.DirectorySeparatorChar & destDirName


        If Not dir.Exists Then
            Throw New System.IO.DirectoryNotFoundException("Source directory does not exist or could not be found: " + sourceDirName)
        End If

        If Not System.IO.Directory.Exists(destDirName) Then
            System.IO.Directory.CreateDirectory(destDirName)
        ElseIf Not Overwrite Then
            Exit Sub
        End If

        Dim files As System.IO.FileInfo() = dir.GetFiles()
        For Each tempfile As System.IO.FileInfo In files
            Dim temppath As String = System.IO.Path.Combine(destDirName, tempfile.Name)
            tempfile.CopyTo(temppath, True)
        Next tempfile

        If (copySubDirs) Then
            For Each tempdir As System.IO.DirectoryInfo In dirs
                ' The relative names are passed on because DirectoryCopy adds the vorlagen and
                ' upload roots itself. Overwrite is passed on to the subfolders.
                Dim temppath As String = System.IO.Path.Combine(relDestDirName, tempdir.Name)
                DirectoryCopy(System.IO.Path.Combine(sourceDirName, tempdir.Name), temppath, copySubDirs, Overwrite)
            Next tempdir
        End If
    End Sub

    ''' <summary>
    ''' Returns the MD5 of the file's bytes as 32 uppercase hex characters. BitConverter produces
    ''' pairs like "AB-CD", and the dashes are removed. The file is opened read-only with
    ''' FileShare.Read, so other readers are not blocked.
    ''' </summary>
    Public Function MD5FileHash(ByVal sFile As String) As String
        Dim MD5 As New MD5CryptoServiceProvider
        Dim Data() As Byte
        Dim Result As String = ""
        Dim fStream As New IO.FileStream(sFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read, 8192)

        'Compute the hash of the fileStream
        MD5.ComputeHash(fStream)

        'Close the file stream
        fStream.Close()

        'Get the computed hash code
        Data = MD5.Hash

        Result = Replace(BitConverter.ToString(Data), "-", "")

        Return Result
    End Function

    ''' <summary>
    ''' Runs on each timer tick: it resets the progress bar, then calls the generate handler if
    ''' GenerateOK is set. After that it calls the upload handler only when RB_GnUpload is checked
    ''' and UploadOK is set, so generation always precedes upload within a tick.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        TS_ProgressBar.Value = 0
        If GenerateOK = True Then
            BT_Generate_Click(Nothing, Nothing)
        End If
        If RB_GnUpload.Checked And UploadOK = True Then
            BT_MUpload_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Writes every FileHashes entry as a "key;hash" line to Hashes.txt, overwriting the file. The
    ''' folder name comes from TB_DB_Name with "alderix_" removed and trimmed, not from My.Settings
    ''' as the page writers use. Errors only show a message box.
    ''' </summary>
    Public Sub SaveFileHashes()
        Dim tmp As String = ""
        For Each key In FileHashes.Keys
            tmp &= key & ";" & FileHashes(key) & vbNewLine
        Next
        Try
            Dim fs As New System.IO.StreamWriter(Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "upload" & System.IO.Path.DirectorySeparatorChar & TB_DB_Name.Text.Replace("alderix_", "").Trim & System.IO.Path.DirectorySeparatorChar & "Hashes.txt", False)
            fs.WriteLine(tmp)
            fs.Close()

        Catch ex As Exception
            MessageBox.Show("Fehler beim Schreiben der Hashes.txt Datei: " & ex.Message)
        End Try
    End Sub

End Class
