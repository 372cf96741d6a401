' Builds and saves the static HTML page for one knockout bracket of a competition type. Create_KO
' reads the top-level matches of the main bracket (group 999) or the consolation bracket (group
' 1000). It then picks or generates an HTML template that holds %nr.1%, %nr.2% and %nr%
' placeholders, and fills them with player names, winner highlighting, results or schedule text
' and placement labels. For team events (Kind 4) it also writes a separate detail page per match,
' and the bracket's result links point to those pages. Leftover placeholders are blanked before
' the page is wrapped in the shared base layout and saved, and errors are only written to TB_Log.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Data.OleDb
Imports System.Net.Mail
Imports WinSCP
Imports System.Web
Imports System.Text.Encoding
Imports System.Drawing.Bitmap
Imports System.Drawing.Drawing2D

Partial Public Class Main
    Inherits Form

    ''' <summary>
    ''' TypeID indexes AllTypes, which supplies the bracket size, system, kind and complete-KO flag.
    ''' Trostrunde is compared with KOCreateMode and is also used as a multiplier in placement
    ''' numbering. DritterPlatz = 1 selects third-place templates and fills %DRITTER%. A TeilKO
    ''' above zero chooses one 32-field slice of a 64 or 128 bracket.
    ''' </summary>
    Private Sub Create_KO(TypeID As Short, Optional Trostrunde As Short = 0, Optional DritterPlatz As Short = 0, Optional KomplettKO As Short = 0, Optional TeilKO As Short = 0)
        Dim CompleteHTML As String
        Dim sTitle As String = ""
        Dim i As Integer
        Dim cPlace As Integer = 0
        Dim cOffSet As Integer = 0
        Dim KOSize As Short
        Dim KOQuery As String
        Dim KOTable As DataTable
        Dim KOHTML As String

        Try
            'Feststellung welche KO-Phase wir erstellen
            If Trostrunde = KOCreateMode.Trost Then
                ' Only matches with Matc_Parent_ID = 0 are read. The consolation branch takes its
                ' size from TrostRundeSize instead of KOSize.
                KOQuery = "SELECT * FROM matches AS m WHERE m.Matc_Grou_ID=1000 AND m.Matc_Parent_ID=0 AND m.Matc_Type_ID = " & TypeID
                KOSize = AllTypes(TypeID).TrostRundeSize
            Else
                KOQuery = "SELECT * FROM matches AS m WHERE m.Matc_Grou_ID=999 AND m.Matc_Parent_ID=0 AND m.Matc_Type_ID = " & TypeID
                KOSize = AllTypes(TypeID).KOSize
            End If

            'Sonderbehandlung 16er KO inkl. Platz 1-3
            KOTable = DBAbfrage(KOQuery)

            'Spezielles KO Feld ersetzen
            If AllTypes(TypeID).Syst_ID = 5 Then
                ' Systems 5, 12 and 13 load fixed templates whatever KOSize is, and system 11 is
                ' generated by CreateFullKO with zero rounds, so these checks must come before the
                ' size-based ones.
                KOHTML = LoadHTML(Application.StartupPath & Path.DirectorySeparatorChar & "sources" & Path.DirectorySeparatorChar & "TOP48.htm")
            ElseIf AllTypes(TypeID).Syst_ID = 12 Then
                KOHTML = LoadHTML(Application.StartupPath & Path.DirectorySeparatorChar & "sources" & Path.DirectorySeparatorChar & "TOP24.htm")
            ElseIf AllTypes(TypeID).Syst_ID = 13 Then
                KOHTML = LoadHTML(Application.StartupPath & Path.DirectorySeparatorChar & "sources" & Path.DirectorySeparatorChar & "TOP32.htm")
            ElseIf AllTypes(TypeID).Syst_ID = 11 Then
                KOHTML = CreateFullKO(KOSize, AllTypes(TypeID).Syst_ID, 0)
            ElseIf KOSize <= 32 And KOSize <> 0 And AllTypes(TypeID).KomplettKO = 0 Then
                If DritterPlatz = 1 Then
                    ' Template files are named after the size, e.g. KOSize 16 loads "16er-KO.htm"
                    ' or "16er-KO_3rdPlace.htm".
                    KOHTML = LoadHTML(Application.StartupPath & Path.DirectorySeparatorChar & "sources" & Path.DirectorySeparatorChar & CStr(KOSize) & "er-KO_3rdPlace.htm")
                Else
                    KOHTML = LoadHTML(Application.StartupPath & Path.DirectorySeparatorChar & "sources" & Path.DirectorySeparatorChar & CStr(KOSize) & "er-KO.htm")
                End If

            ElseIf KOSize = 64 And AllTypes(TypeID).KomplettKO = 0 Then
                ' Without TeilKO, a 64-field bracket loads the file names shown here. With TeilKO
                ' it loads the 32-field template, and ChangeKOFields adapts it to the chosen
                ' slice.
                If DritterPlatz = 1 And TeilKO = 0 Then
                    KOHTML = LoadHTML(Application.StartupPath & Path.DirectorySeparatorChar & "sources" & Path.DirectorySeparatorChar & "2er-KO_3rdPlace.htm")
                ElseIf DritterPlatz <> 1 And TeilKO = 0 Then
                    KOHTML = LoadHTML(Application.StartupPath & Path.DirectorySeparatorChar & "sources" & Path.DirectorySeparatorChar & "2er-KO.htm")
                Else
                    KOHTML = LoadHTML(Application.StartupPath & Path.DirectorySeparatorChar & "sources" & Path.DirectorySeparatorChar & "32er-KO.htm")
                    KOHTML = ChangeKOFields(KOHTML, KOSize, TeilKO)
                End If
            ElseIf KOSize = 128 And AllTypes(TypeID).KomplettKO = 0 Then
                If DritterPlatz = 1 And TeilKO = 0 Then
                    KOHTML = LoadHTML(Application.StartupPath & Path.DirectorySeparatorChar & "sources" & Path.DirectorySeparatorChar & "4er-KO_3rdPlace.htm")
                ElseIf DritterPlatz <> 1 And TeilKO = 0 Then
                    KOHTML = LoadHTML(Application.StartupPath & Path.DirectorySeparatorChar & "sources" & Path.DirectorySeparatorChar & "4er-KO.htm")
                Else
                    KOHTML = LoadHTML(Application.StartupPath & Path.DirectorySeparatorChar & "sources" & Path.DirectorySeparatorChar & "32er-KO.htm")
                    KOHTML = ChangeKOFields(KOHTML, KOSize, TeilKO)
                End If
            ElseIf AllTypes(TypeID).KomplettKO = 1 And KOSize <> 0 Then
                ' Syst_ID -1 concatenates twelve separately generated brackets with zero rounds.
                ' Every other complete-KO system gets a single bracket with KORounds rounds.
                If AllTypes(TypeID).Syst_ID = -1 Then
                    KOHTML = ""
                    For i = 0 To 11
                        KOHTML = KOHTML & CreateFullKO(KOSize, AllTypes(TypeID).Syst_ID, 0)
                    Next
                Else
                    KOHTML = CreateFullKO(KOSize, AllTypes(TypeID).Syst_ID, AllTypes(TypeID).KORounds)
                End If
            Else
                ' Any other combination, such as KOSize 0 or a size of 48 without complete KO,
                ' logs the abort and returns before anything is saved.
                TB_Log.Text = TB_Log.Text & DateTime.Now & "Abbruch bei KO-Feld Erstellung" & vbNewLine
                Exit Sub
            End If

            If AllTypes(TypeID).Syst_ID = 5 And Trostrunde = KOCreateMode.normal Then
                sTitle = AllTypes(TypeID).PrintName & " - TOP48 / Platzierungsrunde 1-24"
            ElseIf AllTypes(TypeID).Syst_ID = 5 And Trostrunde = KOCreateMode.Trost Then
                sTitle = AllTypes(TypeID).PrintName & " - TOP48 / Platzierungsrunde 25-48"
            ElseIf AllTypes(TypeID).Syst_ID = 11 Then
                sTitle = AllTypes(TypeID).PrintName & " - TOP48 / Platzierungsrunde (12 x 4er-KO)"
            ElseIf AllTypes(TypeID).Syst_ID = 12 Then
                sTitle = AllTypes(TypeID).PrintName & " - TOP24 / Platzierungsrunde"
            ElseIf AllTypes(TypeID).Syst_ID = 13 Then
                sTitle = AllTypes(TypeID).PrintName & " - TOP32 / Platzierungsrunde"
            Else
                ' The generic title is built from size, bracket kind and either the complete-KO
                ' mark or the field range.
                sTitle = AllTypes(TypeID).PrintName & " - " & KOSize & "er KO-System"
                If Trostrunde = KOCreateMode.Trost Then
                    sTitle = sTitle & " / Trostrunde"
                Else
                    sTitle = sTitle & " / Hauptrunde"
                End If
                If AllTypes(TypeID).KomplettKO = 1 Then
                    sTitle = sTitle & " (Komplett KO)"
                ElseIf TeilKO > 0 Then
                    ' Each slice covers 32 fields, e.g. TeilKO 2 gives FieldEnd 64 and FieldStart
                    ' 33, so the title reads "(Felder 33-64)".
                    Dim FieldEnd As Integer = 32 * (TeilKO)
                    Dim FieldStart As Integer = FieldEnd - 31
                    sTitle = sTitle & " (Felder " & FieldStart & "-" & FieldEnd & ")"
                End If
            End If

            ' A closing span tag, spacing and the type's link block are appended after the title
            ' text.
            KOHTML = KOHTML.Replace("%HTML_KO_TITLE%", sTitle & "</span><br /><br >" & AllLinksHTML(TypeID))

            'Lesen und Verarbeiten des Index-Files
            For Each MatchLine As DataRow In KOTable.Rows

                'Halbfinal und Finale Gewinner eintragen
                If MatchLine("Matc_Winner_ID") <> 0 Then
                    'Falls es sich beim Sieger um 'FREI' handel käme es zu einem Absturz -> Abbruch
                    If MatchLine("Matc_Winner_ID") < 1000000 And AllTypes(TypeID).Kind = 4 Then
                        Continue For
                    Else
                        If MatchLine("Matc_Play1_ID") = MatchLine("Matc_Winner_ID") Then
                            ' The placeholder is wrapped rather than replaced, so the name
                            ' inserted in the player step below lands inside the winner span. This
                            ' step must therefore run before the name replacement. String.Replace
                            ' changes every occurrence of the placeholder.
                            KOHTML = KOHTML.Replace("%" & MatchLine("Matc_Nr") & ".1%", "<span class='alderix_kowinner'>%" & MatchLine("Matc_Nr") & ".1%</span>")
                        ElseIf MatchLine("Matc_Play2_ID") = MatchLine("Matc_Winner_ID") Then
                            KOHTML = KOHTML.Replace("%" & MatchLine("Matc_Nr") & ".2%", "<span class='alderix_kowinner'>%" & MatchLine("Matc_Nr") & ".2%</span>")
                        End If
                    End If
                End If

                ' Matches flagged as hidden skip names and results and are filled with dashes in
                ' the Else branch.
                If MatchLine("Matc_Hidden") <> 1 Then

                    'Spieler 1 einfügen
                    If MatchLine("Matc_Play1_ID") = 0 Then
                        ' An empty slot in TOP24 or TOP32 shows a text from GetTOP24ErText or
                        ' GetTOP32ErText, looked up by a key such as "33.1". Other systems show
                        ' "-".
                        If AllTypes(TypeID).Syst_ID = 12 Then
                            KOHTML = KOHTML.Replace("%" & MatchLine("Matc_Nr") & ".1%", GetTOP24ErText(MatchLine("Matc_Nr") & ".1"))
                        ElseIf AllTypes(TypeID).Syst_ID = 13 Then
                            KOHTML = KOHTML.Replace("%" & MatchLine("Matc_Nr") & ".1%", GetTOP32ErText(MatchLine("Matc_Nr") & ".1"))
                        Else
                            KOHTML = KOHTML.Replace("%" & MatchLine("Matc_Nr") & ".1%", "-")
                        End If
                    Else
                        'Falls es sich beim Sieger um 'FREI' handel käme es zu einem Absturz -> Abbruch
                        If MatchLine("Matc_Play1_ID") < 1000000 And AllTypes(TypeID).Kind = 4 Then
                            ' Leaving the row here also skips player 2, the result and the
                            ' placements for this match. Its remaining placeholders are turned
                            ' into "-" or "&nbsp;" by the regex cleanup after the loop.
                            Continue For
                        Else
                            KOHTML = KOHTML.Replace("%" & MatchLine("Matc_Nr") & ".1%", GetPlayerName(MatchLine("Matc_Play1_ID"), AllTypes(TypeID).Kind, False))
                        End If
                    End If

                    'Spieler 2 einfügen
                    If MatchLine("Matc_Play2_ID") = 0 Then
                        If AllTypes(TypeID).Syst_ID = 12 Then
                            KOHTML = KOHTML.Replace("%" & MatchLine("Matc_Nr") & ".2%", GetTOP24ErText(MatchLine("Matc_Nr") & ".2"))
                        ElseIf AllTypes(TypeID).Syst_ID = 13 Then
                            KOHTML = KOHTML.Replace("%" & MatchLine("Matc_Nr") & ".2%", GetTOP32ErText(MatchLine("Matc_Nr") & ".2"))
                        Else
                            KOHTML = KOHTML.Replace("%" & MatchLine("Matc_Nr") & ".2%", "-")
                        End If
                    Else
                        'Falls es sich beim Sieger um 'FREI' handel käme es zu einem Absturz -> Abbruch
                        If MatchLine("Matc_Play2_ID") < 1000000 And AllTypes(TypeID).Kind = 4 Then
                            Continue For
                        Else
                            KOHTML = KOHTML.Replace("%" & MatchLine("Matc_Nr") & ".2%", GetPlayerName(MatchLine("Matc_Play2_ID"), AllTypes(TypeID).Kind, False))
                        End If
                    End If

                    'Ergebnis einfügen
                    If MatchLine("Matc_Winner_ID") <> 0 Then
                        'Falls es sich beim Sieger um 'FREI' handel käme es zu einem Absturz -> Abbruch
                        If MatchLine("Matc_Winner_ID") < 1000000 And AllTypes(TypeID).Kind = 4 Then
                            Continue For
                            'Bei Mehrkampf (Kind=4) Ergebnis einfügen
                        ElseIf AllTypes(TypeID).Kind = 4 Then
                            ' For team events the result shows the two team totals and links to
                            ' that match's detail page, which is written a few lines below under
                            ' the same name.
                            KOHTML = KOHTML.Replace("%" & MatchLine("Matc_Nr") & "%", "<A HREF='./match_" & MatchLine("Matc_ID") & ".html' class='alderix_ko_ergebnisse'>" & MatchLine("matc_resultteam1") & " : " & MatchLine("matc_resultteam2") & "</A>")
                        Else
                            ' The tooltip lists the raw set scores one per line, e.g. a
                            ' Matc_ResultRAW of "11=9,11=7" becomes "11 : 9" and "11 : 7" on two
                            ' lines, while the cell shows Matc_Result.
                            KOHTML = KOHTML.Replace("%" & MatchLine("Matc_Nr") & "%", "<SPAN class='alderix_ko_ergebnisse' title='" & MatchLine("Matc_ResultRAW").Replace(",", vbCrLf).Replace("=", " : ") & "'>" & MatchLine("Matc_Result") & "</SPAN>")
                        End If

                        'Prüfen ob bei Kind 4 + != 0 und Zeitplanung
                        If AllTypes(TypeID).Kind = 4 Then
                            ' The detail page uses the base layout with no extra head markup. It
                            ' is saved as match_<Matc_ID>.html, the file the result link points
                            ' to, in the folder named after the database with "alderix_" removed.
                            CompleteHTML = ReplaceCommonHTMLs(BaseHTML, "")
                            CompleteHTML = CompleteHTML.Replace("%HTML_CONTENT%", "<span class='alderix_gruppen_ueberschrift'>" & sTitle & " - Einzelergebnis</span><br /><br >" & AllLinksHTML(TypeID) & "<br />" & Create_TeamMatch(MatchLine("Matc_ID"), MatchLine("Matc_Play1_ID"), MatchLine("Matc_Play2_ID"), MatchLine("Matc_Winner_ID")))
                            SaveHTML(My.Settings.Datenbankname.Replace("alderix_", ""), "match_" & MatchLine("Matc_ID"), HTMLConvert(CompleteHTML), ".html")
                        End If
                    ElseIf MatchLine("Matc_Winner_ID") = 0 And AllTypes(TypeID).Kind = 4 And (CheckNull(Of Integer)(MatchLine, "matc_resultteam1", 0) <> 0 Or CheckNull(Of Integer)(MatchLine, "matc_resultteam2", 0) <> 0) Then
                        ' A team match without a winner but with any nonzero team score is treated
                        ' as in progress. It gets the same link and detail page, and null scores
                        ' count as 0 through CheckNull.
                        KOHTML = KOHTML.Replace("%" & MatchLine("Matc_Nr") & "%", "<A HREF='./match_" & MatchLine("Matc_ID") & ".html' class='alderix_ko_ergebnisse'>" & MatchLine("matc_resultteam1") & " : " & MatchLine("matc_resultteam2") & "</A>")
                        CompleteHTML = ReplaceCommonHTMLs(BaseHTML, "")
                        CompleteHTML = CompleteHTML.Replace("%HTML_CONTENT%", "<span class='alderix_gruppen_ueberschrift'>" & sTitle & " - Einzelergebnis</span><br /><br >" & AllLinksHTML(TypeID) & "<br />" & Create_TeamMatch(MatchLine("Matc_ID"), MatchLine("Matc_Play1_ID"), MatchLine("Matc_Play2_ID"), MatchLine("Matc_Winner_ID")))
                        SaveHTML(My.Settings.Datenbankname.Replace("alderix_", ""), "match_" & MatchLine("Matc_ID"), HTMLConvert(CompleteHTML), ".html")
                    Else
                        ' Unplayed matches show their schedule from Create_KOZeitplan when the
                        ' schedule checkbox is ticked; otherwise the result cell becomes a
                        ' non-breaking space.
                        If CB_Zeitplan.Checked = True Then KOHTML = KOHTML.Replace("%" & MatchLine("Matc_Nr") & "%", Create_KOZeitplan(MatchLine("Matc_ID"))) Else KOHTML = KOHTML.Replace("%" & MatchLine("Matc_Nr") & "%", "&nbsp;")
                        KOHTML = KOHTML.Replace("%" & MatchLine("Matc_Nr") & "%", "&nbsp;")
                    End If
                Else
                    ' Hidden matches show dashes for both players and "nicht ausgespielt" as the
                    ' result.
                    KOHTML = KOHTML.Replace("%" & MatchLine("Matc_Nr") & ".1%", "-")
                    KOHTML = KOHTML.Replace("%" & MatchLine("Matc_Nr") & ".2%", "-")
                    KOHTML = KOHTML.Replace("%" & MatchLine("Matc_Nr") & "%", "nicht ausgespielt")
                End If

                'Trostrunden Platzierungen einfügen
                If AllTypes(TypeID).Syst_ID = 5 Or AllTypes(TypeID).Syst_ID = 12 Or AllTypes(TypeID).Syst_ID = 13 Then
                    'Nummerierung der Spieler
                    If AllTypes(TypeID).Syst_ID = 5 Then
                        ' TOP48 numbers placements downwards from match 48, e.g. match 48 gives
                        ' cPlace 1 and match 47 gives cPlace 3. Only matches above 36 carry #nr.x#
                        ' placement markers.
                        cPlace = (48 - MatchLine("Matc_Nr")) * 2 + 1
                        cOffSet = 36
                    End If
                    If AllTypes(TypeID).Syst_ID = 12 Then
                        ' TOP24 counts upwards from match 33, e.g. match 33 gives cPlace 1 and
                        ' match 36 gives cPlace 7. Only matches above 32 are labelled.
                        cPlace = (MatchLine("Matc_Nr") - 33) * 2 + 1
                        cOffSet = 32
                    End If
                    If AllTypes(TypeID).Syst_ID = 13 Then
                        ' TOP32 counts upwards from match 45, e.g. match 45 gives cPlace 1 and
                        ' match 46 gives cPlace 3. Only matches above 44 are labelled.
                        cPlace = (MatchLine("Matc_Nr") - 45) * 2 + 1
                        cOffSet = 44
                    End If
                    'TOP24 Specs
                    If MatchLine("Matc_Nr") > cOffSet And MatchLine("Matc_Winner_ID") <> 0 Then
                        If MatchLine("Matc_Winner_ID") = MatchLine("Matc_Play1_ID") Then
                            ' The winner gets the odd place cPlace and the loser cPlace + 1. Both
                            ' are shifted by 24 times Trostrunde, e.g. a Trostrunde value of 1
                            ' turns places 3 and 4 into 27 and 28.
                            KOHTML = KOHTML.Replace("#" & MatchLine("Matc_Nr") & ".1#", (cPlace + 24 * Trostrunde) & ".")
                            KOHTML = KOHTML.Replace("#" & MatchLine("Matc_Nr") & ".2#", (cPlace + 1 + 24 * Trostrunde) & ".")
                        Else
                            KOHTML = KOHTML.Replace("#" & MatchLine("Matc_Nr") & ".2#", (cPlace + 24 * Trostrunde) & ".")
                            KOHTML = KOHTML.Replace("#" & MatchLine("Matc_Nr") & ".1#", (cPlace + 1 + 24 * Trostrunde) & ".")
                        End If
                    ElseIf MatchLine("Matc_Nr") > cOffSet And MatchLine("Matc_Winner_ID") = 0 Then
                        ' Placement matches without a winner show "-" in both placement markers.
                        KOHTML = KOHTML.Replace("#" & MatchLine("Matc_Nr") & ".1#", "-")
                        KOHTML = KOHTML.Replace("#" & MatchLine("Matc_Nr") & ".2#", "-")
                    End If
                ElseIf AllTypes(TypeID).KomplettKO = 0 And AllTypes(TypeID).Syst_ID <> 11 Then
                    'Einfügen Gesamtgruppensieger und 3. Platz
                    If MatchLine("Matc_Nr") = 1001 And MatchLine("Matc_Winner_ID") <> 0 Then KOHTML = KOHTML.Replace("%WINNER%", "<span class='alderix_kowinner'>" & GetPlayerName(MatchLine("Matc_Winner_ID"), AllTypes(TypeID).Kind, False) & "</span>") Else If MatchLine("Matc_Nr") = 1001 And MatchLine("Matc_Winner_ID") = 0 Then KOHTML = KOHTML.Replace("%WINNER%", "-")
                    ' Match 1001 fills %WINNER% in the statement above. Match 50001 is the
                    ' third-place match and fills %DRITTER% only when DritterPlatz is 1.
                    If DritterPlatz = 1 Then
                        If MatchLine("Matc_Nr") = 50001 And MatchLine("Matc_Winner_ID") <> 0 Then KOHTML = KOHTML.Replace("%DRITTER%", GetPlayerName(MatchLine("Matc_Winner_ID"), AllTypes(TypeID).Kind, False)) Else If MatchLine("Matc_Nr") = 50001 And MatchLine("Matc_Winner_ID") = 0 Then KOHTML = KOHTML.Replace("%DRITTER%", "-")
                    End If
                Else
                    'Einfügen 1. und 2. Platz in allen KO-Systemen
                    If MatchLine("Matc_Nr") < 2000 And MatchLine("Matc_Winner_ID") <> 0 Then
                        ' In complete-KO and system 11 brackets, each match numbered from 1001
                        ' decides two adjacent places. For example, match 1001 gives places 1 and
                        ' 2, and match 1003 gives cPlace 5, so places 5 and 6.
                        cPlace = (MatchLine("Matc_Nr") - 1000) * 2 - 1
                        KOHTML = KOHTML.Replace("%PLACE" & cPlace & "%", GetPlayerName(MatchLine("Matc_Winner_ID"), AllTypes(TypeID).Kind, False))
                        If MatchLine("Matc_Winner_ID") = MatchLine("Matc_Play2_ID") Then
                            ' The loser is whichever player is not the winner and takes the even
                            ' place cPlace + 1.
                            KOHTML = KOHTML.Replace("%PLACE" & (cPlace + 1) & "%", GetPlayerName(MatchLine("Matc_Play1_ID"), AllTypes(TypeID).Kind, False))
                        Else
                            KOHTML = KOHTML.Replace("%PLACE" & (cPlace + 1) & "%", GetPlayerName(MatchLine("Matc_Play2_ID"), AllTypes(TypeID).Kind, False))
                        End If
                    ElseIf MatchLine("Matc_Nr") < 2000 And MatchLine("Matc_Winner_ID") = 0 Then
                        cPlace = (MatchLine("Matc_Nr") - 1000) * 2 - 1
                        ' Without a winner, both places of that pair show "-".
                        KOHTML = KOHTML.Replace("%PLACE" & cPlace & "%", "-")
                        KOHTML = KOHTML.Replace("%PLACE" & (cPlace + 1) & "%", "-")
                    End If
                End If

                'Platzierungen ins HTML übernehmen
            Next

            'Setzen übriger Controller auf leeres Feld und Abrunden des Create KO Feldes
            KOHTML = Regex.Replace(KOHTML, "%\d+\.\d%", "-")
            ' Player slots (%nr.d%) are cleared before result slots (%nr%). %PLACE..% markers
            ' contain letters, so neither digit pattern touches them, and they get their own pass.
            KOHTML = Regex.Replace(KOHTML, "%\d+%", "&nbsp;")
            KOHTML = Regex.Replace(KOHTML, "%PLACE\d+%", "-")

            Dim CopyHTML As String = ""
            ' jQuery is loaded from the public Google CDN together with a local tooltip script and
            ' stylesheet. This markup is passed to ReplaceCommonHTMLs along with the
            ' bracket-specific stylesheet.
            Dim JasCode As String = vbCrLf & "<script src='https://ajax.googleapis.com/ajax/libs/jquery/3.3.1/jquery.min.js'></script>" & vbCrLf & "<script type='text/javascript' language='javascript' src='./tooltip.js'></script>" & vbCrLf & "<link rel='stylesheet' href='./tooltip.css' />" & vbCrLf
            If AllTypes(TypeID).Syst_ID = 5 Then
                'TOP48 HTML mit CSS Datei erstellen
                CopyHTML = ReplaceCommonHTMLs(BaseHTML, JasCode & "<link rel='stylesheet' href='./alderix-top48.css' />")
            ElseIf AllTypes(TypeID).Syst_ID = 12 Or AllTypes(TypeID).Syst_ID = 13 Then
                'TOP24 HTML mit CSS Datei erstellen
                CopyHTML = ReplaceCommonHTMLs(BaseHTML, JasCode & "<link rel='stylesheet' href='./alderix-top24.css' />")
            Else
                'KO Tabellen mit CSS-Datei erstellen
                CopyHTML = ReplaceCommonHTMLs(BaseHTML, JasCode & "<link rel='stylesheet' href='./alderix-ko.css' />")
            End If

            ' The filled bracket becomes the page content of the shared base layout.
            CopyHTML = CopyHTML.Replace("%HTML_CONTENT%", KOHTML)

            ' The file name combines type, slice and bracket mode, e.g. ko_type_7_0_0.html for the
            ' main bracket of type 7 without a slice. Each combination therefore gets its own
            ' file.
            SaveHTML(My.Settings.Datenbankname.Replace("alderix_", ""), "ko_type_" & TypeID & "_" & TeilKO & "_" & Trostrunde, HTMLConvert(CopyHTML), ".html")

        Catch ex As Exception
            ' Any exception only appends its message to the log. The bracket page is not saved in
            ' that case, although match detail pages written earlier in the loop stay on disk.
            TB_Log.Text = TB_Log.Text & DateTime.Now & " - ABBRUCH bei Create KO Field: " & ex.Message & vbNewLine
        Finally
        End Try
    End Sub

End Class
