Imports System.IO
Imports System.Web
Imports System.Data
Imports System.Data.Common
Imports System.Data.Odbc
Imports Microsoft.Win32
Imports HtmlAgilityPack

Imports ElsaVia.Lorroto.Tools.DataAccess

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Button und Field Click Events"

    Sub CheckLayouts()
        ' The folder name is the database name with every "alderix_" removed, e.g. "alderix_open" gives
        ' upload\open. A navigation position is offered only if its template file exists there.
        ' When just one exists, it is also selected.
        If System.IO.File.Exists(Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "upload" & System.IO.Path.DirectorySeparatorChar & My.Settings.Datenbankname.Replace("alderix_", "") & System.IO.Path.DirectorySeparatorChar & "default_top.html") And System.IO.File.Exists(Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "upload" & System.IO.Path.DirectorySeparatorChar & My.Settings.Datenbankname.Replace("alderix_", "") & System.IO.Path.DirectorySeparatorChar & "default_left.html") Then
            ' With both templates present, both choices stay open and the current selection is not
            ' touched.
            RB_NavLageOben.Enabled = True
            RB_NavLageLinks.Enabled = True
        ElseIf System.IO.File.Exists(Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "upload" & System.IO.Path.DirectorySeparatorChar & My.Settings.Datenbankname.Replace("alderix_", "") & System.IO.Path.DirectorySeparatorChar & "default_top.html") Then
            RB_NavLageOben.Enabled = True
            RB_NavLageLinks.Enabled = False
            RB_NavLageOben.Checked = True
        ElseIf System.IO.File.Exists(Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "upload" & System.IO.Path.DirectorySeparatorChar & My.Settings.Datenbankname.Replace("alderix_", "") & System.IO.Path.DirectorySeparatorChar & "default_left.html") Then
            RB_NavLageOben.Enabled = False
            RB_NavLageLinks.Enabled = True
            RB_NavLageLinks.Checked = True
        Else
            ' With neither template present, both buttons are disabled but keep whatever Checked
            ' state they had.
            RB_NavLageOben.Enabled = False
            RB_NavLageLinks.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Returns the Base64 text of the ASCII input encrypted with a key derived from pass, or the
    ''' literal "Fehler" on any exception, so callers must treat that string as a failure marker.
    ''' </summary>
    Function AES_Encrypt(ByVal input As String, ByVal pass As String) As String
        Dim AES As New System.Security.Cryptography.RijndaelManaged
        Dim Hash_AES As New System.Security.Cryptography.MD5CryptoServiceProvider
        Dim encrypted As String = ""
        Try
            Dim hash(31) As Byte
            Dim temp As Byte() = Hash_AES.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes(pass))
            Array.Copy(temp, 0, hash, 0, 16)
            ' The second copy starts at index 15, so key bytes 15 to 30 repeat the 16-byte digest
            ' and overwrite the first copy's last byte, while byte 31 keeps its initial value;
            ' AES_Decrypt builds the key identically, and both must stay in step or stored
            ' passwords no longer decrypt.
            Array.Copy(temp, 0, hash, 15, 16)
            AES.Key = hash
            ' With the default PKCS7 padding and 16-byte blocks, a 10-byte input becomes 16
            ' encrypted bytes and 24 Base64 characters.
            AES.Mode = System.Security.Cryptography.CipherMode.ECB
            Dim DESEncrypter As System.Security.Cryptography.ICryptoTransform = AES.CreateEncryptor
            ' ASCII encoding turns every non-ASCII character into "?", so "Passwört" is encrypted
            ' as "Passw?rt" and comes back that way.
            Dim Buffer As Byte() = System.Text.ASCIIEncoding.ASCII.GetBytes(input)
            encrypted = Convert.ToBase64String(DESEncrypter.TransformFinalBlock(Buffer, 0, Buffer.Length))
            Return encrypted
        Catch ex As Exception
            Return "Fehler"
        End Try
    End Function

    ''' <summary>
    ''' Reverses AES_Encrypt with the same key construction; wrong Base64, a different pass or
    ''' broken padding all end in the literal "Fehler".
    ''' </summary>
    Function AES_Decrypt(ByVal input As String, ByVal pass As String) As String
        Dim AES As New System.Security.Cryptography.RijndaelManaged
        Dim Hash_AES As New System.Security.Cryptography.MD5CryptoServiceProvider
        Dim decrypted As String = ""
        ' An empty stored value gives an empty result without touching the cipher, so an unset
        ' password shows as a blank field.
        If input = "" Then Return ""
        Try
            Dim hash(31) As Byte
            Dim temp As Byte() = Hash_AES.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes(pass))
            Array.Copy(temp, 0, hash, 0, 16)
            Array.Copy(temp, 0, hash, 15, 16)
            AES.Key = hash
            AES.Mode = System.Security.Cryptography.CipherMode.ECB
            Dim DESDecrypter As System.Security.Cryptography.ICryptoTransform = AES.CreateDecryptor
            Dim Buffer As Byte() = Convert.FromBase64String(input)
            decrypted = System.Text.ASCIIEncoding.ASCII.GetString(DESDecrypter.TransformFinalBlock(Buffer, 0, Buffer.Length))
            Return decrypted
        Catch ex As Exception
            Return "Fehler"
        End Try
    End Function

    ''' <summary>
    ''' Fills every settings control from My.Settings. Assigning Text, Checked or SelectedIndex
    ''' raises the matching change handlers, which write the same values back and save, so this
    ''' order of assignments also decides which handlers run before the explicit calls below.
    ''' </summary>
    Sub DoSettings()
        TB_DB_Pfad.Text = My.Settings.Datenbankpfad
        TB_DB_Name.Text = My.Settings.Datenbankname
        TB_DB_Username.Text = My.Settings.Datenbankusername
        TB_DB_Passwort.Text = My.Settings.Datenbankpasswort
        TB_DB_Port.Text = My.Settings.Datenbankport
        TB_FTP_Host.Text = My.Settings.FTP_Host
        TB_FTP_Login.Text = My.Settings.FTP_Login
        ' The stored FTP password is decrypted for display; if decryption fails the box shows
        ' "Fehler".
        TB_FTP_Passwort.Text = AES_Decrypt(My.Settings.FTP_Passwort, "ENCRYPTION_KEY_PLACEHOLDER")
        TB_FTP_Remote.Text = My.Settings.FTP_Remote
        TB_FTP_SSH.Text = My.Settings.FTP_SSH
        CB_FTP_accept_all.Checked = My.Settings.FTP_accept_all
        TB_FTP_Port.Text = My.Settings.FTP_Port.ToString()
        CB_FTP_Protokoll.Text = My.Settings.FTP_Protokoll
        CB_FTP_passiv.Checked = My.Settings.FTP_passiv
        ' These indices must lie within each combo box's item list, otherwise the assignment
        ' throws; -1 clears the selection.
        CB_Intervall.SelectedIndex = My.Settings.Intervall
        CB_Gruppenraster.SelectedIndex = My.Settings.Gruppenraster
        CB_Gruppendetails_Uhrzeit.SelectedIndex = My.Settings.GruppendetailsUhrzeit
        CB_Active_Tables.Checked = My.Settings.DoActiveTables
        CB_Starters.Checked = My.Settings.DoStarters
        CB_StarterNoDoubles.Checked = My.Settings.StartersNoDoubles
        CB_Winners.Checked = My.Settings.DoWinners
        TB_NavTextDel.Text = My.Settings.NavTextDel
        CB_only_played_types.Checked = My.Settings.only_played_types
        CB_man_Upload.Checked = My.Settings.man_Upload
        CB_Zeitplan.Checked = My.Settings.Zeitplan
        TB_max_Winners.Text = My.Settings.max_Winners
        TB_Turniername.Text = My.Settings.Turniername_alternativ
        CB_NoQTTR.Checked = My.Settings.NoQTTR
        CB_StarterOnlyPaid.Checked = My.Settings.StarterOnlyPaid

        ' Called explicitly because CheckedChanged fires only when the value changes, so the
        ' dependent check boxes would otherwise keep their designer enabled state when the stored
        ' value equals it.
        Call CB_Starters_CheckedChanged(Nothing, Nothing)

        ' The base template is always the left-navigation file from vorlagen\default, whatever
        ' NavLage is stored.
        BaseHTML = LoadHTML(Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "vorlagen" & System.IO.Path.DirectorySeparatorChar & "default" & System.IO.Path.DirectorySeparatorChar & "default_left.html")

        LabelProductName.Text = My.Application.Info.ProductName
        LabelVersion.Text = System.String.Format("Version {0}", My.Application.Info.Version.ToString)
        LabelCopyright.Text = My.Application.Info.Copyright
        TextBoxDescription.Text = My.Application.Info.Description
        ' Hinzugefügter Quellcode
        GetVorlageLayouts()
        ' Runs the name handler explicitly so the copy-layout button and the FTP path label
        ' reflect the loaded name even if setting the text raised no change event.
        Call TB_DB_NameChanged(Nothing, Nothing)
        ' Must come after the fields are filled, because TestConnections reads the text boxes and
        ' the button states they leave behind.
        TestConnections()

        ' The hashes are loaded and then cleared and saved, so every run of DoSettings leaves an
        ' empty stored hash list.
        LoadFileHashes()
        FileHashes.Clear()
        SaveFileHashes()
        CB_AnzKlassenProReihe.Text = My.Settings.AnzKlasseProReihe
        ' Any stored value other than "links" is treated as top navigation; only the top layout
        ' enables the classes-per-row group.
        If My.Settings.NavLage = "links" Then
            RB_NavLageLinks.Checked = True
            GB_KlassenProReihe.Enabled = False
        Else
            RB_NavLageOben.Checked = True
            GB_KlassenProReihe.Enabled = True
        End If
        ' A stored value outside 0 to 2 leaves the radio buttons as the designer set them.
        Select Case My.Settings.TypeSort
            Case 0 : RB_TypeSort_Nothing.Checked = True
            Case 1 : RB_TypeSort_Sort.Checked = True
            Case 2 : RB_TypeSort_GroupSort.Checked = True
        End Select
        Select Case My.Settings.StartersSort
            Case 0 : RB_Starters_Sort_Number.Checked = True
            Case 1 : RB_Starters_Sort_Name.Checked = True
            Case 2 : RB_Starters_Sort_TTR.Checked = True
        End Select
    End Sub

    Private Sub TB_Turniername_Leave(sender As Object, e As EventArgs) Handles TB_Turniername.Leave
        My.Settings.Turniername_alternativ = TB_Turniername.Text.Trim
        My.Settings.Save()
    End Sub

    Private Sub TB_max_Winners_Leave(sender As Object, e As EventArgs) Handles TB_max_Winners.Leave
        ' Val reads the leading number and CInt rounds half to even: "12abc" gives 12, "abc" gives
        ' 0, "2.5" gives 2 and "3.5" gives 4; the cleaned number is written back into the box.
        Dim anz As Integer = CInt(Val(TB_max_Winners.Text))
        TB_max_Winners.Text = anz
        My.Settings.max_Winners = anz
        My.Settings.Save()
    End Sub

    Private Sub TB_DB_TextChanged(sender As System.Object, e As System.EventArgs) _
        Handles TB_DB_Port.TextChanged, TB_DB_Passwort.TextChanged, TB_DB_Username.TextChanged, TB_DB_Name.TextChanged, TB_DB_Pfad.TextChanged
        ' Any edit to the connection fields disables generation until a connection test enables it
        ' again.
        BT_Generate.Enabled = False
    End Sub

    ''' <summary>
    ''' Also handles TB_DB_Name.TextChanged alongside TB_DB_TextChanged, so a name change both
    ''' disables generation and refreshes the folder check and the FTP path label.
    ''' </summary>
    Private Sub TB_DB_NameChanged(sender As System.Object, e As System.EventArgs) Handles TB_DB_Name.TextChanged
        BT_Generate.Enabled = False
        If CheckUpDirExsist() Then
            BT_CopyLayoutAgain.Enabled = True
        Else
            BT_CopyLayoutAgain.Enabled = False
        End If
        ' FTP_PATH is recomputed from the remote box here and in TB_FTP_TextChanged, keeping the
        ' label and tooltip in step with either edit.
        FTP_PATH = FTPRegex(TB_FTP_Remote.Text)
        L_FTP_Gesamtpfad.Text = "FTP-Pfad: " & vbNewLine & FTP_PATH
        ToolTip1.SetToolTip(L_FTP_Gesamtpfad, FTP_PATH)
    End Sub

    Private Sub TB_FTP_Host_Leave(sender As System.Object, e As System.EventArgs) Handles TB_FTP_Host.Leave
        TB_FTP_Host.Text = TB_FTP_Host.Text.ToLower().Replace("ftp://", "").Replace("http://", "")
    End Sub

    Private Sub TB_FTP_Remote_Leave(sender As System.Object, e As System.EventArgs) Handles TB_FTP_Remote.Leave
        TB_FTP_Remote.Text = TB_FTP_Remote.Text.Trim()
        ' Only one slash is removed at each end, so "/web/live/" becomes "web/live" but "//web"
        ' becomes "/web".
        If TB_FTP_Remote.Text.Trim().StartsWith("/") Then TB_FTP_Remote.Text = TB_FTP_Remote.Text.Remove(0, 1)
        If TB_FTP_Remote.Text.Trim().EndsWith("/") Then TB_FTP_Remote.Text = TB_FTP_Remote.Text.Remove(TB_FTP_Remote.Text.Count - 1, 1)
        My.Settings.FTP_Remote = TB_FTP_Remote.Text
        My.Settings.Save()
    End Sub

    Private Sub CB_StarterOnlyPaid_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_StarterOnlyPaid.CheckedChanged
        My.Settings.StarterOnlyPaid = CB_StarterOnlyPaid.Checked
        My.Settings.Save()
    End Sub

    Private Sub CB_FTP_accept_all_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_FTP_accept_all.CheckedChanged
        My.Settings.FTP_accept_all = CB_FTP_accept_all.Checked
        My.Settings.Save()
    End Sub

    Private Sub CB_FTP_passiv_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_FTP_passiv.CheckedChanged
        My.Settings.FTP_passiv = CB_FTP_passiv.Checked
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Runs on every keystroke in the host or remote box; upload and delete stay disabled until
    ''' TestConnections enables them again.
    ''' </summary>
    Private Sub TB_FTP_TextChanged(sender As System.Object, e As System.EventArgs) Handles TB_FTP_Remote.TextChanged, TB_FTP_Host.TextChanged
        FTP_PATH = FTPRegex(TB_FTP_Remote.Text)
        L_FTP_Gesamtpfad.Text = "FTP-Pfad: " & vbNewLine & FTP_PATH
        ToolTip1.SetToolTip(L_FTP_Gesamtpfad, FTP_PATH)
        BT_MUpload.Enabled = False
        BT_FTP_Del.Enabled = False
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' The host key fingerprint and accept-all option only matter for SFTP, so they are enabled for
    ''' that protocol alone; the protocol setting is not saved in this handler.
    ''' </summary>
    Private Sub CB_FTP_Protokoll_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CB_FTP_Protokoll.SelectedIndexChanged
        If CB_FTP_Protokoll.Text = "SFTP" Then
            TB_FTP_SSH.Enabled = True
            CB_FTP_accept_all.Enabled = True
        Else
            TB_FTP_SSH.Enabled = False
            CB_FTP_accept_all.Enabled = False
        End If
    End Sub

    Private Sub CB_Intervall_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CB_Intervall.SelectedIndexChanged
        My.Settings.Intervall = CB_Intervall.SelectedIndex
        My.Settings.Save()
    End Sub

    Private Sub CB_Zeitplan_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_Zeitplan.CheckedChanged
        My.Settings.Zeitplan = CB_Zeitplan.Checked
        My.Settings.Save()
    End Sub

    Private Sub CB_NoQTTR_CheckedChanged(sender As Object, e As EventArgs) Handles CB_NoQTTR.CheckedChanged
        My.Settings.NoQTTR = CB_NoQTTR.Checked
        My.Settings.Save()
    End Sub

    Private Sub CB_StarterNoDoubles_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_StarterNoDoubles.CheckedChanged
        My.Settings.StartersNoDoubles = CB_StarterNoDoubles.Checked
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Re-derives which action buttons are usable from the current FTP reachability and the
    ''' connection test, and must run again whenever either input may have changed.
    ''' </summary>
    Private Sub TestConnections()
        If FTP_Reachable() Then
            BT_MUpload.Enabled = True
            UploadOK = True
            ' Both conditions are evaluated because And does not short-circuit, so
            ' FTP_CheckAndRead_access always runs when the server is reachable.
            If FTP_CheckAndRead_access() And DelTurniereOK Then BT_FTP_Del.Enabled = True Else BT_FTP_Del.Enabled = False
        Else
            BT_MUpload.Enabled = False
            BT_FTP_Del.Enabled = False
        End If


        ' The Autorun decision below reads BT_Generate.Enabled, so it depends on what this
        ' connection test leaves in that button.
        BT_TestConnect_Click(Nothing, Nothing, False)
        ' Autorun needs generation plus upload, or generation alone when only-generate mode is
        ' chosen; for example, an unreachable server with only-generate selected still allows it.
        If BT_MUpload.Enabled And BT_Generate.Enabled Then
            BT_Autorun.Enabled = True
        ElseIf BT_Generate.Enabled And RB_OnlyGenerate.Checked Then
            BT_Autorun.Enabled = True
        Else
            BT_Autorun.Enabled = False
        End If

    End Sub

    Private Sub RB_OnlyGenerate_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RB_OnlyGenerate.CheckedChanged
        Call TestConnections()
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler, so checking one fires it twice, once for each button;
    ''' both runs save the same final value.
    ''' </summary>
    Private Sub RB_NavLage_CheckedChanged(sender As System.Object, e As System.EventArgs) _
        Handles RB_NavLageOben.CheckedChanged, RB_NavLageLinks.CheckedChanged
        If RB_NavLageLinks.Checked Then
            My.Settings.NavLage = "links"
            GB_KlassenProReihe.Enabled = False
        Else
            My.Settings.NavLage = "oben"
            GB_KlassenProReihe.Enabled = True
        End If
        My.Settings.Save()
    End Sub

    Private Sub CB_VorlageLayout_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CB_VorlageLayout.SelectedIndexChanged
        My.Settings.VorlageLayout = CB_VorlageLayout.Text
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Uses the live, trimmed text of the name box rather than the saved setting, so the result
    ''' follows unsaved edits.
    ''' </summary>
    Private Function CheckUpDirExsist() As Boolean
        Dim ordner As String = Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "upload" & System.IO.Path.DirectorySeparatorChar & TB_DB_Name.Text.Replace("alderix_", "").Trim
        If System.IO.Directory.Exists(ordner) Then Return True Else Return False
    End Function

    Private Sub CB_AnzKlassenProReihe_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CB_AnzKlassenProReihe.SelectedIndexChanged
        My.Settings.AnzKlasseProReihe = CB_AnzKlassenProReihe.Text
        My.Settings.Save()
    End Sub

    Private Sub CB_Active_Tables_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_Active_Tables.CheckedChanged
        My.Settings.DoActiveTables = CB_Active_Tables.Checked
        My.Settings.Save()
    End Sub

    Private Sub CB_Starters_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_Starters.CheckedChanged
        My.Settings.DoStarters = CB_Starters.Checked
        My.Settings.Save()
        If CB_Starters.Checked Then
            CB_NoQTTR.Enabled = True
            CB_StarterOnlyPaid.Enabled = True
            CB_StarterNoDoubles.Enabled = True
        Else
            CB_NoQTTR.Enabled = False
            CB_StarterOnlyPaid.Enabled = False
            CB_StarterNoDoubles.Enabled = False
        End If
    End Sub

    Private Sub CB_Winners_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_Winners.CheckedChanged
        My.Settings.DoWinners = CB_Winners.Checked
        My.Settings.Save()
    End Sub

    Private Sub TB_NavTextDel_Leave(sender As System.Object, e As System.EventArgs) Handles TB_NavTextDel.Leave
        TB_NavTextDel.Text = TB_NavTextDel.Text.Trim
        ' Only one trailing semicolon is dropped, so "a;b;" becomes "a;b" and "a;;" becomes "a;".
        If TB_NavTextDel.Text.EndsWith(";") Then
            TB_NavTextDel.Text = TB_NavTextDel.Text.Substring(0, TB_NavTextDel.Text.Length - 1)
        End If
        My.Settings.NavTextDel = TB_NavTextDel.Text
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' The stored codes are 0 for no sorting, 1 for sort and 2 for group sort, matching the Select
    ''' Case in DoSettings.
    ''' </summary>
    Private Sub RB_TypeSort_CheckedChanged(sender As System.Object, e As System.EventArgs) _
        Handles RB_TypeSort_GroupSort.CheckedChanged, RB_TypeSort_Sort.CheckedChanged, RB_TypeSort_Nothing.CheckedChanged
        If RB_TypeSort_GroupSort.Checked Then
            My.Settings.TypeSort = 2
        ElseIf RB_TypeSort_Sort.Checked Then
            My.Settings.TypeSort = 1
        Else
            My.Settings.TypeSort = 0
        End If
        My.Settings.Save()
    End Sub

    Private Sub RB_StartersSort_CheckedChanged(sender As System.Object, e As System.EventArgs) _
        Handles RB_Starters_Sort_TTR.CheckedChanged, RB_Starters_Sort_Name.CheckedChanged, RB_Starters_Sort_Number.CheckedChanged
        If RB_Starters_Sort_TTR.Checked Then
            My.Settings.StartersSort = 2
        ElseIf RB_Starters_Sort_Name.Checked Then
            My.Settings.StartersSort = 1
        Else
            My.Settings.StartersSort = 0
        End If
        My.Settings.Save()
    End Sub

    Private Sub CB_only_played_types_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_only_played_types.CheckedChanged
        My.Settings.only_played_types = CB_only_played_types.Checked
        My.Settings.Save()
    End Sub

    Private Sub CB_man_Upload_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_man_Upload.CheckedChanged
        My.Settings.man_Upload = CB_man_Upload.Checked
        My.Settings.Save()
        ' Turning manual upload on enables the upload button with a shorter label; turning it off
        ' disables the button until TestConnections runs again.
        If My.Settings.man_Upload Then
            BT_MUpload.Text = "Man.-Hochl."
            BT_MUpload.Enabled = True
        Else
            BT_MUpload.Text = "Hochladen"
            BT_MUpload.Enabled = False
        End If
    End Sub

    Private Sub TP_Settings_Enter(sender As System.Object, e As System.EventArgs) Handles TP_Settings.Enter
        Dim ordner As String = Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "upload" & System.IO.Path.DirectorySeparatorChar & My.Settings.Datenbankname.Replace("alderix_", "") & System.IO.Path.DirectorySeparatorChar
        ' The HTML button needs both index.html and index.content in the upload folder, which here
        ' is derived from the saved database name, not the text box.
        If System.IO.File.Exists(ordner & "index.html") And System.IO.File.Exists(ordner & "index.content") Then BT_HTML.Enabled = True Else BT_HTML.Enabled = False
    End Sub

#End Region

    ''' <summary>
    ''' Builds the connection string from the text boxes, so unsaved edits are used, and picks the
    ''' provider by the Connector value.
    ''' </summary>
    Private Function DBAbfrage(ByVal Query As String) As DataTable
        Dim pro As String = ""
        Dim cns As String = ""
        Select Case Connector
            Case "MySQL.NET"
                pro = "MySql.Data.MySqlClient"
                cns = "server=" & TB_DB_Pfad.Text.Trim() & "; user id=" & TB_DB_Username.Text.Trim() & _
              "; password=" & TB_DB_Passwort.Text.Trim() & "; database=" & TB_DB_Name.Text.Trim() & "; port=" & TB_DB_Port.Text.Trim()
            Case "MySQL.ODBC"
                pro = "System.Data.Odbc"
                cns = "Driver={MySQL ODBC 5.1 Driver};server=" & TB_DB_Pfad.Text.Trim() & "; user=" & TB_DB_Username.Text.Trim() & _
                   "; password=" & TB_DB_Passwort.Text.Trim() & "; database=" & TB_DB_Name.Text.Trim() & "; port=" & TB_DB_Port.Text.Trim() & "; Option=3;"
            Case "MySQL.ODBC8"
                pro = "System.Data.Odbc"
                cns = "Driver={MySQL ODBC 8.0 Unicode Driver};server=" & TB_DB_Pfad.Text.Trim() & "; user=" & TB_DB_Username.Text.Trim() & _
                   "; password=" & TB_DB_Passwort.Text.Trim() & "; database=" & TB_DB_Name.Text.Trim() & "; port=" & TB_DB_Port.Text.Trim() & "; Option=3;"
        End Select
        ' Replace is case-sensitive and hits every occurrence, so "SELECT * FROM groups" becomes
        ' "SELECT * FROM Playgroups".
        If IsPlaygroups Then Query = Query.Replace("groups", "Playgroups")
        Return Database.Query(DbProviderFactories.GetFactory(pro), cns, Query, Nothing)
    End Function

    ''' <summary>
    ''' Searches the display names of the uninstall entries under HKLM for a case-insensitive
    ''' substring match; an empty name returns False without reading the registry.
    ''' </summary>
    Private Function IsInstalled(ByVal ProgramName As String) As Boolean
        If Not ProgramName = "" Then
            Dim SoftwareKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall"
            Dim displayName As Object
            Dim rk As RegistryKey = Registry.LocalMachine
            Dim sk As RegistryKey = Registry.LocalMachine
            For Each skName As String In rk.OpenSubKey(SoftwareKey).GetSubKeyNames()
                displayName = sk.OpenSubKey(SoftwareKey & "\" & skName).GetValue("DisplayName")
                If Not displayName Is Nothing Then
                    ' Partial matches count, so "mysql" matches any entry whose display name
                    ' contains it; the loop stops at the first hit.
                    If displayName.ToString.ToLower.Contains(ProgramName.ToLower) Then
                        Return True
                    End If
                End If
            Next
        End If
        Return False
    End Function

    ''' <summary>
    ''' Builds the WinSCP session options from the saved settings, decrypting the stored password as
    ''' DoSettings does.
    ''' </summary>
    Function FTP_Daten() As WinSCP.SessionOptions
        Dim sessionOptions As New WinSCP.SessionOptions
        With sessionOptions
            .HostName = My.Settings.FTP_Host
            .UserName = My.Settings.FTP_Login
            .Password = AES_Decrypt(My.Settings.FTP_Passwort, "ENCRYPTION_KEY_PLACEHOLDER")
            .PortNumber = My.Settings.FTP_Port
            ' The FTP mode is set for every protocol, though only an FTP session uses it.
            If My.Settings.FTP_passiv = True Then
                .FtpMode = WinSCP.FtpMode.Passive
            Else
                .FtpMode = WinSCP.FtpMode.Active
            End If
            ' Any protocol text other than "SFTP" or "FTP" leaves the Protocol property untouched.
            If (My.Settings.FTP_Protokoll = "SFTP") Then
                .Protocol = WinSCP.Protocol.Sftp
                If My.Settings.FTP_accept_all Then
                    .GiveUpSecurityAndAcceptAnySshHostKey = True
                Else
                    ' The fingerprint comes from the text box rather than from My.Settings, unlike
                    ' the other session values here.
                    .SshHostKeyFingerprint = TB_FTP_SSH.Text.Trim()
                End If
            ElseIf My.Settings.FTP_Protokoll = "FTP" Then
                .Protocol = WinSCP.Protocol.Ftp
            End If
        End With
        Return sessionOptions
    End Function

    ''' <summary>
    ''' Uploads each listed file, relative to the local upload folder, into FTP_REMOTE over a single
    ''' session. The Boolean results are converted to the Integer return type, so success yields -1
    ''' and failure yields 0.
    ''' </summary>
    Function FTP_Upload(ByVal Dateiliste As List(Of String)) As Integer
        TS_ProgressBar.Value = 0
        TS_Label.Text = "FTP-Upload läuft..."
        Refresh()
        TS_ProgressBar.Maximum = Dateiliste.Count
        ' Local paths follow the name text box with "alderix_" removed and trimmed, for example
        ' "alderix_open" maps to upload\open\.
        Dim f_pfad As String = Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "upload" & System.IO.Path.DirectorySeparatorChar & TB_DB_Name.Text.Replace("alderix_", "").Trim & System.IO.Path.DirectorySeparatorChar
        Dim FTP_REMOTE As String = FTPRegex(My.Settings.FTP_Remote)
        Try
            Dim sessionOptions As WinSCP.SessionOptions = FTP_Daten()
            ' Using closes the session when the loop ends or when an exception leaves the block
            ' for the Catch.
            Using session As New WinSCP.Session

                session.Open(sessionOptions)

                Dim transferOptions As New WinSCP.TransferOptions
                transferOptions.TransferMode = WinSCP.TransferMode.Binary

                For Each Datei As String In Dateiliste
                    Dim transferResult As WinSCP.TransferOperationResult
                    ' EscapeFileMask makes wildcard characters in a file name literal, and the
                    ' False argument keeps the local files after upload.
                    transferResult = session.PutFiles(session.EscapeFileMask(f_pfad & Datei.Trim()), FTP_REMOTE, False, transferOptions)
                    ' Check() throws on a failed file, so the Catch below reports the upload as failed.
                    transferResult.Check()
                    TS_ProgressBar.Value = TS_ProgressBar.Value + TS_ProgressBar.Step
                    Refresh()
                Next
                TB_Log.Text += DateTime.Now & " - Hochladen erfolgreich." & vbNewLine
            End Using
            ' A complete upload resets the failure counter that the Catch below increments.
            FTP_False = 0
            Return True
        Catch ex As Exception
            TB_Log.Text += DateTime.Now & " - Hochladen nicht erfolgreich! Fehler: " & ex.ToString() & vbNewLine
            ' After a failed upload the stored hash list is emptied and saved, as DoSettings also
            ' does.
            FileHashes.Clear()
            SaveFileHashes()
            FTP_False += 1
            Return False
        End Try
    End Function

End Class
