' Generates static HTML pages for the tournament: a live page of the tables currently in play, and
' one overview page per class (type) with group standings, navigation links to the group and KO
' pages, and an optional result grid. Each method queries the database through DBAbfrage,
' assembles the body as a string, inserts a head snippet through ReplaceCommonHTMLs, substitutes
' the body for %HTML_CONTENT% in BaseHTML, passes the result through HTMLConvert and writes it
' with SaveHTML. Create_Groups also fills the shared AllGroupsHTML and AllLinksHTML stores and,
' for each group, calls Create_SingleGroup or Create_TeamMatches once that group's table has been
' stored. Any exception ends the current page and appends a message to TB_Log.
Imports WinSCP
Imports HtmlAgilityPack
Imports System.Math

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Convert.ToString turns Nothing into an empty string, and DBNull also converts to an empty
    ''' string, so NULL columns render as blank text rather than throwing.
    ''' </summary>
    Private Shared Function HtmlText(ByVal Value As Object) As String
        Return System.Net.WebUtility.HtmlEncode(Convert.ToString(Value))
    End Function

    ''' <summary>
    ''' Rebuilds the active-tables page from every match flagged Matc_IsPlaying = '1', then appends
    ''' the recent-games block from Create_LastGames.
    ''' </summary>
    Private Sub Create_ActiveTables()
        Dim MatchTypeName As String = ""
        Dim RefreshMeta As String = ""
        Try
            ' Tables are sorted by the number after the last '-' in Tabl_Name, so "Tisch-2" comes
            ' before "Tisch-10", which a plain text sort would reverse.
            Dim TableContent As DataTable = DBAbfrage("SELECT *, CONVERT(SUBSTRING_INDEX(tb.Tabl_Name,'-',-1),UNSIGNED INTEGER) AS num FROM matches AS m, type AS tp, tables AS tb WHERE m.Matc_Tabl_ID = tb.Tabl_ID AND m.Matc_Type_ID = tp.Type_ID AND m.Matc_IsPlaying='1' ORDER BY num ASC")

            ' Plain assignment resets the shared HTML_ACTIVE_TABLES field, so rows from an earlier
            ' run never accumulate; 'anfang' is the top-of-page anchor.
            HTML_ACTIVE_TABLES = "<A name='anfang' class='alderix_gruppen_ueberschrift'>Aktive Tische</A><BR /><BR />"
            HTML_ACTIVE_TABLES += "<TABLE class='alderix_active_tables'>" & vbCrLf
            HTML_ACTIVE_TABLES += "<TR>" &
                                "<TH class='alderix_at_tisch'>Tisch</TH>" &
                                "<TH class='alderix_at_spieler'>Spieler 1</TH>" &
                                "<TH class='alderix_at_spieler'>Spieler 2</TH>" &
                                "<TH class='alderix_at_klasse'>Klasse</TH>" &
                                "<TH class='alderix_at_matchtyp'>Typ</TH>" &
                                "</TR>" & vbCrLf

            For Each Line As DataRow In TableContent.Rows
                ' A missing or zero Matc_MaTy_ID means the match has no match type, and the Typ
                ' cell stays empty; any other ID is looked up in AllMatchTypes.
                If CheckNull(Of Integer)(Line, "Matc_MaTy_ID", 0) <> 0 Then
                    MatchTypeName = AllMatchTypes(CheckNull(Of Integer)(Line, "Matc_MaTy_ID", 0))
                Else
                    MatchTypeName = ""
                End If
                ' The " (TR)" suffix is added only when a type name exists and the match belongs
                ' to group ID 1000, e.g. name "X" becomes "X (TR)".
                If MatchTypeName <> "" And Line("Matc_Grou_ID") = 1000 Then
                    MatchTypeName += " (TR)"
                End If

                ' The class cell links to type_<Type_Id>.html, which is the page that
                ' Create_Groups writes for that type.
                HTML_ACTIVE_TABLES += "<TR>" &
                                "<TD> " & HtmlText(Line("Tabl_Name")) & "</TD>" &
                                "<TD>" & GetPlayerName(Line("Matc_Play1_ID"), Line("Type_Kind"), False) & "</TD>" &
                                "<TD>" & GetPlayerName(Line("Matc_Play2_ID"), Line("Type_Kind"), False) & "</TD>" &
                                "<TD><A href='./type_" & Line("Type_Id") & ".html'>" & HtmlText(Line("Type_PrintName")) & "</A></TD>" &
                                "<TD>" & HtmlText(MatchTypeName) & "</TD>" &
                                "</TR>" & vbCrLf
            Next
            HTML_ACTIVE_TABLES += "</TABLE>" & vbCrLf

            HTML_ACTIVE_TABLES += Create_LastGames()

            ' This meta tag makes browsers reload the live page every 30 seconds. It is passed
            ' through the same ReplaceCommonHTMLs slot that Create_Groups uses for its redirect.
            RefreshMeta = "<meta http-equiv='refresh' content='30'>"
            ' The output name is the database name without "alderix_", e.g. "alderix_cup" gives
            ' "cup". The result of SaveHTML is ignored.
            SaveHTML(My.Settings.Datenbankname.Replace("alderix_", ""), "active_tables", HTMLConvert(ReplaceCommonHTMLs(BaseHTML, RefreshMeta).Replace("%HTML_CONTENT%", HTML_ACTIVE_TABLES)), ".html")
        Catch ex As Exception
            ' On any error nothing is saved in this run, and HTML_ACTIVE_TABLES may be left half
            ' built until the next call reassigns it.
            TB_Log.Text += Date.Now & " - ABBRUCH bei Create Active Tables: " & ex.Message & vbCrLf
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Builds type_&lt;TypeID&gt;.html: a heading, a link bar to the groups and KO pages, and one
    ''' standings table per group, ordered by group type. Each group's table is stored and its
    ''' detail page generated before the next group is processed.
    ''' </summary>
    Private Sub Create_Groups(ByVal TypeID As Int16)
        ' Maps group ID to its Gruppe data. It is filled from the query, and its keys drive the
        ' per-group loop.
        Dim AllGroups As New Dictionary(Of Int16, Gruppe)
        Dim AktGruppe As New Gruppe
        Dim CurrentGroupType As Integer = -1
        Dim GrouTypeHTML As String = ""
        Dim GrouHTML As String
        Dim CompleteHTML As String
        ' The link bar is both placed on this page and stored in AllLinksHTML under TypeID.
        Dim LinksHTML As String = "<SPAN class='alderix_gruppen_links'>Links:</SPAN><BR /><TABLE class='alderix_gruppen_links'><TR>"
        Dim SpaltenBreite As Integer = 0
        ' The grid width defaults to 16 columns and is reset for each group; it is overwritten by
        ' PlayersPerGroup only when the group has player rows.
        Dim AnzSpieler_Akt As Integer = 16
        Dim RasterHeader As String = ""
        ' Holds a head-level meta redirect to the first KO page, and is kept only when no group
        ' tables are produced.
        Dim KOLinks As String = ""
        Dim VereinVerbandHeader As String = ""

        ' The heading suffix depends on Syst_ID (4, 10, 14 or the default "Gruppen"). It is built
        ' before the Try block, so errors here are not logged.
        CompleteHTML = "<A name='anfang' class='alderix_gruppen_ueberschrift'>" & HtmlText(AllTypes(TypeID).PrintName)
        If AllTypes(TypeID).Syst_ID = 4 Then
            CompleteHTML += " - Schweizer System</A><BR /><BR />"
        ElseIf AllTypes(TypeID).Syst_ID = 10 Then
            CompleteHTML += " - Badeni (Schweizer System nach QTTR)</A><BR /><BR />"
        ElseIf AllTypes(TypeID).Syst_ID = 14 Then
            CompleteHTML += " - CUP-System</A><BR /><BR />"
        Else
            CompleteHTML += " - Gruppen</A><BR /><BR />"
        End If

        Try
            ' Clearing keeps AllGroupsHTML limited to this type's groups while the per-group pages
            ' are created below.
            AllGroupsHTML.Clear()
            AllGroups.Clear()

            ' FIELD(...,0,2,1) orders groups by GrouType 0, then 2, then 1 (Vorrunde,
            ' Zwischenrunde, Endrunde, as labelled below), and by name within each type.
            Dim AllGroupsPerType As DataTable = DBAbfrage("SELECT * FROM groups AS g WHERE g.Grou_Type_ID=" & TypeID & " ORDER BY FIELD(g.Grou_GroupType,0,2,1), g.Grou_Name ASC")
            For Each Line As DataRow In AllGroupsPerType.Rows
                SpaltenBreite += 1
                ' The link table wraps after 8 cells: with 10 groups, row one gets 8 links and row
                ' two gets 2.
                If SpaltenBreite > 8 Then
                    LinksHTML += "</TR><TR>"
                    SpaltenBreite = 1
                End If

                AktGruppe.Id = Line("Grou_ID")
                AktGruppe.Name = Line("Grou_Name")
                AktGruppe.GrouType = Line("Grou_GroupType")
                ' Dictionary.Add throws on a repeated Grou_ID; the catch below then aborts the
                ' whole page.
                AllGroups.Add(Line("Grou_ID"), AktGruppe)

                LinksHTML += "<TD>" & "<A href='./group_" & AktGruppe.Id & ".html'>" & "Gruppe " & HtmlText(Line("Grou_Name")) & "</A></TD>"
            Next
            LinksHTML += "</TR></TABLE>"

            '** KO-LINKS
            LinksHTML += "<TABLE class='alderix_gruppen_links'><TR>"
            LinksHTML += "<TD class='alderix_ko_link'><A href ='./type_" & TypeID & ".html'>GRUPPEN</A></TD>"
            ' Only one branch applies. Systems 5 and 12 with a negative KOSize, and system 13 with
            ' any KOSize, get their own final-round links before KOSize is checked; any KOSize not
            ' covered (0, or values such as 48) adds no KO link.
            If AllTypes(TypeID).Syst_ID = 5 And AllTypes(TypeID).KOSize < 0 Then
                'ER-RUNDE FUR LIGA
                LinksHTML += "<TD class='alderix_ko_link'><A href='./ko_type_" & TypeID & "_0_0.html'>ER/1-24</A></TD>"
                LinksHTML += "<TD class='alderix_ko_link'><A href='./ko_type_" & TypeID & "_0_1.html'>ER/25-48</A></TD>"
            ElseIf AllTypes(TypeID).Syst_ID = 12 And AllTypes(TypeID).KOSize < 0 Then
                'ENDRUNDE (XXL)
                LinksHTML += "<TD class='alderix_ko_link'><A href='./ko_type_" & TypeID & "_0_0.html'>ENDRUNDE</A></TD>"
            ElseIf AllTypes(TypeID).Syst_ID = 13 Then
                'SUPERFINALE
                LinksHTML += "<TD class='alderix_ko_link'><A href='./ko_type_" & TypeID & "_0_0.html'>ENDRUNDE</A></TD>"
            ElseIf AllTypes(TypeID).KOSize > 0 And AllTypes(TypeID).KOSize <= 32 Then
                LinksHTML += "<TD class='alderix_ko_link'><A href='./ko_type_" & TypeID & "_0_0.html'>KO-FELD</A></TD>"
            ElseIf AllTypes(TypeID).KOSize = 64 Then
                ' For 64 or 128 entries, each block of 32 has its own page numbered 1 to 4 in the
                ' middle slot, and middle 0 is the finale. The last slot is 0 for the main draw
                ' and 1 for the consolation draw.
                LinksHTML += "<TD class='alderix_ko_link'><A href='./ko_type_" & TypeID & "_1_0.html'>KO-1-32</A></TD>"
                LinksHTML += "<TD class='alderix_ko_link'><A href='./ko_type_" & TypeID & "_2_0.html'>KO-33-64</A></TD>"
                LinksHTML += "<TD class='alderix_ko_link'><A href='./ko_type_" & TypeID & "_0_0.html'>KO-FINALE</A></TD>"
            ElseIf AllTypes(TypeID).KOSize = 128 Then
                LinksHTML += "<TD class='alderix_ko_link'><A href='./ko_type_" & TypeID & "_1_0.html'>KO-1-32</A></TD>"
                LinksHTML += "<TD class='alderix_ko_link'><A href='./ko_type_" & TypeID & "_2_0.html'>KO-33-64</A></TD>"
                LinksHTML += "<TD class='alderix_ko_link'><A href='./ko_type_" & TypeID & "_3_0.html'>KO-65-96</A></TD>"
                LinksHTML += "<TD class='alderix_ko_link'><A href='./ko_type_" & TypeID & "_4_0.html'>KO-97-128</A></TD>"
                LinksHTML += "<TD class='alderix_ko_link'><A href='./ko_type_" & TypeID & "_0_0.html'>KO-FINALE</A></TD>"
            End If

            ' Consolation links appear only with a positive KOSize and a nonzero Trostrunde flag.
            ' A size up to 32 gets one page; 64 and 128 start a new table row with their 32-blocks
            ' plus a final; any other size adds nothing.
            If AllTypes(TypeID).KOSize > 0 And AllTypes(TypeID).Trostrunde <> 0 Then
                If AllTypes(TypeID).TrostRundeSize <= 32 Then
                    LinksHTML += "<TD class='alderix_ko_link'><A href='./ko_type_" & TypeID & "_0_1.html'>KO-TROST</A></TD>"
                ElseIf AllTypes(TypeID).TrostRundeSize = 64 Then
                    LinksHTML += "</TR><TR><TD class='alderix_ko_link'><A href='./ko_type_" & TypeID & "_1_1.html'>TROST-1-32</A></TD>"
                    LinksHTML += "<TD class='alderix_ko_link'><A href='./ko_type_" & TypeID & "_2_1.html'>TROST-33-64</A></TD>"
                    LinksHTML += "<TD class='alderix_ko_link'><A href='./ko_type_" & TypeID & "_0_1.html'>TROST-FINALE</A></TD>"
                ElseIf AllTypes(TypeID).TrostRundeSize = 128 Then
                    LinksHTML += "</TR><TR><TD class='alderix_ko_link'><A href='./ko_type_" & TypeID & "_1_1.html'>TROST-1-32</A></TD>"
                    LinksHTML += "<TD class='alderix_ko_link'><A href='./ko_type_" & TypeID & "_2_1.html'>TROST-33-64</A></TD>"
                    LinksHTML += "<TD class='alderix_ko_link'><A href='./ko_type_" & TypeID & "_3_1.html'>TROST-65-96</A></TD>"
                    LinksHTML += "<TD class='alderix_ko_link'><A href='./ko_type_" & TypeID & "_4_1.html'>TROST-97-128</A></TD>"
                    LinksHTML += "<TD class='alderix_ko_link'><A href='./ko_type_" & TypeID & "_0_1.html'>TROST-FINALE</A></TD>"
                End If
            End If
            LinksHTML += "</TR></TABLE>"

            ' These placeholder texts are used only if no group table is produced. A positive
            ' KOSize then also redirects straight to the KO draw.
            If AllTypes(TypeID).KOSize > 0 Then
                GrouHTML = "<SPAN class='alderix_keine_gruppen'>Keine Gruppen vorhanden!<BR />Folge den Links zum KO-FELD.</SPAN>"
                If AllTypes(TypeID).KOSize = 64 Or AllTypes(TypeID).KOSize = 128 Then
                    ' Draws of 64 and 128 redirect to the first 32-block page (_1_0) rather than
                    ' the finale page.
                    KOLinks = "<meta http-equiv='refresh' content='0; URL=./ko_type_" & TypeID & "_1_0.html'>"
                Else
                    KOLinks = "<meta http-equiv='refresh' content='0; URL=./ko_type_" & TypeID & "_0_0.html'>"
                End If
            Else
                GrouHTML = "<SPAN class='alderix_keine_gruppen'>Noch keine Gruppen oder KO-Feld erstellt!</SPAN>"
            End If

            CompleteHTML += LinksHTML & "<BR />"
            ' The link bar is stored before the loop below calls the per-group page builders.
            AllLinksHTML.Add(TypeID, LinksHTML)

            For Each akt_gruppe As Int16 In AllGroups.Keys
                RasterHeader = ""
                AnzSpieler_Akt = 16

                ' A group-type heading is emitted only when GrouType differs from the previous
                ' group's, so each run of equal types gets one heading.
                If AllGroups(akt_gruppe).GrouType <> CurrentGroupType Then
                    Select Case AllGroups(akt_gruppe).GrouType
                        Case 0
                            GrouTypeHTML = "<SPAN class='alderix_grouptype'>Vorrunde:</SPAN><BR />"
                        Case 1
                            GrouTypeHTML = "<SPAN class='alderix_grouptype'>Endrunde:</SPAN><BR />"
                        Case 2
                            GrouTypeHTML = "<SPAN class='alderix_grouptype'>Zwischenrunde:</SPAN><BR />"
                    End Select
                    CurrentGroupType = AllGroups(akt_gruppe).GrouType
                Else
                    GrouTypeHTML = ""
                End If
                GrouTypeHTML += "<TABLE class='alderix_gruppen'>" & vbCrLf
                ' The anchor name is the trimmed group name, so #<name> jumps to this table, and
                ' "up" returns to the 'anfang' heading.
                GrouTypeHTML += "<TR><TD class='alderix_gruppenname' colspan='5'><A name='" & HtmlText(AllGroups(akt_gruppe).Name.Trim) & "' href='./group_" & akt_gruppe & ".html'>" & "Gruppe " & HtmlText(AllGroups(akt_gruppe).Name) & " -> Einzelergebnisse</A></TD><TD class='alderix_gruppen_uplink'><A href='#anfang'>up</A></TD></TR>" & vbCrLf
                If IsVerbandsturnier = 1 Then
                    VereinVerbandHeader = "Verband"
                Else
                    VereinVerbandHeader = "Verein"
                End If
                ' Kind 4 is a team class and uses the Mannschaft header. The data cells below
                ' still follow the Syst_ID column layout.
                If AllTypes(TypeID).Kind = 4 Then
                    GrouTypeHTML += "<TR class='alderix_gruppenheader'><TH class='alderix_gh_platz'>#</TH><TH class='alderix_gh_spieler'>Mannschaft</TH><TH class='alderix_gh_verein'>" & VereinVerbandHeader & "</TH><TH class='alderix_gh_spiele'>Punkte</TH><TH class='alderix_gh_saetze'>Spiele</TH><TH class='alderix_gh_baelle'>Sätze</TH>"
                Else
                    GrouTypeHTML += "<TR class='alderix_gruppenheader'><TH class='alderix_gh_platz'>#</TH><TH class='alderix_gh_spieler'>Spieler</TH><TH class='alderix_gh_verein'>" & VereinVerbandHeader & "</TH><TH class='alderix_gh_spiele'>Spiele</TH>"
                    ' Systems 4, 14 and 16 show Buchholz and fine Buchholz instead of sets and
                    ' balls; system 10 shows QTTR and sets.
                    If AllTypes(TypeID).Syst_ID = 4 Or AllTypes(TypeID).Syst_ID = 14 Or AllTypes(TypeID).Syst_ID = 16 Then
                        GrouTypeHTML += "<TH class='alderix_gh_saetze'>BHZ</TH><TH class='alderix_gh_baelle'>fBHZ</TH>"
                    Else
                        If AllTypes(TypeID).Syst_ID = 10 Then
                            GrouTypeHTML += "<TH class='alderix_gh_saetze'>QTTR</TH><TH class='alderix_gh_baelle'>Sätze</TH>"
                        Else
                            GrouTypeHTML += "<TH class='alderix_gh_saetze'>Sätze</TH><TH class='alderix_gh_baelle'>Bälle</TH>"
                        End If
                    End If
                End If
                ' The grid appears only when enabled in CB_Gruppenraster and the system is not 4,
                ' 10, 14 or 16. %RASTER% is a placeholder because the column count is known only
                ' after reading the rows.
                If CB_Gruppenraster.Text = "ja" And AllTypes(TypeID).Syst_ID <> 4 And AllTypes(TypeID).Syst_ID <> 10 And AllTypes(TypeID).Syst_ID <> 14 And AllTypes(TypeID).Syst_ID <> 16 Then
                    GrouTypeHTML += "<TH class='alderix_gh_spacing'>&nbsp;</TH>%RASTER%"     'Raster überprüfen ob Gruppe mit variabler Raster (Endrunde)
                End If
                GrouTypeHTML += "</TR>" & vbCrLf

                ' Rows come in table-position order. VerbandRegion joins verband and region for
                ' association tournaments.
                Dim AllPlayersInGroup As DataTable = DBAbfrage("SELECT *, concat(verband, ' /  ', region) AS VerbandRegion FROM groups AS g, playerpergroup AS ppg inner join view_allplayers5 on playerid=ppgr_play_id WHERE g.Grou_ID=ppg.PPGr_Grou_ID AND g.Grou_ID=" & akt_gruppe & " ORDER BY ppg.PPGr_Position ASC")
                For Each Line As DataRow In AllPlayersInGroup.Rows
                    ' PlayersPerGroup gives the grid width, e.g. 5 for a five-player group, and
                    ' the same value is used for every row of that group.
                    AnzSpieler_Akt = PlayersPerGroup(Line("Grou_Id"))
                    If IsVerbandsturnier = 1 Then
                        GrouTypeHTML += "<TR>" &
                            "<TD>" & Line("PPGr_Position") & "</TD>" &
                            "<TD>" & GetPlayerName(Line("PPGr_Play_ID"), AllTypes(TypeID).Kind, False) & "</TD>" &
                            "<TD>" & HtmlText(Line("VerbandRegion")) & "</TD>" &
                            "<TD>" & CheckNull(Of String)(Line, "PPGr_Games", "0 : 0") & "</TD>" &
                            "<TD>"
                    Else
                        GrouTypeHTML += "<TR>" &
                            "<TD>" & Line("PPGr_Position") & "</TD>" &
                            "<TD>" & GetPlayerName(Line("PPGr_Play_ID"), AllTypes(TypeID).Kind, False) & "</TD>" &
                            "<TD>" & HtmlText(CheckNull(Of String)(Line, "Club", "-")).Replace(" / ", "<br />") & "</TD>" &
                            "<TD>" & CheckNull(Of String)(Line, "PPGr_Games", "0 : 0") & "</TD>" &
                            "<TD>"
                    End If
                    If AllTypes(TypeID).Syst_ID = 4 Or AllTypes(TypeID).Syst_ID = 14 Or AllTypes(TypeID).Syst_ID = 16 Then
                        GrouTypeHTML += CheckNull(Of String)(Line, "PPGr_Buchholz", "-") & "</TD><TD>" & CheckNull(Of String)(Line, "PPGr_FeinBuchholz", "-") & "</TD>"
                    Else
                        If AllTypes(TypeID).Syst_ID = 10 Then
                            GrouTypeHTML += CheckNull(Of String)(Line, "PPGr_TTR", "-") & "</TD><TD>" & CheckNull(Of String)(Line, "PPGr_Sets", "0 : 0") & "</TD>"
                        Else
                            GrouTypeHTML += CheckNull(Of String)(Line, "PPGr_Sets", "0 : 0") & "</TD><TD>" & CheckNull(Of String)(Line, "PPGr_Points", "0 : 0") & "</TD>"
                        End If
                    End If
                    If CB_Gruppenraster.Text = "ja" And AllTypes(TypeID).Syst_ID <> 4 And AllTypes(TypeID).Syst_ID <> 10 And AllTypes(TypeID).Syst_ID <> 14 And AllTypes(TypeID).Syst_ID <> 16 Then
                        GrouTypeHTML += "<TH class='alderix_gh_spacing'>&nbsp;</TH>"
                        ' One cell is produced per opponent position, PPGr_VsPos1 to
                        ' PPGr_VsPos<n>, so each row matches the numbered header built afterwards.
                        For b As Integer = 1 To AnzSpieler_Akt
                            If CheckNull(Of String)(Line, "PPGr_VsPos" & b, " ").Trim <> "" Then
                                ' Encoding comes first so the inserted &nbsp; entities survive. "
                                ' : " is tightened, e.g. "3 : 1" becomes "3:1".
                                GrouTypeHTML += ("<TD>" & HtmlText(Line("PPGr_VsPos" & b)).Replace("X", "&nbsp;&nbsp;X").Replace(" : ", ":") & "</TD>")
                            Else
                                ' NULL, empty and blank values all count as unplayed: the default
                                ' " " trims to "", and the cell shows "0:0".
                                GrouTypeHTML += ("<TD>" & "0:0" & "</TD>")
                            End If
                        Next
                    End If
                    GrouTypeHTML += "</TR>" & vbCrLf
                Next

                If CB_Gruppenraster.Text = "ja" And AllTypes(TypeID).Syst_ID <> 4 And AllTypes(TypeID).Syst_ID <> 10 And AllTypes(TypeID).Syst_ID <> 14 And AllTypes(TypeID).Syst_ID <> 16 Then
                    ' The placeholder is replaced after the rows, giving numbered headers 1 to n;
                    ' a group with no players keeps the default of 16.
                    For Spalte As Integer = 1 To AnzSpieler_Akt
                        RasterHeader &= "<TH class='alderix_gh_raster'>" & Spalte & "</TH>"
                    Next
                    GrouTypeHTML = GrouTypeHTML.Replace("%RASTER%", RasterHeader)
                End If

                GrouTypeHTML += "</TABLE><BR />" & vbCrLf
                ' The table is stored under the group ID before that group's detail page is
                ' generated.
                AllGroupsHTML.Add(akt_gruppe, GrouTypeHTML)
                CompleteHTML += GrouTypeHTML
                ' Team classes (Kind 4) go to Create_TeamMatches, and all others to Create_SingleGroup.
                If AllTypes(TypeID).Kind <> 4 Then
                    Create_SingleGroup(akt_gruppe, TypeID)
                Else
                    If AllTypes(TypeID).Kind = 4 Then
                        Create_TeamMatches(akt_gruppe, TypeID)
                    End If
                End If
            Next

            ' GrouTypeHTML is set only inside the group loop, so it is still empty only when the
            ' type has no groups. In that case the placeholder text and any KO redirect are used;
            ' otherwise the redirect is dropped.
            If GrouTypeHTML = "" Then
                CompleteHTML += GrouHTML
            Else
                KOLinks = ""
            End If

            ' KOLinks goes into the head, so a type with a KO draw and no groups forwards visitors
            ' to its KO page at once.
            SaveHTML(My.Settings.Datenbankname.Replace("alderix_", ""), "type_" & TypeID, HTMLConvert(ReplaceCommonHTMLs(BaseHTML, KOLinks).Replace("%HTML_CONTENT%", CompleteHTML)), ".html")
        Catch ex As Exception
            ' Any failure stops the page for this type, and any group pages already generated in
            ' the loop remain as they are.
            TB_Log.Text += Date.Now & " - ABBRUCH bei Create Groups: " & ex.Message & vbCrLf
        Finally
        End Try
    End Sub

End Class
