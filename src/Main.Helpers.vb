' Helpers on the Main form that read and write files beneath the startup folder, fill HTML
' templates and turn tournament data into display text. Per-database files live in upload\<name>,
' where the name is TB_DB_Name with "alderix_" removed, while layouts are the subfolders of
' vorlagen. Name and club lookups decode an id by Kind and an offset before indexing AllPlayers,
' AllDoubles, AllTeams and AllClubs. CreateFullKO builds the knockout table as placeholder text,
' with GetBinaryState choosing each cell's class. ChangeKOFields renumbers such placeholders for
' one part of a larger bracket.
Imports System.IO

Partial Public Class Main
    Inherits Form

    'Variablen all Glob

    Sub LoadFileHashes()
        Dim nextLine As String = ""
        Dim values() As String
        ' Cleared first, so a missing or unreadable file leaves FileHashes empty rather than
        ' holding entries from an earlier load.
        FileHashes.Clear()
        ' The path is upload\<database name without "alderix_">\Hashes.txt under the start
        ' folder.
        If System.IO.File.Exists(Application.StartupPath + Path.DirectorySeparatorChar + "upload" + Path.DirectorySeparatorChar + TB_DB_Name.Text.Replace("alderix_", "").Trim + Path.DirectorySeparatorChar + "Hashes.txt") Then
            ' Any exception stops the read and only shows a message; pairs added before it stay in
            ' FileHashes.
            Try
                Using file As New System.IO.StreamReader(Application.StartupPath + Path.DirectorySeparatorChar + "upload" + Path.DirectorySeparatorChar + TB_DB_Name.Text.Replace("alderix_", "").Trim + Path.DirectorySeparatorChar + "Hashes.txt")
                    Do
                        ' ReadLine returns Nothing at the end of the stream, which both skips the
                        ' body below and ends the loop.
                        nextLine = file.ReadLine()
                        If Not nextLine Is Nothing Then
                            values = nextLine.Split(";")
                            ' Only lines with exactly one ";" are kept, both sides trimmed: "
                            ' page.html ; 3af0 " adds key "page.html" with value "3af0", while an
                            ' empty line or "a;b;c" is skipped.
                            If values.Count = 2 Then FileHashes.Add(values(0).Trim, values(1).Trim)
                        End If
                    Loop Until nextLine Is Nothing
                    file.Close()
                End Using
            Catch ex As Exception
                MessageBox.Show("Fehler beim Lesen der Hashes.txt Datei: " + ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Fills CB_VorlageLayout with the subfolder names of vorlagen, selects the one saved in
    ''' My.Settings.VorlageLayout and otherwise falls back to the folder named "default".
    ''' </summary>
    Private Sub GetVorlageLayouts()
        Dim tmpArray As List(Of String) = New List(Of String)
        Dim separate() As String
        Dim DefaultIndex As Integer = 0
        CB_VorlageLayout.Items.Clear()

        ' The vorlagen folder must exist: GetDirectories throws otherwise, and this method catches
        ' nothing.
        tmpArray.AddRange(Directory.GetDirectories(Application.StartupPath + Path.DirectorySeparatorChar + "vorlagen"))

        For Each folder As String In tmpArray
            ' The last segment after splitting on the separator is the bare folder name, e.g.
            ' "...\vorlagen\blue" gives "blue".
            separate = folder.Split(Path.DirectorySeparatorChar)
            CB_VorlageLayout.Items.Add(separate(separate.Length - 1))

            ' Count - 1 is the index of the item just added, so both checks refer to this folder.
            If separate(separate.Length - 1) = "default" Then DefaultIndex = CB_VorlageLayout.Items.Count - 1
            If separate(separate.Length - 1) = My.Settings.VorlageLayout Then CB_VorlageLayout.SelectedIndex = CB_VorlageLayout.Items.Count - 1
        Next

        ' No folder matched the saved setting; DefaultIndex stays 0 when no "default" folder
        ' exists, so the first listed folder is chosen then.
        If CB_VorlageLayout.SelectedIndex = -1 Then
            CB_VorlageLayout.SelectedIndex = DefaultIndex
            MsgBox("Vorlagelayout nicht vorhanden!" & vbNewLine & "'default' Layout wurde gesetzt!", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Produces timestamp.js, a script that writes the generation time into the page, and hands it
    ''' to SaveHTML.
    ''' </summary>
    Private Sub SetGenerateTime()
        Dim js As String = ""
        ' Date.Now is turned into text in the current culture's date format, so the shown time
        ' follows the machine's regional settings.
        js = js + "var time=""" + Date.Now + """;" + vbNewLine
        js = js + "document.write(time);"
        ' The folder name here comes from My.Settings.Datenbankname rather than from TB_DB_Name as
        ' in the other file helpers, and is not trimmed.
        SaveHTML(My.Settings.Datenbankname.Replace("alderix_", ""), "timestamp.js", js, "")
    End Sub

    Sub SaveUrkunden(Text As String, Typ As String)
        Try
            ' Writes Text to upload\<db>\Urkunde<Typ>.txt, e.g. Typ "Einzel" gives
            ' UrkundeEinzel.txt; False replaces any existing file instead of appending, and
            ' WriteLine adds a trailing line break.
            Dim file As New System.IO.StreamWriter(Application.StartupPath + Path.DirectorySeparatorChar + "upload" + Path.DirectorySeparatorChar + TB_DB_Name.Text.Replace("alderix_", "").Trim + Path.DirectorySeparatorChar + "Urkunde" + Typ + ".txt", False)
            file.WriteLine(Text)
            file.Close()
        Catch ex As Exception
            ' Failures, such as a missing target folder, only show a message; the caller gets no
            ' signal.
            MessageBox.Show("Fehler beim Schreiben der Urkunden" & Typ & ".txt Datei:  " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the text for one slot of a TOP24 bracket game, keyed "game.slot" such as "13.2"; the
    ''' table is rebuilt on every call.
    ''' </summary>
    Function GetTOP24ErText(GameNr) As String
        ' The result starts as "-"; each key below must stay unique, since Dictionary.Add throws
        ' on a duplicate and nothing here catches it.
        GetTOP24ErText = "-"
        'Runde -> Number, Text
        Dim RondEr = New Dictionary(Of String, String)
        ' Games 1 to 12 hold fixed entry texts, some as three variants separated by "/"; from game
        ' 13 on each slot names an earlier game number in parentheses with Sieger or Verlierer.
        RondEr.Add("1.1", "B1")
        RondEr.Add("1.2", "D2/C2/A2")
        RondEr.Add("2.1", "D1/C1/A1")
        RondEr.Add("2.2", "B2")
        RondEr.Add("3.1", "C1/A1/D1")
        RondEr.Add("3.2", "A2/D2/C2")
        RondEr.Add("4.1", "A1/D1/C1")
        RondEr.Add("4.2", "C2/A2/D2")
        RondEr.Add("5.1", "A3/A3/D3")
        RondEr.Add("5.2", "C4/D4/C4")
        RondEr.Add("6.1", "C3/D3/C3")
        RondEr.Add("6.2", "A4/A4/D4")
        RondEr.Add("7.1", "B3")
        RondEr.Add("7.2", "D4/C4/A4")
        RondEr.Add("8.1", "D3/C3/A3")
        RondEr.Add("8.2", "B4")
        RondEr.Add("9.1", "A5/A5/D5")
        RondEr.Add("9.2", "C6/D6/C6")
        RondEr.Add("10.1", "D5/D5/A5")
        RondEr.Add("10.2", "B6")
        RondEr.Add("11.1", "B5")
        RondEr.Add("11.2", "D6/C6/A6")
        RondEr.Add("12.1", "C5/D5/C5")
        RondEr.Add("12.2", "A6/A6/D6")
        'Runde 13
        RondEr.Add("13.1", "Verlierer (4)")
        RondEr.Add("13.2", "Sieger (7)")
        RondEr.Add("14.1", "Verlierer (1)")
        RondEr.Add("14.2", "Sieger (5)")
        RondEr.Add("15.1", "Verlierer (2)")
        RondEr.Add("15.2", "Sieger (6)")
        RondEr.Add("16.1", "Verlierer (3)")
        RondEr.Add("16.2", "Sieger (8)")
        'Runde 17
        RondEr.Add("17.1", "Sieger (10)")
        RondEr.Add("17.2", "Verlierer (5)")
        RondEr.Add("18.1", "Sieger (12)")
        RondEr.Add("18.2", "Verlierer (7)")
        RondEr.Add("19.1", "Sieger (11)")
        RondEr.Add("19.2", "Verlierer (6)")
        RondEr.Add("20.1", "Sieger (9)")
        RondEr.Add("20.2", "Verlierer (8)")
        RondEr.Add("21.1", "Sieger (1)")
        RondEr.Add("21.2", "Sieger (3)")
        RondEr.Add("22.1", "Sieger (2)")
        RondEr.Add("22.2", "Sieger (4)")
        'Runde 23
        RondEr.Add("23.1", "Sieger (13)")
        RondEr.Add("23.2", "Sieger (16)")
        RondEr.Add("24.1", "Sieger (14)")
        RondEr.Add("24.2", "Sieger (15)")
        'Runde 25
        RondEr.Add("25.1", "Verlierer (13)")
        RondEr.Add("25.2", "Verlierer (15)")
        RondEr.Add("26.1", "Verlierer (14)")
        RondEr.Add("26.2", "Verlierer (16)")
        '27
        RondEr.Add("27.1", "Sieger (17)")
        RondEr.Add("27.2", "Sieger (19)")
        RondEr.Add("28.1", "Sieger (18)")
        RondEr.Add("28.2", "Sieger (20)")
        '29
        RondEr.Add("29.1", "Verlierer (17)")
        RondEr.Add("29.2", "Verlierer (19)")
        RondEr.Add("30.1", "Verlierer (18)")
        RondEr.Add("30.2", "Verlierer (20)")
        '31
        RondEr.Add("31.1", "Verlierer (9)")
        RondEr.Add("31.2", "Verlierer (10)")
        RondEr.Add("32.1", "Verlierer (11)")
        RondEr.Add("32.2", "Verlierer (12)")
        '33
        RondEr.Add("33.1", "Sieger (21)")
        RondEr.Add("33.2", "Sieger (22)")
        '34
        RondEr.Add("34.1", "Verlierer (21)")
        RondEr.Add("34.2", "Verlierer (22)")
        '35
        RondEr.Add("35.1", "Sieger (23)")
        RondEr.Add("35.2", "Sieger (24)")
        '36
        RondEr.Add("36.1", "Verlierer (23)")
        RondEr.Add("36.2", "Verlierer (24)")
        '37
        RondEr.Add("37.1", "Sieger (25)")
        RondEr.Add("37.2", "Sieger (26)")
        '38
        RondEr.Add("38.1", "Verlierer (25)")
        RondEr.Add("38.2", "Verlierer (26)")
        '39
        RondEr.Add("39.1", "Sieger (27)")
        RondEr.Add("39.2", "Sieger (28)")
        '40
        RondEr.Add("40.1", "Verlierer (27)")
        RondEr.Add("40.2", "Verlierer (28)")
        '41
        RondEr.Add("41.1", "Sieger (29)")
        RondEr.Add("41.2", "Sieger (30)")
        '42
        RondEr.Add("42.1", "Verlierer (29)")
        RondEr.Add("42.2", "Verlierer (30)")
        '43
        RondEr.Add("43.1", "Sieger (31)")
        RondEr.Add("43.2", "Sieger (32)")
        '44
        RondEr.Add("44.1", "Verlierer (31)")
        RondEr.Add("44.2", "Verlierer (32)")

        ' TryGetValue sets the result to Nothing for an unknown key, and VB compares Nothing equal
        ' to "", so the next line turns it into "-": "13.2" gives "Sieger (7)", "45.1" gives "-".
        RondEr.TryGetValue(GameNr, GetTOP24ErText)
        If GetTOP24ErText = "" Then GetTOP24ErText = "-"
    End Function

    ''' <summary>
    ''' Same lookup for the TOP32 bracket, whose table starts at game 17, so a key below it such as
    ''' "16.2" returns "-", while "44.2" gives "Verlierer (14)".
    ''' </summary>
    Function GetTOP32ErText(GameNr As Object) As String
        GetTOP32ErText = "-"
        Dim RondEr = New Dictionary(Of String, String)

        '17
        RondEr.Add("17.1", "Verlierer (4)")
        RondEr.Add("17.2", "Sieger (7)")
        RondEr.Add("18.1", "Verlierer (1)")
        RondEr.Add("18.2", "Sieger (5)")
        RondEr.Add("19.1", "Verlierer (2)")
        RondEr.Add("19.2", "Sieger (6)")
        RondEr.Add("20.1", "Verlierer (3)")
        RondEr.Add("20.2", "Sieger (8)")
        '21
        RondEr.Add("21.1", "Sieger (10)")
        RondEr.Add("21.2", "Verlierer (5)")
        RondEr.Add("22.1", "Sieger (12)")
        RondEr.Add("22.2", "Verlierer (7)")
        RondEr.Add("23.1", "Sieger (11)")
        RondEr.Add("23.2", "Verlierer (6)")
        RondEr.Add("24.1", "Sieger (9)")
        RondEr.Add("24.2", "Verlierer (8)")
        '25
        RondEr.Add("25.1", "Sieger (13)")
        RondEr.Add("25.2", "Verlierer (10)")
        RondEr.Add("26.1", "Sieger (14)")
        RondEr.Add("26.2", "Verlierer (11)")
        RondEr.Add("27.1", "Sieger (15)")
        RondEr.Add("27.2", "Verlierer (9)")
        RondEr.Add("28.1", "Sieger (16)")
        RondEr.Add("28.2", "Verlierer (12)")
        '29
        RondEr.Add("29.1", "Sieger (1)")
        RondEr.Add("29.2", "Sieger (3)")
        RondEr.Add("30.1", "Sieger (2)")
        RondEr.Add("30.2", "Sieger (4)")
        '31
        RondEr.Add("31.1", "Sieger (17)")
        RondEr.Add("31.2", "Sieger (20)")
        RondEr.Add("32.1", "Sieger (18)")
        RondEr.Add("32.2", "Sieger (19)")
        '33
        RondEr.Add("33.1", "Verlierer (17)")
        RondEr.Add("33.2", "Verlierer (20)")
        RondEr.Add("34.1", "Verlierer (18)")
        RondEr.Add("34.2", "Verlierer (19)")
        '35
        RondEr.Add("35.1", "Sieger (21)")
        RondEr.Add("35.2", "Sieger (23)")
        RondEr.Add("36.1", "Sieger (22)")
        RondEr.Add("36.2", "Sieger (24)")
        '37
        RondEr.Add("37.1", "Verlierer (21)")
        RondEr.Add("37.2", "Verlierer (23)")
        RondEr.Add("38.1", "Verlierer (22)")
        RondEr.Add("38.2", "Verlierer (24)")
        '39
        RondEr.Add("39.1", "Sieger (25)")
        RondEr.Add("39.2", "Sieger (27)")
        RondEr.Add("40.1", "Sieger (26)")
        RondEr.Add("40.2", "Sieger (28)")
        '41
        RondEr.Add("41.1", "Verlierer (25)")
        RondEr.Add("41.2", "Verlierer (27)")
        RondEr.Add("42.1", "Verlierer (26)")
        RondEr.Add("42.2", "Verlierer (28)")
        '43
        RondEr.Add("43.1", "Verlierer (13)")
        RondEr.Add("43.2", "Verlierer (15)")
        RondEr.Add("44.1", "Verlierer (16)")
        RondEr.Add("44.2", "Verlierer (14)")
        '45
        RondEr.Add("45.1", "Sieger (29)")
        RondEr.Add("45.2", "Sieger (30)")
        '46
        RondEr.Add("46.1", "Verlierer (29)")
        RondEr.Add("46.2", "Verlierer (30)")
        '47
        RondEr.Add("47.1", "Sieger (31)")
        RondEr.Add("47.2", "Sieger (32)")
        '48
        RondEr.Add("48.1", "Verlierer (31)")
        RondEr.Add("48.2", "Verlierer (32)")
        '49
        RondEr.Add("49.1", "Sieger (33)")
        RondEr.Add("49.2", "Sieger (34)")
        '50
        RondEr.Add("50.1", "Verlierer (33)")
        RondEr.Add("50.2", "Verlierer (34)")
        '51
        RondEr.Add("51.1", "Sieger (35)")
        RondEr.Add("51.2", "Sieger (36)")
        '52
        RondEr.Add("52.1", "Verlierer (35)")
        RondEr.Add("52.2", "Verlierer (36)")
        'T53
        RondEr.Add("53.1", "Sieger (37)")
        RondEr.Add("53.2", "Sieger (38)")
        '54
        RondEr.Add("54.1", "Verlierer (37)")
        RondEr.Add("54.2", "Verlierer (38)")
        '55
        RondEr.Add("55.1", "Sieger (39)")
        RondEr.Add("55.2", "Sieger (40)")
        '56
        RondEr.Add("56.1", "Verlierer (39)")
        RondEr.Add("56.2", "Verlierer (40)")
        '57
        RondEr.Add("57.1", "Sieger (41)")
        RondEr.Add("57.2", "Sieger (42)")
        '58
        RondEr.Add("58.1", "Verlierer (41)")
        RondEr.Add("58.2", "Verlierer (42)")
        'T59
        RondEr.Add("59.1", "Sieger (43)")
        RondEr.Add("59.2", "Sieger (44)")
        '60
        RondEr.Add("60.1", "Verlierer (43)")
        RondEr.Add("60.2", "Verlierer (44)")

        ' As in the TOP24 table, a missing key leaves Nothing, which the next line replaces with
        ' "-".
        RondEr.TryGetValue(GameNr, GetTOP32ErText)
        If GetTOP32ErText = "" Then GetTOP32ErText = "-"
    End Function

    ''' <summary>
    ''' Reads a column from a DataRow, returning _default for DBNull; e.g. CheckNull(row, "Name",
    ''' "") gives "" for a null Name.
    ''' </summary>
    Public Shared Function CheckNull(Of T)(ByVal dr As DataRow, ByVal FieldName As String, ByVal _default As T) As T
        If dr.IsNull(FieldName) Then
            Return _default
        Else
            ' CType throws InvalidCastException if the stored value cannot be converted to T; an
            ' unknown FieldName already throws in IsNull.
            Return CType(dr(FieldName), T)
        End If
    End Function

    ''' <summary>
    ''' Fills the placeholders shared by the generated pages and returns target with every
    ''' occurrence of each replaced.
    ''' </summary>
    Public Function ReplaceCommonHTMLs(target As String, Optional links As String = "")
        Dim Navigation As String = ""
        ' Each checked page adds one link, in this fixed order; RB_NavLageOben checked gives <td>
        ' cells, otherwise <li> items.
        If CB_Active_Tables.Checked = True Then
            If RB_NavLageOben.Checked = True Then
                Navigation = Navigation & "<td><a href='./active_tables.html' class='alderix_nav_link_fix'>Aktive Tische</a></td>" & vbNewLine
            Else
                Navigation = Navigation & "<li><a href='./active_tables.html' class='alderix_nav_link_fix'>Aktive Tische</a></li>" & vbNewLine
            End If
        End If
        If CB_Starters.Checked = True Then
            If RB_NavLageOben.Checked = True Then
                Navigation = Navigation & "<td><a href='./starters.html' class='alderix_nav_link_fix'>Teilnehmer</a></td>" & vbNewLine
            Else
                Navigation = Navigation & "<li><a href='./starters.html' class='alderix_nav_link_fix'>Teilnehmer</a></li>" & vbNewLine
            End If
        End If
        If CB_Winners.Checked = True Then
            If RB_NavLageOben.Checked = True Then
                Navigation = Navigation & "<td><a href='./winners.html' class='alderix_nav_link_fix'>Siegerliste</a></td>" & vbNewLine
            Else
                Navigation = Navigation & "<li><a href='./winners.html' class='alderix_nav_link_fix'>Siegerliste</a></li>" & vbNewLine
            End If
        End If
        If CB_Zeitplan.Checked = True Then
            If RB_NavLageOben.Checked = True Then
                Navigation = Navigation & "<td><a href='./zeitplan.html' class='alderix_nav_link_fix'>Zeitplan</a></td>" & vbNewLine
            Else
                Navigation = Navigation & "<li><a href='./zeitplan.html' class='alderix_nav_link_fix'>Zeitplan</a></li>" & vbNewLine
            End If
        End If

        ' Replacements run in sequence on the growing string, so a placeholder inside the inserted
        ' navigation or links, such as %HTML_TITLE%, is itself replaced by the later steps.
        target = target.Replace("%HTML_FIX_LINKS%", Navigation)

        ' links defaults to "", which removes %HTML_LINKS% from the page when no links are passed.
        target = target.Replace("%HTML_LINKS%", links)

        target = target.Replace("%HTML_CLASSES%", HTML_CLASSES)

        target = target.Replace("%HTML_TITLE%", HTML_TITLE)

        Return target
    End Function

    ''' <summary>
    ''' Cuts a name longer than maxLengh to maxLengh - 1 characters plus ".", so the result is
    ''' exactly maxLengh long: "abcdefghij" with 6 gives "abcde."; shorter or equal names come back
    ''' unchanged.
    ''' </summary>
    Public Function NameKuerzen(Name As String, maxLengh As Integer) As String
        If Name.Length > maxLengh Then
            Return Name.Substring(0, maxLengh - 1) & "."
        Else
            Return Name
        End If
    End Function

    ''' <summary>
    ''' Kind selects how PlayerID is encoded: 1 is a player id as is, 2 and 3 are a double id plus
    ''' 100000, 4 is a team id plus 1000000; e.g. Kind 2 with 100007 reads double 7.
    ''' </summary>
    Function GetPlayerName(PlayerID As Integer, Kind As Integer, Optional Urkunde As Boolean = False) As String
        Try
            If Kind = 2 Or Kind = 3 Then
                'Double
                PlayerID = PlayerID - 100000
                ' An id at or below the offset, such as 0, gives "unbekannt" before any lookup.
                If PlayerID < 1 Then
                    Return "unbekannt"
                End If
                ' Urkunde output gives both partners as "First Last" separated by ";"; the HTML
                ' form is "Last, First" with "<br />" between them.
                If Urkunde Then
                    GetPlayerName = AllPlayers(AllDoubles(PlayerID).Play1_Id).FirstName & " " & AllPlayers(AllDoubles(PlayerID).Play1_Id).LastName & ";"
                    GetPlayerName = GetPlayerName & AllPlayers(AllDoubles(PlayerID).Play2_Id).FirstName & " " & AllPlayers(AllDoubles(PlayerID).Play2_Id).LastName
                Else
                    Dim DoubleName As String = AllPlayers(AllDoubles(PlayerID).Play1_Id).LastName & ", " & AllPlayers(AllDoubles(PlayerID).Play1_Id).FirstName
                    GetPlayerName = DoubleName & "<br />"
                    DoubleName = AllPlayers(AllDoubles(PlayerID).Play2_Id).LastName & ", " & AllPlayers(AllDoubles(PlayerID).Play2_Id).FirstName
                    GetPlayerName = GetPlayerName & DoubleName
                End If
            ElseIf Kind = 1 Then
                'Player
                If Urkunde Then
                    GetPlayerName = AllPlayers(PlayerID).FirstName & " " & AllPlayers(PlayerID).LastName
                Else
                    GetPlayerName = AllPlayers(PlayerID).LastName & ", " & AllPlayers(PlayerID).FirstName
                End If
            ElseIf Kind = 4 Then
                'Team
                PlayerID = PlayerID - 1000000
                If PlayerID < 1 Then
                    Return "unbekannt"
                End If
                GetPlayerName = AllTeams(PlayerID).Name

            Else
                GetPlayerName = "unbekannt"
            End If
        Catch ex As Exception
            ' Any exception from a lookup, such as an id not present in the collections, yields
            ' "unbekannt".
            GetPlayerName = "unbekannt"
        End Try
    End Function

    ''' <summary>
    ''' Uses the same Kind and offset decoding as GetPlayerName but returns club names through each
    ''' player's or team's Club_Id; Urkunde only changes the separator for doubles, ";" versus
    ''' "&lt;br /&gt;".
    ''' </summary>
    Function GetPlayerClub(PlayerID As Integer, Kind As Integer, Optional Urkunde As Boolean = False) As String
        Try
            If Kind = 2 Or Kind = 3 Then
                PlayerID = PlayerID - 100000
                If PlayerID < 1 Then
                    Return "unbekannt"
                End If
                If Urkunde Then
                    GetPlayerClub = AllClubs(AllPlayers(AllDoubles(PlayerID).Play1_Id).Club_Id).Name & ";"
                    GetPlayerClub = GetPlayerClub & AllClubs(AllPlayers(AllDoubles(PlayerID).Play2_Id).Club_Id).Name
                Else
                    Dim DoubleName As String = AllClubs(AllPlayers(AllDoubles(PlayerID).Play1_Id).Club_Id).Name
                    GetPlayerClub = DoubleName & "<br />"
                    DoubleName = AllClubs(AllPlayers(AllDoubles(PlayerID).Play2_Id).Club_Id).Name
                    GetPlayerClub = GetPlayerClub & DoubleName
                End If
            ElseIf Kind = 1 Then
                ' A single player's club looks the same in both formats, so Urkunde is not
                ' consulted.
                GetPlayerClub = AllClubs(AllPlayers(PlayerID).Club_Id).Name
            ElseIf Kind = 4 Then
                'Team
                PlayerID = PlayerID - 1000000
                If PlayerID < 1 Then
                    Return "unbekannt"
                End If
                GetPlayerClub = AllClubs(AllTeams(PlayerID).Club_Id).Name
            Else
                GetPlayerClub = "unbekannt"
            End If
        Catch ex As Exception
            ' Lookup failures, including a Club_Id with no matching club, end here as "unbekannt".
            GetPlayerClub = "unbekannt"
        End Try
    End Function

    ''' <summary>
    ''' Builds the knockout table as HTML with placeholders for callers to fill:
    ''' %&lt;round&gt;&lt;line&gt;.1% and .2% for the two slots of a game,
    ''' %&lt;round&gt;&lt;line&gt;% for the row between them, %PLACE&lt;n&gt;% and %HTML_KO_TITLE%.
    ''' </summary>
    Function CreateFullKO(Size As Int16, Optional Sys_Id As Integer = -1, Optional KORounds As Integer = 0) As String
        Dim TableResult As String = ""
        Dim lineNr As Int32
        TableResult += "<SPAN class='alderix_gruppen_ueberschrift'>%HTML_KO_TITLE%</SPAN><BR /><BR />" & vbNewLine
        TableResult += "<div id='KO32' align='left'>" & vbNewLine
        TableResult += "<table border=0 cellpadding=0 cellspacing=0 width=99% style='border-collapse:collapse;table-layout:fixed;'>" & vbNewLine

        ' For a power-of-two Size, Columns is the number of first-round games and Rounds is
        ' log2(Size): Size 16 gives 8 lines of 4 rounds.
        Dim Columns As Integer = Size / 2
        Dim Rounds As Integer = Math.Log(Size, 2)

        Dim StartRound As Integer = 0
        ' Sys_Id 11 uses a fixed 24-line layout of two rounds, whose class bits come from
        ' positions 5 and 6 of lineNr.
        If Sys_Id = 11 Then
            Columns = 24
            Rounds = 2
            StartRound = 4
        End If
        ' Only the last KORounds rounds are drawn, and StartRound skips the earlier bit positions:
        ' Size 16 with KORounds 2 gives StartRound 2. This branch overrides the Sys_Id 11 values
        ' when both are set.
        If KORounds <> 0 Then
            Columns = Size / 2
            Rounds = KORounds
            StartRound = Math.Log(Size, 2) - KORounds

        End If

        'heading
        TableResult += "<TR>" & vbNewLine
        For i As Integer = 1 To Rounds
            TableResult = TableResult & "<td class=xl1527402 >" & i & ". Runde</td>" & vbNewLine
            TableResult = TableResult & "<td class='alderix_xl1527402 ko_emptycolumn'></td>" & vbNewLine
        Next
        TableResult = TableResult & "<td class=xl1527402 >Platzierung</td>" & vbNewLine
        TableResult = TableResult & "<td class='alderix_xl1527402 ko_emptycolumn'></td>" & vbNewLine
        TableResult += "</TR>" & vbNewLine

        For line As Integer = 1 To Columns
            If Sys_Id = 11 Then
                ' For Sys_Id 11, 64 - line runs from 63 to 40, always six binary digits.
                lineNr = 64 - line
            Else
                ' For Size 16 this runs from 15 down to 8, always log2(Size) binary digits, which
                ' keeps each GetBinaryState position in range.
                lineNr = Columns * 2 - line
            End If
            TableResult = TableResult & "<TR block" & line & ">" & vbNewLine
            For i As Integer = 1 To Rounds
                TableResult = TableResult & "<td class=xl65274" & GetBinaryState(lineNr, i + StartRound) & "2 >%" & Rounds - i + 1 & line.ToString("000") & ".1%</td>" & vbNewLine
                TableResult = TableResult & "<td class='alderix_xl1527402 ko_emptycolumn'></td>" & vbNewLine
            Next
            ' Each line covers two placements, 2*line-1 here and 2*line in the third row.
            TableResult = TableResult & "<td class=xl6527402 >%PLACE" & 2 * line - 1 & "%</td>" & vbNewLine
            TableResult = TableResult & "<td class='alderix_xl1527402 ko_emptycolumn'>" & 2 * line - 1 & ".</td>" & vbNewLine
            TableResult = TableResult & "</TR>" & vbNewLine & "<TR  block" & line & ">" & vbNewLine

            For i As Integer = 1 To Rounds
                TableResult = TableResult & "<td class=xl6827402 >%" & Rounds - i + 1 & line.ToString("000") & "%</td>" & vbNewLine
                TableResult = TableResult & "<td class='alderix_xl1527402 ko_emptycolumn'></td>" & vbNewLine
            Next
            TableResult += "<td class=xl1527402></td>" & vbNewLine
            TableResult = TableResult & "<td class='alderix_xl1527402 ko_emptycolumn'></td>" & vbNewLine


            TableResult = TableResult & "</TR>" & vbNewLine & "<TR block" & line & ">" & vbNewLine
            For i As Integer = 1 To Rounds
                TableResult = TableResult & "<td class=xl65274" & GetBinaryState(lineNr, i + StartRound) & "2 >%" & Rounds - i + 1 & line.ToString("000") & ".2%</td>" & vbNewLine
                TableResult = TableResult & "<td class='alderix_xl1527402 ko_emptycolumn'></td>" & vbNewLine
            Next
            TableResult = TableResult & "<td class=xl6527412 >%PLACE" & 2 * line & "%</td>" & vbNewLine
            TableResult = TableResult & "<td class='alderix_xl1527402 ko_emptycolumn'>" & 2 * line & ".</td>" & vbNewLine
            ' A spacer row follows each line; it carries a rule on even Sys_Id 11 lines.
            If Sys_Id = 11 And line Mod 2 = 0 Then
                TableResult = TableResult & "</TR>" & vbNewLine & "<TR class='alderix_ko_emptyrow' block" & line & "><TD colspan='3'><HR></TD></TR>" & vbNewLine
            Else
                If Sys_Id <> 11 And KORounds <> 0 Then
                    If line Mod Math.Pow(2, KORounds) / 2 = 0 Then
                        TableResult = TableResult & "</TR>" & vbNewLine & "<TR class='alderix_ko_emptyrow' block" & line & "><TD colspan='" & (KORounds * 2) & "'><HR></TD></TR>" & vbNewLine
                    Else
                        TableResult = TableResult & "</TR>" & vbNewLine & "<TR class='alderix_ko_emptyrow' block" & line & "><TD>&nbsp;</TD></TR>" & vbNewLine
                    End If
                Else
                    TableResult = TableResult & "</TR>" & vbNewLine & "<TR class='alderix_ko_emptyrow' block" & line & "><TD>&nbsp;</TD></TR>" & vbNewLine
                End If
            End If
        Next
        TableResult += "</table>" & vbNewLine & "</div>"

        ' Markers are removed from the highest line down, so "block1" is never matched inside
        ' "block12" before that marker itself is handled.
        For i As Integer = Columns To 1 Step -1
            If Sys_Id = 11 Then
                Select Case i
                    Case 3 To 10, 15 To 24
                        TableResult = TableResult.Replace("block" & i, "style='display:none'")
                    Case Else
                        TableResult = TableResult.Replace("block" & i, "")
                End Select
            Else
                TableResult = TableResult.Replace("block" & i, "")
            End If
        Next
        CreateFullKO = TableResult

    End Function

    ''' <summary>
    ''' Returns the binary digit of Dezimal at 1-based Place, counted from the most significant
    ''' digit, flipped when Invert is True: 13 is "1101", Place 3 gives "0", inverted "1".
    ''' </summary>
    Function GetBinaryState(Dezimal As Integer, Place As Integer, Optional Invert As Boolean = True) As String
        ' Convert.ToString writes no leading zeros, so Place must not exceed the digit count or
        ' Substring throws.
        GetBinaryState = Convert.ToString(Dezimal, 2)
        GetBinaryState = GetBinaryState.Substring(Place - 1, 1)

        If Invert Then
            Select Case GetBinaryState
                Case "1"
                    GetBinaryState = "0"
                Case "0"
                    GetBinaryState = "1"
            End Select
        End If
    End Function

    ''' <summary>
    ''' For each round code tmp from 5 to 1, rewrites placeholders 1000*tmp+1 through
    ''' 1000*tmp+2^(tmp-1) so the template shows part TeilKO of a KOSize bracket.
    ''' </summary>
    Function ChangeKOFields(Vorlage As String, KOSize As Int16, TeilKO As Int16) As String
        Dim oValue As Int16
        Dim nValue As Int16
        Dim tmp = 5
        ' Rounds go from 5 down: with KOSize above 32 the new codes move up, and handling higher
        ' rounds first means a code written later, such as 5009 from 4001, is never matched by the
        ' round-5 pass.
        Do
            For i As Double = 1 To Math.Pow(2, (tmp - 1))
                oValue = 1000 * tmp + i
                ' The new round code is tmp + log2(KOSize) - 5 and the line shifts by 2^(tmp-1)
                ' per earlier part: KOSize 64, TeilKO 2 turns %5001 into %6017 and %4001 into
                ' %5009.
                nValue = 1000 * (Math.Log(KOSize, 2) - 5 + tmp) + (Math.Pow(2, (tmp - 1)) * (TeilKO - 1) + i)
                Vorlage = Vorlage.Replace("%" & oValue, "%" & nValue)
            Next
            tmp -= 1
        Loop While tmp >= 1
        Vorlage = Vorlage.Replace("%WINNER%", "-->")
        ChangeKOFields = Vorlage
    End Function

    ''' <summary>
    ''' Shows "Testphase abgelaufen!" and calls BT_Exit_Click when a file directly in the SystemRoot
    ''' folder was last written after maxDatum; subfolders are not searched.
    ''' </summary>
    Sub TimeCheck(maxDatum As Date)
        ' Both sides go through TimeToUnix, so they are compared as whole seconds on the same
        ' local-time scale; its text result is converted to Int32 here.
        Dim maxint As Int32 = TimeToUnix(maxDatum)
        Dim testint As Integer
        Dim tmp As String
        tmp = Environment.GetEnvironmentVariable("SystemRoot")
        Dim warray As String() = tmp.Split(":")
        Dim mydirinfo As New System.IO.DirectoryInfo(tmp)
        Dim myfileinfo As System.IO.FileInfo()
        ' GetFiles lists only top-level files; an unreadable folder throws and is not caught here.
        myfileinfo = mydirinfo.GetFiles("*.*")
        For Each tmpo As System.IO.FileInfo In myfileinfo
            testint = TimeToUnix(tmpo.LastWriteTime)
            If maxint < testint Then
                MsgBox("Testphase abgelaufen!")
                BT_Exit_Click(Nothing, Nothing)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Counts seconds from the epoch literal to dteDate in local clock time, taking one hour off
    ''' during daylight saving, and returns them as text: one minute after the epoch gives "60".
    ''' </summary>
    Function TimeToUnix(dteDate As Date) As String
        If dteDate.IsDaylightSavingTime Then
            dteDate = DateAdd(DateInterval.Hour, -1, dteDate)
        End If
        TimeToUnix = DateDiff(DateInterval.Second, #1/1/1970#, dteDate)
    End Function

    ''' <summary>
    ''' Replaces only German umlauts and ß with named HTML entities; every other character passes
    ''' through unchanged.
    ''' </summary>
    Function HTMLConvert(c As String) As String
        c = c.Replace("ä", "&auml;")
        c = c.Replace("ö", "&ouml;")
        c = c.Replace("ü", "&uuml;")
        c = c.Replace("Ä", "&Auml;")
        c = c.Replace("Ö", "&Ouml;")
        c = c.Replace("Ü", "&Uuml;")
        c = c.Replace("ß", "&szlig;")
        Return c
    End Function
    ''' <summary>
    ''' Spells the same seven characters as ASCII letters for plain-text output, e.g. "Größe"
    ''' becomes "Groesse".
    ''' </summary>
    Function TXTConvert(c As String) As String
        c = c.Replace("ä", "ae")
        c = c.Replace("ö", "oe")
        c = c.Replace("ü", "ue")
        c = c.Replace("Ä", "Ae")
        c = c.Replace("Ö", "Oe")
        c = c.Replace("Ü", "Ue")
        c = c.Replace("ß", "ss")
        Return c
    End Function

    ''' <summary>
    ''' Removes every ";"-separated entry of TB_NavTextDel from Name, in the order given and without
    ''' trimming: entry "Offene" turns "Offene Klasse A" into " Klasse A".
    ''' </summary>
    Function ShortNavi(Name As String) As String
        ' Empty entries, from an empty box or a trailing ";", are skipped: Replace throws
        ' ArgumentException on an empty search string.
        Dim substrings As String() = TB_NavTextDel.Text.Split(";")
        For Each substr As String In substrings
            If substr <> "" Then Name = Name.Replace(substr, "")
        Next
        ' One pass only: two spaces left by a removal become one, but three become two.
        Name = Name.Replace("  ", " ")
        Return Name
    End Function

End Class
