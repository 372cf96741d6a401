Imports System.IO

''' <summary>
''' Edits upload\&lt;db&gt;\index.content, the home page's content that the next generation puts
''' into index.html. Size and position are kept in My.Settings.htmlSize and htmlPoint.
''' </summary>
Public Class HTML_Editor

    Private Function ContentFile() As String
        ' Each "alderix_" in the database name is removed, so a database named alderix_kreis maps
        ' to upload\kreis\index.content under the startup folder.
        Return Application.StartupPath & Path.DirectorySeparatorChar & "upload" & Path.DirectorySeparatorChar & My.Settings.Datenbankname.Replace("alderix_", "") & Path.DirectorySeparatorChar & "index.content"
    End Function

    Private Sub HTML_Editor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Size = My.Settings.htmlSize
        Me.Location = My.Settings.htmlPoint
        TB_Content.Text = File.ReadAllText(ContentFile())
    End Sub

    Private Sub BT_Save_Click(sender As Object, e As EventArgs) Handles BT_Save.Click
        ' The whole file is overwritten, and the next generation run inserts this text into
        ' index.html.
        File.WriteAllText(ContentFile(), TB_Content.Text)
        Me.Close()
    End Sub

    Private Sub BT_Cancel_Click(sender As Object, e As EventArgs) Handles BT_Cancel.Click
        Me.Close()
    End Sub

    Private Sub HTML_Editor_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Size and position are only stored in the normal window state, so minimized or maximized
        ' bounds never replace the stored values. Save, Cancel and the close box all pass through
        ' here.
        If Me.WindowState = FormWindowState.Normal Then
            My.Settings.htmlSize = Me.Size
            My.Settings.htmlPoint = Me.Location
            My.Settings.Save()
        End If
    End Sub
End Class
