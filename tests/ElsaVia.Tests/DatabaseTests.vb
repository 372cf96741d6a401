Imports System.Data
Imports System.Data.Common
Imports ElsaVia.Lorroto.Tools.DataAccess

<TestFixture>
Public Class DatabaseTests

    ''' <summary>
    ''' Connection string for the demo database on the local MySQL server, port 3306; only the
    ''' direct Database calls of the last test use it.
    ''' </summary>
    Private Const Demo As String = "server=127.0.0.1; user id=root; password=alderix; database=alderix_demo; port=3306"

    <SetUp>
    Public Sub SetUp()
        ' Each test starts from the default settings with the licence accepted and without the
        ' upload folder, so the layout copy checked below must be made after the folder was
        ' removed.
        App.Reset()
        If Directory.Exists(App.UploadFolder) Then Directory.Delete(App.UploadFolder, True)
        ' The Dialogs returned by Start is disposed right away, which stops its timer before the
        ' test clicks anything.
        App.Start().Dispose()
    End Sub

    <Test>
    Public Sub TheDbTestSavesTheSettingsCopiesTheLayoutAndEnablesGenerating()
        App.Window.TB_DB_Pfad.Text = "127.0.0.1"
        Using d = App.Click(App.Window.BT_TestConnect)
            Assert.That(d.Text, Does.Contain("Verbindung zur Datenbank erfolgreich hergestellt."))
        End Using
        Assert.That(App.Window.BT_Generate.Enabled, [Is].True)
        Assert.That(File.Exists(Path.Combine(App.UploadFolder, "default_left.html")), [Is].True)
        Assert.That(App.Window.RB_NavLageOben.Enabled AndAlso App.Window.RB_NavLageLinks.Enabled, [Is].True)
        ' Reload reads the stored settings back, so the check shows that the host was saved and
        ' not only held in memory.
        Settings.Reload()
        Assert.That(Settings.Datenbankpfad, [Is].EqualTo("127.0.0.1"))
    End Sub

    <Test>
    Public Sub AWrongPasswordOrDatabaseIsReportedAndGeneratingStaysOff()
        ' Both fields are set to the right values on each pass and then one is broken, so the
        ' first pass tests a wrong password and the second a wrong database name.
        For Each field In {App.Window.TB_DB_Passwort, App.Window.TB_DB_Name}
            App.Window.TB_DB_Passwort.Text = "alderix"
            App.Window.TB_DB_Name.Text = "alderix_demo"
            field.Text = "falsch"
            Using d = App.Click(App.Window.BT_TestConnect)
                Assert.That(d.Text, Does.Contain("Keine Verbindung zur Datenbank: "))
            End Using
            Assert.That(App.Window.TB_Log.Text, Does.Contain("Keine Verbindung zur Datenbank: "))
            Assert.That(App.Window.BT_Generate.Enabled, [Is].False)
        Next
        Settings.Reload()
        ' After the reload the stored password is still the correct one, so neither failed attempt
        ' saved the wrong value.
        Assert.That(Settings.Datenbankpasswort, [Is].EqualTo("alderix"))
    End Sub

    <Test>
    Public Sub EachConnectorReachesTheDatabase()
        For Each connector In {"MySQL.NET", "MySQL.ODBC", "MySQL.ODBC8"}
            App.Window.Connector = connector
            ' Switching generating off first makes the Enabled check below depend on this
            ' connector's test alone, not on an earlier pass.
            App.Window.BT_Generate.Enabled = False
            Using d = App.Click(App.Window.BT_TestConnect)
                Assert.That(d.Text, Does.Contain("erfolgreich"), connector)
            End Using
            Assert.That(App.Window.BT_Generate.Enabled, [Is].True, connector)
        Next
    End Sub

    <Test>
    Public Sub QueryTakesParametersAndUpdateWritesChangedRowsBack()
        Dim factory = DbProviderFactories.GetFactory("MySql.Data.MySqlClient")
        ' One Int32 input parameter @id with value 2 is bound into the query text, so only the
        ' club with Club_Id 2 is selected.
        Dim parameters As New List(Of DbParameter) From {Database.CreateParameter(factory, "@id", DbType.Int32, ParameterDirection.Input, 2)}
        Dim club = Database.Query(factory, Demo, "SELECT * FROM club WHERE Club_Id = @id", parameters)
        Assert.That(club.TableName, [Is].EqualTo("club"))
        Assert.That(club.Rows.Count, [Is].EqualTo(1))
        Assert.That(club.Rows(0)("Club_Name"), [Is].EqualTo("TSV Beispielhausen"))

        club.Rows(0)("Club_Name") = "TSV Beispielhausen 1910"
        ' Update writes the changed row back; the query below reads it again from the database,
        ' this time with the id in the text and Nothing for the parameters.
        Database.Update(factory, Demo, club)
        Try
            Assert.That(Database.Query(factory, Demo, "SELECT * FROM club WHERE Club_Id = 2", Nothing).Rows(0)("Club_Name"), [Is].EqualTo("TSV Beispielhausen 1910"))
        Finally
            club.Rows(0)("Club_Name") = "TSV Beispielhausen"
            Database.Update(factory, Demo, club)
        End Try
    End Sub
End Class
