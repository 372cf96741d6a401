' Builds the tournament's static HTML pages for group details, the full schedule and team-match
' groups, plus HTML fragments for one group's schedule and for one knockout match's slot. Each
' builder runs one SQL query through DBAbfrage and concatenates table rows from the resulting
' DataTable. Full pages put that body into BaseHTML at the %HTML_CONTENT% placeholder, then pass
' it through HTMLConvert and SaveHTML under the database name with "alderix_" removed.
' Create_SingleGroup may append the fragment from Create_GruppenZeitplan, and Create_TeamMatches
' calls Create_TeamMatch once per top-level team match. An exception inside a Try is logged to
' TB_Log with a timestamp and skips the save; the fragment builders return a fallback string
' instead.
Imports System.Data.SqlClient
Imports WinSCP

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds and saves the detail page of one group, with one row per match in ascending round
    ''' order. TypeID indexes AllTypes and AllLinksHTML, and GruppenID selects the group navigation
    ''' and filters the matches.
    ''' </summary>
    Private Sub Create_SingleGroup(ByVal GruppenID As Short, ByVal TypeID As Short)
        ' Filled from strings by implicit conversion; the default "0:00" passed to CheckNull marks
        ' a missing value.
        Dim ZeitCheck As DateTime
        Dim tmpHTML As String = "<A name='anfang' class='alderix_gruppen_ueberschrift'>" & AllTypes(TypeID).PrintName & " - Gruppen Detailansicht</A><BR /><BR />" & vbCrLf
        Try
            ' A schedule row applies either directly to a match through Sche_Matc_ID, or, when
            ' Sche_Matc_ID is 0, to the match with the same group, match number and round. A match
            ' that meets several schedule rows appears once per matching row.
            Dim dt As DataTable = DBAbfrage("SELECT * FROM matches inner join type on Type_ID = Matc_Type_ID left join schedule on (Matc_Grou_id = Sche_Grou_id and Sche_MatchNr = Matc_nr and matc_roundnumber = Sche_RoundNumber and sche_matc_id = 0) OR (matc_id = Sche_matc_id) where Matc_Grou_Id=" & GruppenID & " ORDER BY Matc_RoundNumber ASC")

            tmpHTML = tmpHTML & AllLinksHTML(TypeID) & "<BR />" & vbCrLf
            tmpHTML = tmpHTML & AllGroupsHTML(GruppenID) & vbCrLf

            tmpHTML = tmpHTML & "<TABLE class='alderix_group_single_results'>" & vbCrLf
            tmpHTML = tmpHTML & "<TR><TH class='alderix_gsr_runde'>Rd.</TH>"
            ' The header cell and the per-row cell below test the same "ja" text, so the column
            ' counts of the header and the rows stay equal.
            If CB_Gruppendetails_Uhrzeit.Text = "ja" Then tmpHTML = tmpHTML & "<TH class='alderix_gsr_uhrzeit'>Uhrzeit</TH>"
            tmpHTML = tmpHTML & "<TH class='alderix_gsr_spieler'>Spieler 1</TH><TH class='alderix_gsr_spieler'>Spieler 2</TH><TH class='alderix_gsr_einzelsaetze'>Einzelsätze</TH><TH class='alderix_gsr_saetze'>Sätze</TH></TR>" & vbCrLf
            For Each row As DataRow In dt.Rows
                tmpHTML = tmpHTML & "<TR><TD>" & CheckNull(Of String)(row, "Matc_RoundNumber", "&nbsp;") & "</TD>"
                If CB_Gruppendetails_Uhrzeit.Text = "ja" Then
                    tmpHTML = tmpHTML & "<TD>"
                    ' The match's own start time wins over the schedule date. Example: StartTime
                    ' null and Sche_Date at 14:30 gives "14:30"; both missing gives "n.v.".
                    ZeitCheck = CheckNull(Of String)(row, "Matc_StartTime", "0:00")
                    If ZeitCheck = "0:00" Then
                        ZeitCheck = CheckNull(Of String)(row, "Sche_Date", "0:00")
                        If ZeitCheck = "0:00" Then
                            tmpHTML = tmpHTML & "n.v."
                        Else
                            tmpHTML = tmpHTML & ZeitCheck.ToString("HH:mm")
                        End If
                    Else
                        tmpHTML = tmpHTML & ZeitCheck.ToString("HH:mm")
                    End If
                    tmpHTML = tmpHTML & "</TD>"
                End If
                ' Player IDs and Type_Kind must not be null, or the cast throws and the whole page
                ' is skipped. The raw result "11=8,9=11" is shown as "11:8 | 9:11"; a null raw
                ' result of a match not yet played is shown empty.
                tmpHTML += "<TD>" & GetPlayerName(row.Item("Matc_Play1_ID"), row.Item("Type_Kind"), False) & "</TD><TD>" & GetPlayerName(row.Item("Matc_Play2_ID"), row.Item("Type_Kind"), False) & "</TD><TD>" & CheckNull(Of String)(row, "Matc_ResultRaw", "").Replace("=", ":").Replace(",", " | ") & "</TD><TD>" & row.Item("Matc_Result") & "</TD></TR>" & vbCrLf
            Next
            tmpHTML = tmpHTML & "</TABLE>" & vbCrLf

            ' If Create_GruppenZeitplan fails, it returns "", and the page is still saved without
            ' the schedule.
            If CB_Zeitplan.Checked = True Then tmpHTML += Create_GruppenZeitplan(GruppenID)

            ' The template is filled first and the content inserted afterwards, so placeholders
            ' inside the match data are not replaced by ReplaceCommonHTMLs.
            Dim onlineHTML = ReplaceCommonHTMLs(BaseHTML, "")
            onlineHTML = onlineHTML.Replace("%HTML_CONTENT%", tmpHTML)

            ' Create_TeamMatches uses the same page name, "group_" plus the id.
            SaveHTML(My.Settings.Datenbankname.Replace("alderix_", ""), "group_" & GruppenID, HTMLConvert(onlineHTML), ".html")
        Catch ex As Exception
            ' Any failure, including one from DBAbfrage or GetPlayerName, means the group page is
            ' not written at all for this run.
            TB_Log.Text += DateTime.Now & " - ABBRUCH bei Create Single Groups: " & ex.Message & vbCrLf
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Builds and saves the "zeitplan" page, which lists every match across all types and groups
    ''' that has a schedule date, ordered by date.
    ''' </summary>
    Private Sub Create_Zeitplan()
        ' CheckRunde holds the current row's slot, and CheckTag holds the last slot shown.
        ' CheckTag starts at the default DateTime, so the first row is preceded by a spacer.
        Dim CheckRunde As DateTime
        Dim CheckTag As DateTime
        Dim tmpHTML As String = "<A name='anfang' class='alderix_gruppen_ueberschrift'>Zeitplan</A><BR /><BR />" & vbCrLf
        Try
            Dim dt As DataTable = DBAbfrage("SELECT * FROM matches inner join type on Type_ID = Matc_Type_ID left join groups on (Matc_Grou_id = Grou_id) left join schedule on (Matc_Grou_id = Sche_Grou_id and Sche_MatchNr = Matc_nr and matc_roundnumber = Sche_RoundNumber and sche_matc_id = 0) OR (matc_id = Sche_matc_id) WHERE Sche_Date IS NOT NULL ORDER BY Sche_Date ASC")

            tmpHTML = tmpHTML & "<TABLE class='alderix_group_single_results'>" + vbCrLf
            tmpHTML = tmpHTML & "<TR><TH class='alderix_gsr_uhrzeit'>Datum</TH>"
            tmpHTML = tmpHTML & "<TH class='alderix_gsr_uhrzeit'>Uhrzeit</TH>"
            tmpHTML = tmpHTML & "<TH class='alderix_gsr_uhrzeit'>Klasse</TH>"
            tmpHTML = tmpHTML & "<TH class='alderix_gsr_uhrzeit'>Gruppe</TH>"
            tmpHTML = tmpHTML & "<TH class='alderix_gsr_runde'>Runde</TH>"
            tmpHTML = tmpHTML & "<TH class='alderix_gsr_spieler'>Spieler 1</TH><TH class='alderix_gsr_spieler'>Spieler 2</TH>" & vbCrLf
            tmpHTML += "<TH class='alderix_gsr_runde'>Tisch</TH></TR>"
            For Each row As DataRow In dt.Rows
                tmpHTML += "<TR>"
                CheckRunde = CheckNull(Of String)(row, "Sche_Date", "0:00")
                ' The full date and time are compared, so a spacer row separates each change of
                ' time slot, not only each day. Example: rows at 10:00, 10:00 and 10:30 get a
                ' spacer before the first and before the third.
                If CheckRunde <> CheckTag Then
                    tmpHTML += "<TR><TD>&nbsp;</TD></TR>" & vbCrLf
                End If
                If CheckRunde = "0:00" Then
                    tmpHTML += "<TD>n.v.</TD><TD>n.v.</TD>"
                Else
                    tmpHTML = tmpHTML & "<TD>" & CheckRunde.ToString("dd.MM") & "</TD><TD>" & CheckRunde.ToString("HH:mm") & "</TD>"
                    CheckTag = CheckRunde
                End If
                tmpHTML = tmpHTML & "<TD nowrap>" & CheckNull(Of String)(row, "Type_PrintName", "&nbsp;") & "</TD>"
                ' Rows without a group name get one merged cell over the Gruppe and Runde columns,
                ' so each row still fills eight columns.
                If CheckNull(Of String)(row, "Grou_Name", "&nbsp;") = "&nbsp;" Then
                    Dim tmpMaTy As String
                    ' AllMatchTypes is indexed by the match type id; 0 or null means no type, and
                    ' the cell is left blank.
                    If CheckNull(Of Integer)(row, "Matc_MaTy_ID", 0) <> 0 Then tmpMaTy = AllMatchTypes(CheckNull(Of Integer)(row, "Matc_MaTy_ID", 0)) Else tmpMaTy = "&nbsp;"
                    tmpHTML = tmpHTML & "<TD colspan='2'>" & tmpMaTy & "</TD>"
                Else
                    tmpHTML = tmpHTML & "<TD>" & CheckNull(Of String)(row, "Grou_Name", "&nbsp;") & "</TD>"
                    tmpHTML = tmpHTML & "<TD>" & CheckNull(Of String)(row, "Matc_RoundNumber", "&nbsp;") & "</TD>"
                End If
                tmpHTML = tmpHTML & "<TD>" & GetPlayerName(row.Item("Matc_Play1_ID"), row.Item("Type_Kind"), False) & "</TD><TD>" & GetPlayerName(row.Item("Matc_Play2_ID"), row.Item("Type_Kind"), False) & "</TD>"
                ' Schedule rows without a table name show an empty cell.
                tmpHTML = tmpHTML & "<TD>" & CheckNull(Of String)(row, "Sche_Tabl_Name", "&nbsp;") & "</TD>"
                tmpHTML += "</TR>" + vbCrLf
            Next
            tmpHTML += "</TABLE>" + vbCrLf

            Dim onlineHTML = ReplaceCommonHTMLs(BaseHTML, "")
            onlineHTML = onlineHTML.Replace("%HTML_CONTENT%", tmpHTML)

            ' Each run overwrites the single "zeitplan" page.
            SaveHTML(My.Settings.Datenbankname.Replace("alderix_", ""), "zeitplan", HTMLConvert(onlineHTML), ".html")
        Catch ex As Exception
            TB_Log.Text += DateTime.Now & " - ABBRUCH bei Zeitplanerstellung: " & ex.Message & vbCrLf
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Has no declared return type, so it returns Object; callers append it as text. On error it
    ''' returns "", so the caller adds nothing. The leading line breaks separate it from the results
    ''' table it is appended to.
    ''' </summary>
    Private Function Create_GruppenZeitplan(ByVal GroupId As Integer)
        Dim CheckRunde As DateTime
        Dim CheckTag As DateTime
        Dim tmpHTML As String = "<BR /><BR /><A name='anfang' class='alderix_gruppen_ueberschrift'>Zeitplan</A><BR /><BR />" & vbCrLf
        Try
            ' Same layout as Create_Zeitplan, limited to one group and returned as a fragment instead
            ' of saved. Filtering on Grou_Id drops rows without a joined group.
            Dim dt As DataTable = DBAbfrage("SELECT * FROM matches inner join type on Type_ID = Matc_Type_ID left join groups on (Matc_Grou_id = Grou_id) left join schedule on (Matc_Grou_id = Sche_Grou_id and Sche_MatchNr = Matc_nr and matc_roundnumber = Sche_RoundNumber and sche_matc_id = 0) OR (matc_id = Sche_matc_id) WHERE Grou_Id=" & GroupId & " AND Sche_Date IS NOT NULL ORDER BY Sche_Date ASC")

            tmpHTML = tmpHTML & "<TABLE class='alderix_group_single_results'>" + vbCrLf
            tmpHTML = tmpHTML & "<TR><TH class='alderix_gsr_uhrzeit'>Datum</TH>"
            tmpHTML = tmpHTML & "<TH class='alderix_gsr_uhrzeit'>Uhrzeit</TH>"
            tmpHTML = tmpHTML & "<TH class='alderix_gsr_uhrzeit'>Klasse</TH>"
            tmpHTML = tmpHTML & "<TH class='alderix_gsr_uhrzeit'>Gruppe</TH>"
            tmpHTML = tmpHTML & "<TH class='alderix_gsr_runde'>Runde</TH>"
            tmpHTML = tmpHTML & "<TH class='alderix_gsr_spieler'>Spieler 1</TH><TH class='alderix_gsr_spieler'>Spieler 2</TH>" & vbCrLf
            tmpHTML += "<TH class='alderix_gsr_runde'>Tisch</TH></TR>"
            For Each row As DataRow In dt.Rows
                tmpHTML += "<TR>"
                CheckRunde = CheckNull(Of String)(row, "Sche_Date", "0:00")
                ' Same spacer rule as in Create_Zeitplan, applied only to this group's rows.
                If CheckRunde <> CheckTag Then
                    tmpHTML += "<TR><TD>&nbsp;</TD></TR>" & vbCrLf
                End If
                If CheckRunde = "0:00" Then
                    tmpHTML += "<TD>n.v.</TD><TD>n.v.</TD>"
                Else
                    tmpHTML = tmpHTML & "<TD>" & CheckRunde.ToString("dd.MM") & "</TD><TD>" & CheckRunde.ToString("HH:mm") & "</TD>"
                    CheckTag = CheckRunde
                End If
                tmpHTML = tmpHTML & "<TD nowrap>" & CheckNull(Of String)(row, "Type_PrintName", "&nbsp;") & "</TD>"
                If CheckNull(Of String)(row, "Grou_Name", "&nbsp;") = "&nbsp;" Then
                    Dim tmpMaTy As String
                    If CheckNull(Of Integer)(row, "Matc_MaTy_ID", 0) <> 0 Then tmpMaTy = AllMatchTypes(CheckNull(Of Integer)(row, "Matc_MaTy_ID", 0)) Else tmpMaTy = "&nbsp;"
                    tmpHTML = tmpHTML & "<TD colspan='2'>" & tmpMaTy & "</TD>"
                Else
                    tmpHTML = tmpHTML & "<TD>" & CheckNull(Of String)(row, "Grou_Name", "&nbsp;") & "</TD>"
                    tmpHTML = tmpHTML & "<TD>" & CheckNull(Of String)(row, "Matc_RoundNumber", "&nbsp;") & "</TD>"
                End If
                tmpHTML = tmpHTML & "<TD>" & GetPlayerName(row.Item("Matc_Play1_ID"), row.Item("Type_Kind"), False) & "</TD><TD>" & GetPlayerName(row.Item("Matc_Play2_ID"), row.Item("Type_Kind"), False) & "</TD>"
                tmpHTML = tmpHTML & "<TD>" & CheckNull(Of String)(row, "Sche_Tabl_Name", "&nbsp;") & "</TD>"
                tmpHTML += "</TR>" + vbCrLf
            Next
            tmpHTML += "</TABLE>" + vbCrLf
            Return tmpHTML
        Catch ex As Exception
            TB_Log.Text += DateTime.Now & " - ABBRUCH bei Gruppenzeitplanerstellung: " & ex.Message & vbCrLf
            Return ""
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Returns the schedule slot of one match as short text for a single table cell. On error it
    ''' returns "&amp;nbsp;", the same as when no schedule row is found, so a caller cannot tell the
    ''' two cases apart.
    ''' </summary>
    Private Function Create_KOZeitplan(ByVal MatcId As Integer)
        Dim tmpMatch As String = "&nbsp;"
        Dim CheckRunde As DateTime
        Try
            Dim dt As DataTable = DBAbfrage("SELECT * FROM matches inner join type on Type_ID = Matc_Type_ID left join groups on (Matc_Grou_id = Grou_id) left join schedule on (Matc_Grou_id = Sche_Grou_id and Sche_MatchNr = Matc_nr and matc_roundnumber = Sche_RoundNumber and sche_matc_id = 0) OR (matc_id = Sche_matc_id) WHERE Matc_ID=" & MatcId & " AND Sche_Date IS NOT NULL ORDER BY Sche_Date ASC")

            ' Each row overwrites tmpMatch, so with the ascending sort the latest schedule entry
            ' wins. If no row is found, the result stays "&nbsp;". Output looks like "dd.MM -
            ' HH:mm / T:name", with "-" when there is no table name.
            For Each row As DataRow In dt.Rows
                CheckRunde = CheckNull(Of String)(row, "Sche_Date", "0:00")
                If CheckRunde = "0:00" Then
                    tmpMatch = "n.v."
                Else
                    tmpMatch = CheckRunde.ToString("dd.MM") & " - " & CheckRunde.ToString("HH:mm")
                End If
                tmpMatch += " / T:" & CheckNull(Of String)(row, "Sche_Tabl_Name", "-")
            Next
            Return tmpMatch
        Catch ex As Exception
            TB_Log.Text += DateTime.Now & " - ABBRUCH bei KO-Zeitplanerstellung: " & ex.Message & vbCrLf
            Return "&nbsp;"
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Builds and saves the group page for team competitions: one table per top-level team match,
    ''' with its sub-matches listed inside.
    ''' </summary>
    Private Sub Create_TeamMatches(ByVal GruppenID As Integer, ByVal TypeID As Short)
        ' The heading, links and group navigation are built before the Try, so an exception here
        ' reaches the caller instead of TB_Log.
        Dim tmpHTML As String = "<A name='anfang' class='alderix_gruppen_ueberschrift'>" & AllTypes(TypeID).PrintName & " - Gruppen Detailansicht</A><BR /><BR />" & vbCrLf
        tmpHTML = tmpHTML & AllLinksHTML(TypeID) & "<BR /><BR />" & vbCrLf
        ' AllGroupsHTML takes a Short; CType throws an OverflowException for ids above 32767.
        tmpHTML = tmpHTML & AllGroupsHTML(CType(GruppenID, Short)) & vbCrLf
        Try
            ' Only top-level team matches are selected. Their sub-matches are read by
            ' Create_TeamMatch through Matc_Parent_ID.
            Dim dt As DataTable = DBAbfrage("SELECT * FROM matches AS m WHERE m.Matc_Parent_ID=0 AND m.Matc_Grou_Id=" & GruppenID)
            For Each row As DataRow In dt.Rows
                ' Null team or winner ids are passed as 0, and Matc_ID is read without a null
                ' check.
                tmpHTML += Create_TeamMatch(row.Item("Matc_ID"), CheckNull(Of Integer)(row, "Matc_Play1_ID", 0), CheckNull(Of Integer)(row, "Matc_Play2_ID", 0), CheckNull(Of Integer)(row, "Matc_Winner_ID", 0))
            Next
            Dim onlineHTML = ReplaceCommonHTMLs(BaseHTML, "")
            onlineHTML = onlineHTML.Replace("%HTML_CONTENT%", tmpHTML)

            SaveHTML(My.Settings.Datenbankname.Replace("alderix_", ""), "group_" & GruppenID, HTMLConvert(onlineHTML), ".html")
        Catch ex As Exception
            TB_Log.Text += DateTime.Now & " - ABBRUCH bei Create Team Matches: " & ex.Message & vbCrLf
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Renders one team match as a table: one row per played sub-match, then a summary row with the
    ''' winner and the team's points. MatchId is the parent whose sub-matches are read, and Team1,
    ''' Team2 and Winner are passed to GetPlayerName with kind 4.
    ''' </summary>
    Private Function Create_TeamMatch(ByVal MatchId As Integer, ByVal Team1 As Integer, ByVal Team2 As Integer, ByVal Winner As Integer) As String
        Dim tmpHTML As String = ""
        Dim tmpSetResult As String
        ' Count the sub-matches won by each side; they appear as the final score in the summary
        ' row.
        Dim TeamSetsW1 As Short = 0, TeamSetsW2 As Short = 0
        Try
            tmpHTML = "<TABLE class='alderix_gruppen'>" & vbCrLf
            tmpHTML = tmpHTML & "<TR><TD class='alderix_gruppenname' colspan='7'>" & GetPlayerName(Team1, 4, False) & " gegen " & GetPlayerName(Team2, 4, False) & "</TD></TR>" & vbCrLf
            tmpHTML = tmpHTML & "<TR class='alderix_gruppenheader'><TH class='alderix_gh_platz'>#</TH><TH class='alderix_gh_platz'>Paarung</TH><TH class='alderix_gh_spieler'>Spieler 1</TH><TH class='alderix_gh_spieler'>Spieler 2</TH><TH class='alderix_gsr_einzelsaetze'>Einzelsätze</TH><TH class='alderix_gsr_saetze'>Sätze</TH><TH class='alderix_gsr_saetze'>Punkte</TH></TR>" & vbCrLf

            ' Sub-matches are linked to their team-system slot through Matc_TeSM_ID, which
            ' supplies the round, the pairing labels and the kind used for player names. Ordering
            ' by TeSM_Round lists them in play order.
            Dim dt2 As DataTable = DBAbfrage("SELECT * FROM matches AS m, teamsystem as ts, teamsystemmatches AS tsm WHERE m.Matc_TeSM_ID=tsm.TeSM_ID AND tsm.TeSM_TeSy_ID=ts.TeSy_ID AND m.Matc_Parent_ID=" & MatchId & " ORDER BY tsm.TeSM_Round ASC")
            For Each row2 As DataRow In dt2.Rows
                ' The set counts decide one point per sub-match. Example: 3:1 gives "1 : 0" and
                ' adds to TeamSetsW1, while equal counts give a blank cell and no point.
                If row2.Item("Matc_Sets1") > row2.Item("Matc_Sets2") Then
                    tmpSetResult = "1 : 0"
                    TeamSetsW1 += 1
                ElseIf row2.Item("Matc_Sets1") < row2.Item("Matc_Sets2") Then
                    tmpSetResult = "0 : 1"
                    TeamSetsW2 += 1
                Else
                    tmpSetResult = "&nbsp;"
                End If
                ' The first sub-match without a raw result ends the list, so later rounds are not
                ' shown even if they have results. The tally above has already been updated for
                ' that row.
                If CheckNull(Of String)(row2, "Matc_ResultRaw", "") <> "" Then
                    tmpHTML += "<TR><TD>" & row2.Item("TeSM_Round") & "</TD><TD>" & row2.Item("TeSM_Play1") & " - " & row2.Item("TeSM_Play2") & "</TD><TD>" & GetPlayerName(row2.Item("Matc_Play1_ID"), row2.Item("TeSM_Kind"), False) & "</TD><TD>" & GetPlayerName(row2.Item("Matc_Play2_ID"), row2.Item("TeSM_Kind"), False) & "</TD><TD>" & row2.Item("Matc_ResultRaw").Replace("=", ":").Replace(",", " | ") & "</TD><TD>" & CheckNull(Of String)(row2, "Matc_Result", "0 : 0") & "</TD><TD>" & tmpSetResult & "</TD></TR>" & vbCrLf
                Else
                    Exit For
                End If
            Next
            ' Example: sub-matches won 3:1, 2:3 and 3:0 give a summary of "2 : 1".
            tmpHTML = tmpHTML & "<TR><TD>&nbsp;</TD><TD>&nbsp;</TD><TD colspan=4>Sieger: " & GetPlayerName(Winner, 4, False) & "</TD><TD>" & TeamSetsW1 & " : " & TeamSetsW2 & "</TD></TR>" & vbCrLf
            tmpHTML = tmpHTML & "</TABLE><BR />" & vbCrLf

            Return tmpHTML
        Catch ex As Exception
            TB_Log.Text += DateTime.Now & " - ABBRUCH bei Create Team Match: " & ex.Message & vbCrLf
            ' Returns the HTML built so far, which may end inside an open table.
            Return tmpHTML
        Finally
        End Try
    End Function

End Class
