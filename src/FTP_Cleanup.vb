' Lists tournament folders on the FTP server below a parent path derived from Main.FTP_PATH, lets
' the user sort them by any column, and deletes a chosen folder. When the form is shown, it asks
' for a time window, builds that parent path into Path_new and calls GetTurniere. GetTurniere
' opens a WinSCP session, reads turnierinfo.xml from each recent subfolder and fills ListView1.
' Deletion and every reload reuse Path_new together with the folder name kept in column 3. Two
' IComparer classes sort rows by date or by text, and ColumnClick switches between them and
' toggles the direction.
Imports WinSCP
Imports System.IO

Public Class FTP_Cleanup

    ''' <summary>
    ''' Starts empty and is appended to in the Shown handler, so it holds the full path only once
    ''' per form instance; GetTurniere and the delete handler put it in front of folder names.
    ''' </summary>
    Public Path_new As String = ""
    ''' <summary>
    ''' GetTurniere skips folders last written before this date; Nothing leaves it at Date.MinValue,
    ''' so no folder is filtered out.
    ''' </summary>
    Public Zeitraum As Date

    Private Sub BT_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Close.Click
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub FTP_Cleanup_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown

        Dim FTP_PATH_Array = Main.FTP_PATH.Split("/")

        'Bestimmung des Anzeigezeitraums
        Select Case FTP_Cleanup_Timechoice.ShowDialog
            ' Yes, No and Abort map to about one year, six months and one month back from now; any
            ' other result, such as closing the dialog, keeps every folder.
            Case System.Windows.Forms.DialogResult.Yes
                Zeitraum = Now.AddDays(-365)
            Case System.Windows.Forms.DialogResult.No
                Zeitraum = Now.AddDays(-180)
            Case System.Windows.Forms.DialogResult.Abort
                Zeitraum = Now.AddDays(-31)
            Case Else
                Zeitraum = Nothing
        End Select

        'Definition der ListView-Spalten
        ListView1.Columns.Add("Turniername", 300, HorizontalAlignment.Left)
        ListView1.Columns.Add("Turnierdatum", 80, HorizontalAlignment.Left)
        ListView1.Columns.Add("aktualisiert", 120, HorizontalAlignment.Left)
        ListView1.Columns.Add("Pfad", 300, HorizontalAlignment.Left)

        ' Drops the last two split pieces and rejoins the rest with slashes, e.g.
        ' "/web/turniere/aktuell/" splits into "", "web", "turniere", "aktuell", "", so i runs 0
        ' to 2 and Path_new becomes "/web/turniere/".
        For i = 0 To FTP_PATH_Array.Length - 3
            Me.Path_new = Me.Path_new & FTP_PATH_Array(i) & "/"
        Next
        Console.WriteLine("Einsteigspfad: {0}", Me.Path_new)

        'Ermittlung und Ausgabe der Turniere anhand des Einsteigpfads
        Me.GetTurniere()

        'Sortierung absteigend nach Datum und Zeit
        Dim ds = New ListViewItemDateComparer(1, SortOrder.Descending)
        ' Assigning a sorter sorts the rows GetTurniere has just loaded, putting the newest
        ' Turnierdatum first.
        ListView1.ListViewItemSorter = ds

    End Sub

    Private Sub BT_Delete_Click(sender As System.Object, e As System.EventArgs) Handles BT_Delete.Click

        'Frage ob wirklich löschen
        Dim Antwort_Delete As MsgBoxResult = MsgBox("Soll das Turnier " & vbCrLf & ListView1.Items(ListView1.FocusedItem.Index).SubItems(0).Text & vbCrLf & "wirklich gelöscht werden?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Bestätigung")

        If Antwort_Delete = vbYes Then
            Cursor.Current = Cursors.WaitCursor
            'Löschen
            Try
                Dim sessionOptions As SessionOptions = Main.FTP_Daten()

                Using session As New Session
                    session.Open(sessionOptions)
                    Dim removeResult As RemovalOperationResult
                    ' Column 3 holds only the folder name, so it is joined to Path_new to get the
                    ' full remote path; EscapeFileMask keeps wildcard characters in the name from
                    ' acting as a mask.
                    removeResult = session.RemoveFiles(RemotePath.EscapeFileMask(Path_new & ListView1.Items(ListView1.FocusedItem.Index).SubItems(3).Text))
                    ' Check throws when any part of the removal failed; the Catch below logs it,
                    ' and the list is reloaded either way.
                    removeResult.Check()
                End Using
            Catch ex As Exception
                Main.TB_Log.Text += Date.Now & " - Fehler beim Löschen des FTP-Verzeichnisses! Fehler: " & ex.ToString & vbCrLf
            End Try

            'Ausgabe der Verzeichnisse
            ListView1.Items.Clear()
            ' The reload clears the selection, so the button stays off until a new row is chosen.
            BT_Delete.Enabled = False
            Me.GetTurniere()

            'Sortierung absteigend nach Datum und Zeit
            Dim ds = New ListViewItemDateComparer(1, SortOrder.Descending)
            ListView1.ListViewItemSorter = ds
        End If
    End Sub

    Private Sub ColumnClick(sender As Object, e As System.Windows.Forms.ColumnClickEventArgs) _
             Handles ListView1.ColumnClick

        ' TextBox-Compare für die Spalten 0 & 3 (Name und Pfad)
        ' Datums-Compare für die Spalten 1 & 2 (Datum und Aktualisierung)

        Select Case e.Column
            Case 0, 3
                ' Sorting belongs to the whole ListView, not to the clicked column, so each click
                ' toggles the direction whichever column was clicked before: None or Ascending
                ' gives Descending, and Descending gives Ascending.
                If ListView1.Columns(e.Column).ListView.Sorting <> SortOrder.Descending Then
                    'Create a comparer.
                    Dim tc = New ListViewItemTextComparer(e.Column, SortOrder.Descending)
                    ListView1.ListViewItemSorter = tc
                    'Set the sort order.
                    ListView1.Columns(e.Column).ListView.Sorting = SortOrder.Descending
                ElseIf ListView1.Columns(e.Column).ListView.Sorting <> SortOrder.Ascending Then
                    'Create a comparer.
                    Dim tc = New ListViewItemTextComparer(e.Column, SortOrder.Ascending)
                    ListView1.ListViewItemSorter = tc
                    'Set the sort order.
                    ListView1.Columns(e.Column).ListView.Sorting = SortOrder.Ascending
                End If
            ' Date columns parse their text, so they sort by time rather than character by
            ' character.
            Case 1, 2
                If ListView1.Columns(e.Column).ListView.Sorting <> SortOrder.Descending Then
                    'Create a comparer.
                    Dim dc = New ListViewItemDateComparer(e.Column, SortOrder.Descending)
                    ListView1.ListViewItemSorter = dc
                    'Set the sort order.
                    ListView1.Columns(e.Column).ListView.Sorting = SortOrder.Descending
                ElseIf ListView1.Columns(e.Column).ListView.Sorting <> SortOrder.Ascending Then
                    'Create a comparer.
                    Dim dc = New ListViewItemDateComparer(e.Column, SortOrder.Ascending)
                    ListView1.ListViewItemSorter = dc
                    'Set the sort order.
                    ListView1.Columns(e.Column).ListView.Sorting = SortOrder.Ascending
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Also fires when the selection is cleared, which disables the button again.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        BT_Delete.Enabled = ListView1.SelectedItems.Count > 0
    End Sub

    'lädt die Turnierheader aller Turnierverzeichnisse.
    Public Function GetTurniere() As Object

        ' Subdirectories of Path_new are collected first and then filtered in a second pass that
        ' reuses the same open session.
        Dim alleVerzeichnisse As New List(Of RemoteFileInfo)
        Dim xmlstream As Stream
        ' One XmlDocument is reused for every folder; each Load replaces the previous folder's
        ' content.
        Dim xmldata As New System.Xml.XmlDocument


        Cursor.Current = Cursors.WaitCursor

        'Ermittlung aller Verzeichnisse

        Try

            Dim sessionOptions As SessionOptions = Main.FTP_Daten()

            Using session As New Session

                session.Open(sessionOptions)

                Dim directory As RemoteDirectoryInfo
                ' A failure in opening the session or listing the directory ends the whole scan,
                ' and the outer Catch logs the full exception.
                directory = session.ListDirectory(RemotePath.EscapeFileMask(Path_new))
                Console.WriteLine("Liste aller Dateien im Verzeichnis fertig")

                For Each fileInfo As RemoteFileInfo In directory.Files
                    If fileInfo.IsDirectory Then
                        alleVerzeichnisse.Add(fileInfo)
                    End If
                Next

                Console.WriteLine("Alle Unterverzeichnisse ermitteln fertig")
                Main.TB_Log.Text += Date.Now & " - FTP Verzeichnisse einlesen erfolgreich." & vbCrLf

                'für jedes Verzeichnis prüfen ob Datei vorhanden
                'wenn ja: laden und Header auslesen
                For Each folderInfo In alleVerzeichnisse
                    ' The folder's own LastWriteTime decides the time window, not that of
                    ' turnierinfo.xml.
                    If folderInfo.LastWriteTime < Zeitraum Then
                        Continue For
                    End If
                    ' Only folders containing turnierinfo.xml count as tournament folders; the
                    ' others are passed over without a log entry.
                    If session.FileExists(RemotePath.EscapeFileMask(Path_new & folderInfo.Name & "/turnierinfo.xml")) Then
                        Console.WriteLine("Ist Turnierverzeichnis: {0}", folderInfo.Name)

                        ' Errors for a single folder are caught here, so one unreadable file does
                        ' not stop the rest of the scan.
                        Try
                            xmlstream = session.GetFile(RemotePath.EscapeFileMask(Path_new & folderInfo.Name & "/turnierinfo.xml"))
                            Console.WriteLine("-1-")
                            Using sr As StreamReader = New StreamReader(xmlstream)
                                xmldata.Load(sr)
                            End Using
                            Console.WriteLine("-2-")
                            ' turniername and datum must exist. If one is missing, this folder is
                            ' skipped and the loop goes on with the next one.
                            With ListView1.Items.Add(xmldata.GetElementsByTagName("turniername")(0).InnerText.ToString)
                                .SubItems.Add(xmldata.GetElementsByTagName("datum")(0).InnerText.ToString)
                                ' The update element is optional; "-" fills the column instead,
                                ' and the date comparer treats it as Date.MinValue.
                                If xmldata.GetElementsByTagName("update").Count > 0 Then
                                    .SubItems.Add(xmldata.GetElementsByTagName("update")(0).InnerText.ToString)
                                Else
                                    .SubItems.Add("-")
                                End If
                                ' The bare folder name is stored so BT_Delete_Click can rebuild
                                ' the remote path from Path_new.
                                .SubItems.Add(folderInfo.Name)
                            End With
                        Catch ex As Exception
                            Main.TB_Log.Text += Date.Now & " - Turnierinfo in " & folderInfo.Name & " nicht lesbar: " & ex.Message & vbCrLf
                        End Try

                    End If
                Next

            End Using
        Catch ex As Exception
            Main.TB_Log.Text += Date.Now & " - FTP Verzeichnisse einlesen nicht erfolgreich! Fehler: " & ex.ToString & vbCrLf
        End Try

        ' Runs even after a failed scan; only the name column is fitted to its content.
        ListView1.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)

        Cursor.Current = Cursors.Default

        ' Callers ignore the result; Nothing is returned in every case.
        Return Nothing

    End Function

