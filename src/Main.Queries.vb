' Loads tournament reference data from the database into the form's shared dictionaries and
' strings, and renders player lists as HTML table rows. Each Grab_ function runs one query through
' DBAbfrage, clears its target collection, refills it row by row, and on any exception appends a
' timestamped message to TB_Log and returns False instead of throwing. Grab_Type needs AllKindes
' filled first, because grouped navigation looks up kind names, and it calls checkKOSize for some
' tournament systems. GetPlayerPerType and GetPlayerPerTeam read AllPlayers and AllClubs, so those
' must be loaded before they run. The four settings getters each read one key/value row and return
' an empty string when it cannot be read.
Imports System.IO
Imports System.Data.SqlClient
Imports WinSCP

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Elements from Class"

    ''' <summary>
    ''' Maps Kind_ID to Kind_Name. A duplicate Kind_ID makes Dictionary.Add throw, so the function
    ''' returns False and leaves AllKindes only partly filled.
    ''' </summary>
    Private Function Grab_Kindes() As Boolean
        ' In dieser Function wird die Tabelle kind ausgelesen --> ergibt Daten über die verschiedene Klassen wie z.B. Damen, Herren, ... 
        Try
            Dim DT As DataTable = DBAbfrage("SELECT * FROM kind")
            'Hier wird das Kind_ID als Key und der Kindesname (Kind_Name) als Value im Dictionary abgespeichert 
            AllKindes.Clear()
            For Each DR As DataRow In DT.Rows
                ' A Kind_ID that is not numeric or does not fit in a Short throws here and ends
                ' the whole load.
                AllKindes.Add(CType(DR("Kind_ID"), Short), CStr(DR("Kind_Name")))
            Next
            Return True
        Catch ex As Exception
            TB_Log.Text &= Date.Now & " - ABBRUCH bei GrabKindes: " & ex.Message & vbNewLine
            Return False
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Maps MaTy_ID to its name. A NULL MaTy_Name is stored as an empty string rather than failing
    ''' the row.
    ''' </summary>
    Private Function Grab_MatchTypes() As Boolean
        ' In dieser Function wird die Tabelle matchtype ausgelesen
        Try
            Dim DT As DataTable = DBAbfrage("SELECT * FROM matchtype")
            'Hier wird das MaTy_ID als Key und der Name (MaTy_Name) als Value im Dictionary abgespeichert 
            AllMatchTypes.Clear()
            For Each DR As DataRow In DT.Rows
                AllMatchTypes.Add(CType(DR("MaTy_ID"), Short), CheckNull(Of String)(DR, "MaTy_Name", ""))
            Next
            Return True
        Catch ex As Exception
            TB_Log.Text &= Date.Now & " - ABBRUCH bei GrabMatchTypes: " & ex.Message & vbNewLine
            Return False
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Fills AllTables keyed by Tabl_Id. As in the other loaders, a duplicate key aborts the loop
    ''' and returns False.
    ''' </summary>
    Private Function Grab_Tables() As Boolean
        ' In dieser Function wird die Tabelle Tabellen ausgelesen --> ergibt ein Dictionary mit allen Tabellen
        Dim Table As New Table
        Try
            Dim DT As DataTable = DBAbfrage("SELECT * FROM tables")
            'Hier wird das Tabl_Id als Key und die Tabelle als Value im Dictionary abgespeichert 
            AllTables.Clear()
            For Each DR As DataRow In DT.Rows
                Table.Id = CType(DR("Tabl_Id"), Short)
                Table.Name = CStr(DR("Tabl_Name"))
                AllTables.Add(Table.Id, Table)
            Next
            Return True
        Catch ex As Exception
            TB_Log.Text &= Date.Now & " - ABBRUCH bei GrabTables: " & ex.Message & vbNewLine
            Return False
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Rebuilds AllTypes and the navigation markup HTML_CLASSES in one pass, so both always follow
    ''' the same sort order and the same played-matches filter.
    ''' </summary>
    Public Function Grab_Type() As Boolean
        ' In dieser Function wird die Tabelle Type ausgelesen --> Klassen (Herren, Damen)
        ' Hier wird auch die Navigation für die Html-Dateien erstellt
        Dim _Type As New Type
        ' Counts the cells in the current navigation table row for the horizontal layout. It
        ' starts at 1 and is compared against the per-row setting after each cell.
        Dim SelNr As Integer = 1
        ' Holds the kind whose group header was written last. It starts at 0, so the first type
        ' whose Kind is not 0 triggers a header.
        Dim SelPointer As Integer = 0
        Try
            Dim DT As DataTable
            Dim sql As String
            ' There are three orders: grouped by kind and then by print name, by print name only,
            ' or the database's own order when neither radio button is checked.
            If RB_TypeSort_GroupSort.Checked Then
                sql = "SELECT * FROM type ORDER BY Type_Kind ASC, Type_PrintName ASC"
            ElseIf RB_TypeSort_Sort.Checked Then
                sql = "SELECT * FROM type ORDER BY Type_PrintName ASC"
            Else
                sql = "SELECT * FROM type"
            End If
            DT = DBAbfrage(sql)
            'Hier werden die einzelnen DataRows in einen Type umgewandelt und in einem Dictionary abgelegt 
            'Key=Type.ID --> Value=Type
            'Zudem wird hier auch gleich das Navigationes-HTML für die äußere Spalte erstellt

            AllTypes.Clear()
            HTML_CLASSES = ""
            For Each DR As DataRow In DT.Rows
                ' check if Type has played matches
                If CB_only_played_types.Checked Then
                    ' LIMIT 1 turns this into an existence test. Types without any match are
                    ' skipped entirely: they get neither an AllTypes entry nor a navigation link.
                    Dim DT_Match As DataTable = DBAbfrage("SELECT * FROM matches WHERE Matc_Type_ID=" & DR("Type_Id") & " LIMIT 1")
                    If DT_Match.Rows.Count = 0 Then
                        Continue For
                    End If
                End If
                _Type.Id = CType(DR("Type_Id"), Short)
                _Type.Kind = CType(DR("Type_Kind"), Short)
                _Type.KOSize = CheckNull(Of Integer)(DR, "Type_KOSize", 0)
                _Type.Active = CType(DR("Type_Active"), Short)
                _Type.Name = CType(DR("Type_Name"), String)
                _Type.PrintName = CheckNull(Of String)(DR, "Type_PrintName", _Type.Name) ' CheckNull returns _Type.Name if Type_PrintName is empty
                _Type.Sex = CType(DR("Type_Sex"), String)
                _Type.DritterPlatz = CType(DR("Type_DritterPlatz"), Short)
                _Type.Trostrunde = CType(DR("Type_Trostrunde"), Short)
                _Type.KomplettKO = CType(DR("Type_KomplettKO"), Short)
                _Type.Syst_ID = CType(DR("Type_Syst_ID"), Short)
                ' Type_KORounds may be absent from the table, so it is read only when the column
                ' exists. Reading a missing column would throw and abort the whole load.
                If DT.Columns.Contains("Type_KORounds") Then
                    _Type.KORounds = CheckNull(Of Integer)(DR, "Type_KORounds", 0)
                End If


                'System Poule/KO needs some special treatment in terms of KOSize
                If _Type.Syst_ID = 5 Or _Type.Syst_ID = 12 Then
                    ' For systems 5 and 12, the stored Type_KOSize is always replaced by the size
                    ' derived from the match tree.
                    _Type.KOSize = checkKOSize(_Type.Id)
                ElseIf _Type.KOSize = 0 And (_Type.Syst_ID = 0 Or _Type.Syst_ID = 3 Or _Type.Syst_ID = 6) Then
                    ' For systems 0, 3 and 6, the match tree is consulted only when no KO size is
                    ' stored. A stored non-zero value wins.
                    _Type.KOSize = checkKOSize(_Type.Id)
                End If


                ' An unset consolation size falls back to the main KO size, e.g. KOSize 16 with
                ' Type_TrostRundeSize 0 gives 16. Without a consolation round the size is forced
                ' to 0.
                If _Type.Trostrunde = 1 Then
                    _Type.TrostRundeSize = CheckNull(Of Integer)(DR, "Type_TrostRundeSize", 0)
                    If _Type.TrostRundeSize = 0 Then _Type.TrostRundeSize = _Type.KOSize
                Else
                    _Type.TrostRundeSize = 0
                End If

                ' A duplicate Type_Id throws here, and Grab_Type returns False with the navigation
                ' only partly built.
                AllTypes.Add(_Type.Id, _Type)

                ' "links" produces a vertical list with optional kind headers. Any other value
                ' produces table cells wrapped into rows.
                If My.Settings.NavLage = "links" Then
                    ' Headers are written only in grouped sort. There, rows arrive ordered by
                    ' Type_Kind, so each kind gets exactly one header. A kind missing from
                    ' AllKindes raises KeyNotFoundException and fails the whole function.
                    If Not SelPointer = _Type.Kind And RB_TypeSort_GroupSort.Checked Then
                        HTML_CLASSES &= "</ul>" & vbNewLine
                        HTML_CLASSES &= "<SPAN class='alderix_nav_group'>" & System.Net.WebUtility.HtmlEncode(AllKindes(_Type.Kind)) & "</SPAN>" & vbNewLine
                        HTML_CLASSES &= "<ul class=""nav_bar_classes"">" & vbNewLine
                        SelPointer = _Type.Kind
                    End If
                    If RB_TypeSort_GroupSort.Checked Then
                        ' ShortNavi is applied only to grouped-mode link texts. The other layouts
                        ' use the full encoded print name.
                        HTML_CLASSES &= "<li><a href='./type_" & _Type.Id & ".html' class='alderix_nav_link'>" & ShortNavi(System.Net.WebUtility.HtmlEncode(_Type.PrintName)) & "</a></li>" & vbNewLine
                    Else
                        HTML_CLASSES &= "<li><a href='./type_" & _Type.Id & ".html' class='alderix_nav_link'>" & System.Net.WebUtility.HtmlEncode(_Type.PrintName) & "</a></li>" & vbNewLine
                    End If
                Else
                    HTML_CLASSES &= "<td><a href='./type_" & _Type.Id & ".html' class='alderix_nav_link'>" & System.Net.WebUtility.HtmlEncode(_Type.PrintName) & "</a></td>"
                    SelNr = SelNr + 1
                    ' The combo box text is converted to a number for the comparison, and
                    ' non-numeric text throws. With 4 per row: SelNr goes 2, 3, 4, 5 after the
                    ' four cells, 5 > 4 closes the row, and SelNr resets to 1.
                    If SelNr > CB_AnzKlassenProReihe.Text Then
                        HTML_CLASSES &= "</TR><TR>"
                        SelNr = 1
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            TB_Log.Text &= Date.Now & " - ABBRUCH bei GrabTypes: " & ex.Message & vbNewLine
            Return False
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Reads every tournament row with a non-empty name. When several match, the last row's name
    ''' and Tour_Verband win. A non-blank TB_Turniername then overrides the database name.
    ''' </summary>
    Private Function Grab_CommonData() As Boolean
        ' In dieser Function wird die Tabelle Tournament ausgelesen --> Name vom Event
        Try
            Dim DT As DataTable = DBAbfrage("SELECT * FROM tournament AS t WHERE t.Tour_Name<>''")
            For Each DR As DataRow In DT.Rows
                HTML_TITLE = CType(DR("Tour_Name"), String) 'Name vom Event
                ' A NULL Tour_Verband is treated as 0.
                IsVerbandsturnier = CheckNull(Of Integer)(DR, "Tour_Verband", 0)
            Next
            ' if program setting for Tournamentname is not empty, use that value instead of DB
            If TB_Turniername.Text.Trim <> "" Then
                HTML_TITLE = TB_Turniername.Text.Trim
            End If
            Return True
        Catch ex As Exception
            TB_Log.Text &= Date.Now & " - ABBRUCH bei GrabCommonDATA: " & ex.Message & vbNewLine
            Return False
        Finally

        End Try
    End Function

    ''' <summary>
    ''' PlayersPerGroup is cleared before the Try, so it is empty rather than stale if the query
    ''' fails.
    ''' </summary>
    Private Function Grab_PlayerperGroup() As Boolean
        ' In dieser Function wird die Tabelle playerpergroup ausgelesen --> so kann die maximale Anzahl der Spieler in einer Gruppe ermittelt werden
        ' Zur Errechnung der mit Sternen versehenen Plätze
        PlayersPerGroup.Clear()
        Try
            ' The inner join with GROUP BY yields one row per group that has at least one player.
            ' Groups with no players get no entry at all.
            Dim DT As DataTable = DBAbfrage("SELECT *, COUNT(*) as Counter FROM groups AS g, playerpergroup AS ppg WHERE g.Grou_ID=ppg.PPGr_Grou_ID GROUP BY g.Grou_ID")
            For Each DR As DataRow In DT.Rows
                PlayersPerGroup.Add(CType(DR("Grou_ID"), Short), CType(DR("Counter"), Short))
            Next
            Return True
        Catch ex As Exception
            TB_Log.Text &= Date.Now & " - ABBRUCH bei GrabPlayerPerGroup: " & ex.Message & vbNewLine
            Return False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Finds the highest top-level (parent 0) KO match, group 999, numbered below 2000, and doubles
    ''' its offset from 1000. For example, Matc_Nr 1008 gives (1008 - 1000) * 2 = 16. With no such
    ''' match the result is 0, and on a query error it is also 0.
    ''' </summary>
    Private Function checkKOSize(ByVal TypeId As Integer) As Short
        ' Diese Function ermittelt die Größe des KO-Baums in einer Klasse (TypeId wird als Integer mitgeliefert)
        Dim usKOSize As Short = 0
        Try
            Dim DT_lastRoundInType As DataTable = DBAbfrage("SELECT * FROM matches AS m WHERE m.Matc_Type_ID=" & TypeId & " AND m.Matc_Parent_ID=0 AND m.Matc_Grou_ID=999 AND m.Matc_Nr<2000 ORDER BY m.Matc_Nr DESC LIMIT 1")
            For Each DR_lastRoundInType As DataRow In DT_lastRoundInType.Rows
                usKOSize = (DR_lastRoundInType("Matc_Nr") - 1000) * 2  ' because this will be the round with KOSize coz its the bottom round in KO tree, but not the finale itself
            Next

            Return usKOSize
        Catch ex As Exception
            TB_Log.Text &= Date.Now & " - ABBRUCH bei checkKOSize: " & ex.Message & vbNewLine
            Return 0
        Finally
        End Try
    End Function


    ''' <summary>
    ''' Builds one HTML row per player registered in the type. StartersSort 0 sorts by start number
    ''' and 2 by TTR descending. Every mode ends with last name and then first name.
    ''' </summary>
    Private Function GetPlayerPerType(ByVal TypeId As Short) As String
        Dim XValue As String = "" 'Temp. Value
        Dim XNr, XTTR As String  'Start-Nr, TTR
        Dim PlayerId As Integer
        Dim FilterSort As String = ""
        Dim Clubname As String = "-"

        Dim subSQLonlyPaid As String = ""
        Dim checkWaitinglist As String = ""


        Select Case My.Settings.StartersSort
            Case 0
                FilterSort = "p.Play_StartNr ASC,"
            Case 2
                FilterSort = "p.Play_TTR DESC,"
            Case Else
                FilterSort = ""
        End Select

        ' Any state other than Unchecked, including Indeterminate, restricts the list to paid
        ' registrations.
        If CB_StarterOnlyPaid.CheckState <> CheckState.Unchecked Then
            subSQLonlyPaid = " AND tpp.typl_paid=1"
        End If

        Try
            ' FilterSort ends with a comma so it can precede the name ordering. When it is empty,
            ' only the names sort.
            Dim DT As DataTable = DBAbfrage("SELECT * FROM typeperplayer AS tpp, player AS p WHERE p.Play_ID=tpp.typl_play_id AND tpp.typl_type_id=" & TypeId & subSQLonlyPaid & " ORDER BY " & FilterSort & " p.Play_LastName ASC, p.Play_FirstName ASC")
            For Each DR As DataRow In DT.Rows
                PlayerId = DR("Play_ID")
                ' A start number of 0 means none, and a non-breaking space keeps the table cell
                ' from collapsing.
                If Not AllPlayers(PlayerId).StartNr = 0 Then
                    XNr = AllPlayers(PlayerId).StartNr
                Else
                    XNr = "&nbsp;"
                End If
                If CB_NoQTTR.Checked Then
                    XTTR = "-"
                Else
                    XTTR = AllPlayers(PlayerId).TTR
                End If
                ' An unknown club shows as "-" instead of throwing.
                If AllClubs.ContainsKey(AllPlayers(PlayerId).Club_Id) Then
                    Clubname = AllClubs(AllPlayers(PlayerId).Club_Id).Name
                Else
                    Clubname = "-"
                End If

                ' The waiting-list marker is appended after the encoded last name in the same
                ' cell.
                If DR("Typl_Waitlist") = 1 Then
                    checkWaitinglist = " (Warteliste)"
                Else
                    checkWaitinglist = ""
                End If

                ' Names and club are HTML-encoded. Start number and TTR are inserted as they are.
                XValue &= "<TR><TD>" & XNr & "</TD><TD>" & System.Net.WebUtility.HtmlEncode(AllPlayers(PlayerId).LastName) & checkWaitinglist & "</TD><TD>" & System.Net.WebUtility.HtmlEncode(AllPlayers(PlayerId).FirstName) & "</TD><TD>" & System.Net.WebUtility.HtmlEncode(Clubname) & "</TD><TD>" & XTTR & "</TD></TR>" & vbNewLine
            Next
            Return XValue
        Catch ex As Exception
            ' On any error, including a player id missing from AllPlayers, the log gets an entry
            ' and the caller receives no rows at all.
            TB_Log.Text &= Date.Now & " - Fehler bei der Generierung der Spieler der Klasse: " & AllTypes(TypeId).PrintName
            Return ""
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Works like GetPlayerPerType but reads players from playerperteam, without the paid filter or
    ''' waiting-list marker. The club lookup here is not guarded, so an unknown club throws and the
    ''' whole list comes back empty.
    ''' </summary>
    Private Function GetPlayerPerTeam(ByVal TeamId As Integer) As String
        Dim XValue As String = "" 'Temp. Value
        Dim XNr, XTTR As String  'Start-Nr, TTR
        Dim PlayerId As Integer
        Dim FilterSort As String = ""
        Select Case My.Settings.StartersSort
            Case 0
                FilterSort = "p.Play_StartNr ASC,"
            Case 2
                FilterSort = "p.Play_TTR DESC,"
            Case Else
                FilterSort = ""
        End Select

        Try
            Dim DT As DataTable = DBAbfrage("SELECT * FROM playerperteam AS ppt, player AS p WHERE p.Play_ID=ppt.PPTe_Play_ID AND ppt.PPTe_Team_ID=" & TeamId & " ORDER BY " & FilterSort & " p.Play_LastName ASC, p.Play_FirstName ASC")
            For Each DR As DataRow In DT.Rows
                PlayerId = DR("Play_ID")
                If Not AllPlayers(PlayerId).StartNr = 0 Then
                    XNr = AllPlayers(PlayerId).StartNr
                Else
                    XNr = "&nbsp;"
                End If
                If CB_NoQTTR.Checked Then
                    XTTR = "-"
                Else
                    XTTR = AllPlayers(PlayerId).TTR
                End If
                XValue &= "<TR><TD>" & XNr & "</TD><TD>" & System.Net.WebUtility.HtmlEncode(AllPlayers(PlayerId).LastName) & "</TD><TD>" & System.Net.WebUtility.HtmlEncode(AllPlayers(PlayerId).FirstName) & "</TD><TD>" & System.Net.WebUtility.HtmlEncode(AllClubs(AllPlayers(PlayerId).Club_Id).Name) & "</TD><TD>" & XTTR & "</TD></TR>" & vbNewLine
            Next
            Return XValue
        Catch ex As Exception
            TB_Log.Text &= Date.Now & " - Fehler bei der Generierung der Spieler des Teams: " & AllTeams(TeamId).Name
            Return ""
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Reads one key from the settings table. If no row exists, Rows(0) throws, which is logged and
    ''' yields an empty string. A NULL Value fails its conversion to String the same way.
    ''' </summary>
    Private Function GetClickTTID() As String
        Try
            Dim DT As DataTable = DBAbfrage("SELECT * FROM settings AS s WHERE s.Name='TournamentID' LIMIT 1")
            Return DT.Rows(0).Item("Value")
        Catch ex As Exception
            TB_Log.Text &= Date.Now & " - Keine CLICK-TT-ID ermittelbar." & vbNewLine
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same single-key pattern as GetClickTTID, for the NameClicktt setting.
    ''' </summary>
    Private Function GetTourname() As String
        Try
            Dim DT As DataTable = DBAbfrage("SELECT * FROM settings AS s WHERE s.Name='NameClicktt' LIMIT 1")
            Return DT.Rows(0).Item("Value")
        Catch ex As Exception
            TB_Log.Text &= Date.Now & " - Keine CLICK-TT-Name ermittelbar." & vbNewLine
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same single-key pattern, for StartDate. The value is returned as stored, without date
    ''' parsing.
    ''' </summary>
    Private Function GetTourdate() As String
        Try
            Dim DT As DataTable = DBAbfrage("SELECT * FROM settings AS s WHERE s.Name='StartDate' LIMIT 1")
            Return DT.Rows(0).Item("Value")
        Catch ex As Exception
            TB_Log.Text &= Date.Now & " - Keine CLICK-TT-Startdatum ermittelbar." & vbNewLine
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same single-key pattern, for the Ort setting.
    ''' </summary>
    Private Function GetTourort() As String
        Try
            Dim DT As DataTable = DBAbfrage("SELECT * FROM settings AS s WHERE s.Name='Ort' LIMIT 1")
            Return DT.Rows(0).Item("Value")
        Catch ex As Exception
            TB_Log.Text &= Date.Now & " - Keine CLICK-TT-Ort ermittelbar." & vbNewLine
            Return ""
        End Try
    End Function

#End Region


End Class
