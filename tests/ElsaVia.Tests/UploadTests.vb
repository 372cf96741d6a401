''' <summary>
''' Exercises the FTP connection test, uploading, the manual and automatic modes and the deletion of
''' uploaded tournaments, all against local FTP and SFTP servers whose shared folder the tests read
''' directly. Each test starts with reset settings, a freshly loaded demo tournament database, no
''' demo folder on the server and the main window open. TestFtp fills the FTP tab and clicks its
''' test button, which the upload tests need first. Uploads counts the success lines in the log, and
''' tests compare its value before and after a click. Results on the server side are checked by
''' reading the files under ServerFolder.
''' </summary>
<TestFixture>
Public Class UploadTests

    ' The folder the local FTP and SFTP servers of .ci/services serve as /turniere.
    Private Const ServerFolder As String = "/srv/elsavia/turniere"
    ''' <summary>
    ''' TestFtp sets the remote path turniere/{db}, and the tests expect the demo database's files
    ''' in this folder.
    ''' </summary>
    Private ReadOnly Tournament As String = Path.Combine(ServerFolder, "demo")

    <SetUp>
    Public Sub SetUp()
        App.Reset()
        ElsaVia.Tests.Tournament.Load()
        ' Removing the folder makes every upload check start from an empty server folder.
        If Directory.Exists(Tournament) Then Directory.Delete(Tournament, True)
        App.Start().Dispose()
    End Sub

    ''' <summary>Fills the FTP tab for the local servers and runs its test.</summary>
    Private Shared Function TestFtp(protocol As String, Optional password As String = "elsavia", Optional fingerprint As String = "", Optional passive As Boolean = True) As Dialogs
        With App.Window
            .TB_FTP_Host.Text = "127.0.0.1"
            .TB_FTP_Login.Text = "elsavia"
            .TB_FTP_Passwort.Text = password
            .TB_FTP_Remote.Text = "turniere/{db}"
            ' SFTP uses port 2222 and both FTP variants use 2121.
            .TB_FTP_Port.Text = If(protocol = "SFTP", "2222", "2121")
            .CB_FTP_Protokoll.Text = protocol
            .CB_FTP_passiv.Checked = passive
            ' Accept-all is checked only when no fingerprint is given, so a given fingerprint has
            ' to match the server's key.
            .CB_FTP_accept_all.Checked = fingerprint = ""
            .TB_FTP_SSH.Text = fingerprint
        End With
        ' The caller receives the Dialogs of the test click, reads the message from it, and has to
        ' dispose it.
        Return App.Click(App.Window.BT_FTP_Test)
    End Function

    Private Shared Sub Chmod(folder As String, mode As String)
        ' WaitForExit makes sure the new permissions are in effect before the next step.
        Process.Start("chmod", mode & " " & folder).WaitForExit()
    End Sub

    Private Shared Function Uploads() As Integer
        ' The count covers the whole log, so only the difference between two calls means anything.
        ' A failure line such as "Hochladen nicht erfolgreich" does not contain this text.
        Return Text.RegularExpressions.Regex.Matches(App.Window.TB_Log.Text, "Hochladen erfolgreich").Count
    End Function

    <Test>
    Public Sub TheFtpTestRefusesIncompleteFieldsAndSavesTheEncryptedPassword()
        ' With an empty password the test is refused, and the reload below shows that nothing was
        ' saved.
        Using d = TestFtp("FTP", password:="")
            Assert.That(d.Text, Does.Contain("FTP Daten nicht vollständig!"))
        End Using
        Settings.Reload()
        Assert.That(Settings.FTP_Login, [Is].Empty)

        Using d = TestFtp("FTP")
            Assert.That(d.Text, Does.Contain("Verbindung zum FTP-Server erfolgreich hergestellt."))
        End Using
        Assert.That(App.Window.BT_MUpload.Enabled, [Is].True)
        Assert.That(App.Window.BT_FTP_Del.Enabled, [Is].True, "access.xml allows deleting")
        Settings.Reload()
        ' The stored password must be neither empty nor the plain text typed in.
        Assert.That(Settings.FTP_Passwort, [Is].Not.Empty.And.Not.EqualTo("elsavia"))
        ' The default instance is cleared, so Start builds a new main window from the saved
        ' settings.
        ElsaVia.My.MyProject.Forms.Main = Nothing
        App.Start().Dispose()
        ' The new window shows the password in plain text again, read back from the encrypted
        ' setting.
        Assert.That(App.Window.TB_FTP_Passwort.Text, [Is].EqualTo("elsavia"))
        Assert.That(App.Window.BT_MUpload.Enabled, [Is].True, "the start tests the saved connection")
    End Sub

    <Test>
    Public Sub AWrongPasswordOrHostKeyIsRefused()
        ' This is the real host key of the local SFTP server, read from a file prepared outside
        ' the test.
        Dim fingerprint = File.ReadAllText("/tmp/elsavia-sftp-fingerprint").Trim()
        ' A wrong FTP password, a wrong SFTP password, and a fixed fingerprint that the test
        ' expects to be refused. Each attempt has to fail and leave the upload button disabled.
        For Each attempt In {Function() TestFtp("FTP", password:="falsch"), Function() TestFtp("SFTP", password:="falsch"),
                             Function() TestFtp("SFTP", fingerprint:="ssh-ed25519 255 SHA256:AAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAAA")}
            Using d = attempt()
                Assert.That(d.Text, Does.Contain("FTP-Verbindung nicht erfolgreich!"))
            End Using
            Assert.That(App.Window.BT_MUpload.Enabled, [Is].False)
        Next
        ' With the matching fingerprint and accept-all unchecked, the connection succeeds.
        Using d = TestFtp("SFTP", fingerprint:=fingerprint)
            Assert.That(d.Text, Does.Contain("Verbindung zum FTP-Server erfolgreich hergestellt."))
        End Using
    End Sub

    <Test>
    Public Sub UploadSendsOnlyNewAndChangedFiles()
        App.Click(App.Window.BT_Generate).Dispose()
        ' The same checks run for passive FTP, active FTP and SFTP.
        For Each connection In {Function() TestFtp("FTP"), Function() TestFtp("FTP", passive:=False), Function() TestFtp("SFTP")}
            connection().Dispose()
            If Directory.Exists(Tournament) Then Directory.Delete(Tournament, True)
            ' The server folder is deleted, then a confirmed reset and a new generate follow, so
            ' each protocol uploads everything again to an empty folder.
            App.Click(App.Window.BT_Reset, Dialogs.Press("Yes")).Dispose()
            App.Click(App.Window.BT_Generate).Dispose()
            Dim before = Uploads()
            App.Click(App.Window.BT_MUpload).Dispose()
            ' One upload run adds one success line, however many files it sends.
            Assert.That(Uploads(), [Is].EqualTo(before + 1))
            Assert.That(File.ReadAllText(Path.Combine(Tournament, "index.html")), [Is].EqualTo(File.ReadAllText(Path.Combine(App.UploadFolder, "index.html"))))
            Assert.That(File.Exists(Path.Combine(Tournament, "tooltip.css")), [Is].True)
            ' These files stay local and are never sent.
            For Each kept In {"Hashes.txt", "default_left.html", "index.content"}
                Assert.That(File.Exists(Path.Combine(Tournament, kept)), [Is].False, kept)
            Next
            ' Hashes.txt lists each uploaded file as name followed by a semicolon.
            Assert.That(File.ReadAllText(Path.Combine(App.UploadFolder, "Hashes.txt")), Does.Contain("index.html;"))

            ' Unchanged: nothing goes up. Changed: only that file.
            App.Click(App.Window.BT_MUpload).Dispose()
            Assert.That(Uploads(), [Is].EqualTo(before + 1))
            ' starters.html is removed on the server only. It is unchanged locally, so it must
            ' stay missing after the next upload.
            File.Delete(Path.Combine(Tournament, "starters.html"))
            ' Appending a comment changes index.html, so only this file counts as changed.
            File.AppendAllText(Path.Combine(App.UploadFolder, "index.html"), "<!-- neu -->")
            App.Click(App.Window.BT_MUpload).Dispose()
            Assert.That(Uploads(), [Is].EqualTo(before + 2))
            Assert.That(File.ReadAllText(Path.Combine(Tournament, "index.html")), Does.EndWith("<!-- neu -->"))
            Assert.That(File.Exists(Path.Combine(Tournament, "starters.html")), [Is].False)
        Next
    End Sub

    <Test>
    Public Sub AFileTheServerRefusesFailsTheUpload()
        TestFtp("FTP").Dispose()
        App.Click(App.Window.BT_Generate).Dispose()
        ' A folder where index.html should go: the server refuses that file.
        Directory.CreateDirectory(Path.Combine(Tournament, "index.html"))
        App.Click(App.Window.BT_MUpload).Dispose()
        ' The refused file leaves zero success lines.
        Assert.That(Uploads(), [Is].EqualTo(0))
        Assert.That(App.Window.TB_Log.Text, Does.Contain("Hochladen nicht erfolgreich"))
        ' Because index.html is not recorded in Hashes.txt, the next upload tries it again.
        Assert.That(File.ReadAllText(Path.Combine(App.UploadFolder, "Hashes.txt")), Does.Not.Contain("index.html;"), "sent again next time")
    End Sub

    <Test>
    Public Sub ManualModeCopiesTheChangedFilesInstead()
        Dim folder = Path.Combine(Application.StartupPath, "manueller_upload")
        ' Copies left by earlier runs are removed, so the checks below only see this run's files.
        For Each old In Directory.GetFiles(folder, "*.html")
            File.Delete(old)
        Next
        App.Click(App.Window.BT_Generate).Dispose()
        App.Window.TC_Main.SelectedTab = App.Window.TP_FTP
        ' Turning on manual mode also changes the upload button's caption.
        App.Window.CB_man_Upload.Checked = True
        Assert.That(App.Window.BT_MUpload.Text, [Is].EqualTo("Man.-Hochl."))
        App.Click(App.Window.BT_MUpload).Dispose()
        Assert.That(File.ReadAllText(Path.Combine(folder, "index.html")), [Is].EqualTo(File.ReadAllText(Path.Combine(App.UploadFolder, "index.html"))))
        ' Local-only files are left out of the copy, as they are left out of the upload.
        Assert.That(File.Exists(Path.Combine(folder, "default_left.html")), [Is].False)
        ' Nothing reaches the server in manual mode.
        Assert.That(Directory.Exists(Tournament), [Is].False)
    End Sub

    <Test>
    Public Sub AutomaticModeGeneratesAndUploadsAtOnceThenStops()
        TestFtp("FTP").Dispose()
        App.Window.RB_GnUpload.Checked = True
        App.Click(App.Window.BT_Autorun).Dispose()
        Assert.That(App.Window.TB_Log.Text, Does.Contain("Generierung abgeschlossen"))
        Assert.That(File.Exists(Path.Combine(Tournament, "index.html")), [Is].True)
        Assert.That(App.Window.Timer1.Enabled, [Is].True)
        ' The automatic mode repeats every five minutes.
        Assert.That(App.Window.Timer1.Interval, [Is].EqualTo(5 * 60 * 1000))
        ' The database tab stays locked while the automatic mode runs.
        Assert.That(App.Window.TP_DB.Enabled, [Is].False)

        ' A later run that cannot create the FTP folder leaves the automatic mode running.
        Directory.Delete(Tournament, True)
        Try
            ' Mode 555 makes the server folder read-only, so the next run can't create the demo
            ' folder.
            Chmod(ServerFolder, "555")
            ' When a dialog appears, the handler first sets the interval to an hour, so no second
            ' run starts before the checks, then confirms the dialog.
            Using d As New Dialogs(Sub(box)
                                       App.Window.Timer1.Interval = 60 * 60 * 1000
                                       Dialogs.Confirm(box)
                                   End Sub)
                ' A 100 ms interval starts the next run almost at once.
                App.Window.Timer1.Interval = 100
                Assert.That(Dialogs.WaitFor(Function() d.Pending = 0), [Is].True)
                Assert.That(d.Text, Does.Contain("FTP-Verzeichnis nicht erreichbar"), App.Window.TB_Log.Text)
            End Using
            ' After the failure the timer has to be running again within the given limit.
            Assert.That(Dialogs.WaitFor(Function() App.Window.Timer1.Enabled, 5), [Is].True)
        Finally
            ' The folder is made writable again even when an assertion fails, so later tests can
            ' upload.
            Chmod(ServerFolder, "755")
        End Try
        ' A second click on the button stops the automatic mode.
        App.Click(App.Window.BT_Autorun).Dispose()
        Assert.That(App.Window.Timer1.Enabled, [Is].False)
        Assert.That(App.Window.TP_DB.Enabled, [Is].True)
        Assert.That(App.Window.BT_Autorun.Text, [Is].EqualTo("Automatik"))
    End Sub

    <Test>
    Public Sub UploadedTournamentsAreListedSortedAndDeleted()
        TestFtp("FTP").Dispose()
        App.Click(App.Window.BT_Generate).Dispose()
        App.Click(App.Window.BT_MUpload).Dispose()
        Dim other = Path.Combine(ServerFolder, "zeltlager")
        Directory.CreateDirectory(other)
        ' A second tournament with its own turnierinfo.xml gives the list two entries to sort.
        File.WriteAllText(Path.Combine(other, "turnierinfo.xml"), "<item><turniername>Zeltlager Cup</turniername><datum>2025-07-01</datum></item>")
        Dim byDate, byName, afterDelete As String()
        ' Reads the first column of the list in the order it is shown.
        Dim names = Function(c As FTP_Cleanup) c.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
        Try
            ' The dialogs are answered in order: the delete login, the time choice with all
            ' tournaments, the list itself, and a final Yes.
            Using d = App.Click(App.Window.BT_FTP_Del,
                                Dialogs.Prepare(Of DelTurniereLogin)(Sub(x) x.PasswordTextBox.Text = "loeschen", Dialogs.Press("OK")),
                                Dialogs.Prepare(Of FTP_Cleanup_Timechoice)(Sub(x) x.BT_all.PerformClick()),
                                Dialogs.Prepare(Of FTP_Cleanup)(Sub(c)
                                                                    ' WaitFor gives the list time to fill with both
                                                                    ' tournaments.
                                                                    Dialogs.WaitFor(Function() c.ListView1.Items.Count = 2)
                                                                    byDate = names(c)
                                                                    ' OnColumnClick is not public, so it is called by
                                                                    ' reflection to raise a click on column 0 as a user
                                                                    ' would. Judging by the assertions, this sorts by
                                                                    ' name in descending order.
                                                                    c.ListView1.GetType().GetMethod("OnColumnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c.ListView1, {New ColumnClickEventArgs(0)})
                                                                    byName = names(c)
                                                                    ' The fourth column holds the folder name, which
                                                                    ' identifies the demo tournament.
                                                                    Dim demo = c.ListView1.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(3).Text = "demo")
                                                                    demo.Selected = True
                                                                    ' The item is both selected and focused before the
                                                                    ' delete button is pressed.
                                                                    c.ListView1.FocusedItem = demo
                                                                    c.BT_Delete.PerformClick()
                                                                    afterDelete = names(c)
                                                                    c.BT_Close.PerformClick()
                                                                End Sub),
                                Dialogs.Press("Yes"))
                ' afterDelete is set only near the end of the handler, so a value here shows the
                ' whole handler ran.
                Assert.That(Dialogs.WaitFor(Function() afterDelete IsNot Nothing), [Is].True, d.Text)
            End Using
            Assert.That(byDate, [Is].EqualTo({"Demo Open 2026", "Zeltlager Cup"}))
            Assert.That(byName, [Is].EqualTo({"Zeltlager Cup", "Demo Open 2026"}))
            Assert.That(afterDelete, [Is].EqualTo({"Zeltlager Cup"}), App.Window.TB_Log.Text)
            Assert.That(Directory.Exists(Tournament), [Is].False)
            ' Closing the list hands the main window back to the user.
            Assert.That(Dialogs.WaitFor(Function() App.Window.Enabled, 2), [Is].True, "main window enabled after Schließen")
            ' Generating still works after the deletion and the return to the main window.
            App.Click(App.Window.BT_Generate).Dispose()
            Assert.That(File.Exists(Path.Combine(App.UploadFolder, "index.html")), [Is].True)
        Finally
            ' The extra tournament is removed even when an assertion fails.
            Directory.Delete(other, True)
        End Try
    End Sub

    <Test>
    Public Sub AWrongDeletePasswordIsRefused()
        TestFtp("FTP").Dispose()
        ' A wrong password has to be refused at the login, before any list is shown.
        Using d = App.Click(App.Window.BT_FTP_Del, Dialogs.Prepare(Of DelTurniereLogin)(Sub(x) x.PasswordTextBox.Text = "falsch", Dialogs.Press("OK")))
            Assert.That(Dialogs.WaitFor(Function() d.Text.Contains("Passwort inkorrekt.")), [Is].True, d.Text)
        End Using
    End Sub
End Class