End Class

''' <summary>
''' Orders ListView rows by parsing one subitem's text as a date; text that fails to parse counts as
''' Date.MinValue, so in descending order those rows sink to the bottom.
''' </summary>
Class ListViewItemDateComparer
    Implements System.Collections.IComparer

    Dim _sort As SortOrder = SortOrder.Ascending
    Dim col As Integer

    Public Sub New(ByVal column As Integer, ByVal sort As SortOrder)
        col = column
        _sort = sort
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) _
        As Integer Implements System.Collections.IComparer.Compare

        'Check if y is a date
        ' set to low date if not

        Dim returnValue As Integer = -1

        ' Cast the objects to be compared to ListViewItem objects.
        Dim listviewX As DateTime
        Dim listviewY As DateTime

        Try
            ' DateTime.Parse reads the text in the current culture's format, so stored dates sort
            ' by time only if they match it.
            listviewX = DateTime.Parse(CType(x, ListViewItem).SubItems(col).Text)
        Catch e As Exception
            listviewX = Nothing
        End Try
        Try
            listviewY = DateTime.Parse(CType(y, ListViewItem).SubItems(col).Text)
        Catch e As Exception
            listviewY = Nothing
        End Try

        returnValue = DateTime.Compare(listviewX, listviewY)

        ' Determine whether the sort order is descending.
        If _sort = SortOrder.Descending Then
            ' Invert the value returned by DateTime.Compare.
            returnValue *= -1
        End If

        ' For descending order the sign has been flipped; equal dates give 0 either way.
        Return returnValue
    End Function
End Class

''' <summary>
''' Orders rows by the text of one subitem, using String.Compare's default culture-sensitive,
''' case-sensitive comparison.
''' </summary>
Class ListViewItemTextComparer
    Implements System.Collections.IComparer

    Dim _sort As SortOrder = SortOrder.Ascending
    Dim col As Integer

    Public Sub New(ByVal column As Integer, ByVal sort As SortOrder)
        col = column
        _sort = sort
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) _
        As Integer Implements System.Collections.IComparer.Compare

        Dim returnValue As Integer = -1
        ' Cast the objects to be compared to ListViewItem objects.
        Dim listviewX As String = CType(x, ListViewItem).SubItems(col).Text
        Dim listviewY As String = CType(y, ListViewItem).SubItems(col).Text

        returnValue = String.Compare(listviewX,
                                         listviewY)

        ' Determine whether the sort order is descending.
        If _sort = SortOrder.Descending Then
            ' Invert the value returned by String.Compare.
            returnValue *= -1
        End If


        Return returnValue
    End Function
End Class
