Imports System.Xml

<TestFixture>
Public Class StartTests

    <SetUp>
    Public Sub SetUp()
        ' Every test starts from a reset, so settings and the main window of an earlier test don't
        ' carry over.
        App.Reset()
    End Sub

    <Test>
    Public Sub AcceptingTheLicenceStartsTheProgramAndIsAskedOnce()
        ' The licence is reset to not yet accepted, so the start first shows the licence dialog
        ' that Dialogs.Press answers.
        App.Reset(licenceAccepted:=False)
        ' Seen(0) holds the text of the first dialog answered during the start.
        Using d = App.Start(Dialogs.Press("Akzeptieren"))
            Assert.That(d.Seen(0), Does.StartWith("Lizenzbestimmungen"))
            Assert.That(App.Window.Visible, [Is].True)
            Assert.That(App.Window.TB_Log.Text, Does.Contain("MYSQL .NET Connector verwendet"))
            Assert.That(App.Window.TC_Main.TabPages.Count, [Is].EqualTo(6))
            ' An enabled generate button shows that the start tested the database connection
            ' without showing a dialog.
            Assert.That(App.Window.BT_Generate.Enabled, [Is].True, "silent DB test at the start")
        End Using
        ' Reload reads the stored settings again, so the assertion checks what was saved, not only
        ' what is held in memory.
        Settings.Reload()
        Assert.That(Settings.Lizenzfenster, [Is].True)
    End Sub

    <Test>
    Public Sub DecliningTheLicenceClosesTheProgram()
        App.Reset(licenceAccepted:=False)
        Using d = App.Start(Dialogs.Press("Ablehnen"))
            ' Closing may finish after Start returns, so WaitFor polls, and a window that is
            ' either disposed or hidden counts as closed.
            Assert.That(Dialogs.WaitFor(Function() App.Window.IsDisposed OrElse Not App.Window.Visible), [Is].True)
        End Using
        Settings.Reload()
        Assert.That(Settings.Lizenzfenster, [Is].False)
    End Sub

    <Test>
    Public Sub EveryFormLoadsItsResources()
        ' This form is checked by its label text. The forms in the loop are checked by a 16-pixel
        ' icon, which shows that each one loaded its resources.
        Using f As New DelTurniereLogin
            Assert.That(f.Label1.Text, Does.Contain("access.xml"))
        End Using
        ' Each form is disposed before the next check, and its Name in the message shows which
        ' form failed.
        For Each f As Form In {New ElsaVia.Main, New Export, New Import, New FTP_Cleanup, New FTP_Cleanup_Timechoice}
            Assert.That(f.Icon.Width, [Is].EqualTo(16), f.Name)
            f.Dispose()
        Next
    End Sub

    <Test>
    Public Sub SettingsSurviveSaveAndReload()
        Settings.Turniername_alternativ = "Stadtmeisterschaft"
        Settings.Save()
        Settings.Reload()
        Assert.That(Settings.Turniername_alternativ, [Is].EqualTo("Stadtmeisterschaft"))
        ' Not assigned in this run, yet still there after the save.
        Assert.That(Settings.NavTextDel, [Is].EqualTo("Mannschaft;Einzel;Doppel;Mixed"))
        Assert.That(Settings.FTP_Remote, [Is].EqualTo("{db}"))
    End Sub

    <Test>
    Public Sub ExportWritesTheCheckedSectionsAndImportReadsThemBack()
        Dim file = Path.Combine(Path.GetTempPath(), "elsavia-export.xml")
        ' The file is deleted first, so a file left by an earlier run can't pass the checks below.
        IO.File.Delete(file)
        ' XML's reserved characters come back as they were.
        Const name As String = "Export & <Turnier>"
        Settings.Turniername_alternativ = name
        Settings.FTP_Host = "ftp.example.org"
        Settings.Save()
        ' The window stays open after the start and is used below, while the Dialogs returned by
        ' Start is disposed at once.
        App.Start().Dispose()

        ' The click's dialogs are answered in order. The Export form gets its FTP section
        ' unchecked and its Export button pressed, then the file dialog is given the target path.
        App.Click(App.Window.BT_Export,
                  Dialogs.Prepare(Of Export)(Sub(x) x.CB_Export_FTP.Checked = False, Dialogs.Press("Export")),
                  Dialogs.ChooseFile(file)).Dispose()
        Dim xml As New XmlDocument
        xml.Load(file)
        Assert.That(xml.SelectSingleNode("alderix-online/ausgabe/turniername").InnerText, [Is].EqualTo(name))
        ' The FTP section was unchecked, so the exported file has no ftp node.
        Assert.That(xml.SelectSingleNode("alderix-online/ftp"), [Is].Null)
        Assert.That(xml.SelectSingleNode("alderix-online/db/name").InnerText, [Is].EqualTo("alderix_demo"))

        ' Both values are changed, so the import can be seen to restore one and leave the other.
        Settings.Turniername_alternativ = "geändert"
        Settings.Datenbankpfad = "geändert"
        Settings.Save()
        ' Here the file is chosen before the Import form opens. The form's FTP box is disabled
        ' because the file has no ftp section, and the database box is unchecked.
        Using d = App.Click(App.Window.BT_Import, Dialogs.ChooseFile(file),
                            Dialogs.Prepare(Of Import)(Sub(x)
                                                           Assert.That(x.CB_Import_FTP.Enabled, [Is].False)
                                                           x.CB_Import_DB.Checked = False
                                                       End Sub, Dialogs.Press("Import")))
            Assert.That(d.Text, Does.Contain("Import erfolgreich abgeschlossen!"))
        End Using
        Assert.That(Settings.Turniername_alternativ, [Is].EqualTo(name))
        Assert.That(App.Window.TB_Turniername.Text, [Is].EqualTo(name))
        ' The database section was not imported, so the changed path is kept.
        Assert.That(Settings.Datenbankpfad, [Is].EqualTo("geändert"))
    End Sub

    <Test>
    Public Sub TheHtmlEditorSavesTheHomePageContent()
        App.Start().Dispose()
        Dim content = Path.Combine(App.UploadFolder, "index.content")
        IO.File.WriteAllText(Path.Combine(App.UploadFolder, "index.html"), "<html></html>")
        App.Window.TC_Main.SelectedTab = App.Window.TP_Settings
        ' DoEvents lets the tab switch be processed before the button is clicked.
        Application.DoEvents()
        App.Click(App.Window.BT_HTML, Dialogs.Prepare(Of HTML_Editor)(Sub(x)
                                                                          ' The editor has to open with the current text of
                                                                          ' index.content.
                                                                          Assert.That(x.TB_Content.Text, [Is].EqualTo(IO.File.ReadAllText(content)))
                                                                          x.TB_Content.Text = "<p>Neuer Inhalt</p>"
                                                                      End Sub, Dialogs.Press("Speichern"))).Dispose()
        Assert.That(IO.File.ReadAllText(content), [Is].EqualTo("<p>Neuer Inhalt</p>"))
    End Sub

    <Test>
    Public Sub TheProgramFolderOpensInTheFileManager()
        App.Start().Dispose()
        ' The click is judged by explorer.log in the temp folder. The log is deleted first so only
        ' this click's entry counts, and WaitFor polls because the file manager runs as its own
        ' process.
        Dim log = Path.Combine(Path.GetTempPath(), "explorer.log")
        IO.File.Delete(log)
        App.Click(App.Window.BT_Startuppath).Dispose()
        Assert.That(Dialogs.WaitFor(Function() IO.File.Exists(log) AndAlso IO.File.ReadAllText(log).Contains("vorlagen")), [Is].True)
    End Sub
End Class
