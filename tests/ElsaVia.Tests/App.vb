''' <summary>
''' The program as its user runs it: the default instance of its main window (My.Forms.Main), its
''' settings (My.Settings) and the folders beside the executable.
''' </summary>
Friend Module App
    Public ReadOnly Property Settings As ElsaVia.My.MySettings
        Get
            Return ElsaVia.My.MySettings.Default
        End Get
    End Property

    Public ReadOnly Property Window As ElsaVia.Main
        Get
            Return ElsaVia.My.MyProject.Forms.Main
        End Get
    End Property

    Public ReadOnly UploadFolder As String = Path.Combine(Application.StartupPath, "upload", "demo")

    ''' <summary>Closes the main window and starts over from the default settings.</summary>
    Public Sub Reset(Optional licenceAccepted As Boolean = True)
        ElsaVia.My.MyProject.Forms.Main = Nothing
        Settings.Reset()
        Settings.Lizenzfenster = licenceAccepted
        Settings.Save()
    End Sub

    ''' <summary>Opens the main window; the answers take the dialogs it opens on the way.</summary>
    Public Function Start(ParamArray answers As Action(Of Form)()) As Dialogs
        Dim d As New Dialogs(answers)
        Window.Show()
        Dialogs.WaitFor(Function() d.Pending = 0, 5)
        Return d
    End Function

    ''' <summary>Clicks a button of the main window on the tab page that holds it, as a user does.</summary>
    Public Function Click(button As Button, ParamArray answers As Action(Of Form)()) As Dialogs
        Dim page = button.Parent
        Do Until TypeOf page Is TabPage OrElse page Is Nothing
            page = page.Parent
        Loop
        If page IsNot Nothing Then Window.TC_Main.SelectedTab = DirectCast(page, TabPage)
        Application.DoEvents()
        Dim d As New Dialogs(answers)
        button.PerformClick()
        Dialogs.WaitFor(Function() d.Pending = 0, 5)
        Return d
    End Function
End Module
