Imports System.Text.RegularExpressions

<TestFixture>
Public Class GenerateTests

    <SetUp>
    Public Sub SetUp()
        ' Each test starts from the default settings with the licence accepted, loads the
        ' tournament data again through Tournament.Load and removes the upload folder, so every
        ' page a test reads comes from its own generation run.
        App.Reset()
        Tournament.Load()
        If Directory.Exists(App.UploadFolder) Then Directory.Delete(App.UploadFolder, True)
    End Sub

    Private Shared Function Page(name As String) As String
        ' Pages are read from the upload folder, where generation writes them.
        Return File.ReadAllText(Path.Combine(App.UploadFolder, name))
    End Function

    Private Shared Sub AssertNoPlaceholderLeft(name As String)
        ' The pattern catches three forms of unsubstituted template placeholder, for example
        ' "%TYPE_NAME%", "%12%" or "%3.5%", and "#2.1#"; any match fails the test and names the
        ' page.
        Assert.That(Regex.IsMatch(Page(name), "%[A-Z_]+%|%\d+(\.\d)?%|#\d+\.\d#"), [Is].False, name & " still holds a placeholder")
    End Sub

    Private Shared Function Generate() As Dialogs
        ' The window is opened first, and the Dialogs returned by Start is disposed at once, which
        ' stops its timer.
        App.Start().Dispose()
        Dim d = App.Click(App.Window.BT_Generate)
        Assert.That(App.Window.TB_Log.Text, Does.Contain("Generierung abgeschlossen"))
        Assert.That(App.Window.TB_Log.Text, Does.Not.Contain("ABBRUCH"))
        ' No answers are given, so any modal window opened while generating would be confirmed
        ' automatically and recorded in Seen; an empty Seen means that generation opened none.
        Assert.That(d.Seen, [Is].Empty)
        ' The caller owns the returned Dialogs and disposes it, which stops its polling timer.
        Return d
    End Function

    <Test>
    Public Sub GeneratingWritesTheWholeSiteOfTheDemoTournament()
        ' An empty entry in the list of words to drop from the navigation is skipped.
        Settings.NavTextDel = "Einzel;"
        ' Saving writes the changed value to the stored settings before Generate opens the window.
        Settings.Save()
        Generate().Dispose()
        For Each name In {"index.html", "active_tables.html", "starters.html", "winners.html", "zeitplan.html", "type_1.html", "type_2.html", "type_3.html",
                          "group_1.html", "group_2.html", "group_3.html", "ko_type_1_0_0.html", "ko_type_2_0_0.html"}
            AssertNoPlaceholderLeft(name)
        Next
        Assert.That(Page("index.html"), Does.Contain("Demo Open 2026"))
        ' With "Einzel" dropped from the navigation texts, class 1 "Herren Einzel" is linked as
        ' "Herren " with a trailing space, under a group heading that reads "Einzel".
        Assert.That(Page("index.html"), Does.Contain("<SPAN class='alderix_nav_group'>Einzel</SPAN>" & vbNewLine & "<ul class=""nav_bar_classes"">" & vbNewLine & "<li><a href='./type_1.html' class='alderix_nav_link'>Herren </a></li>"))
        Assert.That(Page("ko_type_1_0_0.html"), Does.Contain("<span class='alderix_kowinner'>Adler, Anton</span>"))
        Assert.That(Page("winners.html"), Does.Contain("Engel, Emil"))
        Assert.That(Page("turnierinfo.xml"), Does.Contain("<ort>Musterstadt</ort>"))
        Assert.That(File.Exists(Path.Combine(App.UploadFolder, "timestamp.js")), [Is].True)
        Assert.That(File.ReadAllText(Path.Combine(App.UploadFolder, "Urkunde.txt")), Does.Contain("1;1;1;Herren Einzel;Anton Adler;TTC Musterstadt"))
    End Sub

    Private Shared Function Winner(name As String) As String
        ' Wraps a name in the span that marks a knockout winner, as the bracket pages are expected
        ' to write it.
        Return "<span class='alderix_kowinner'>" & name & "</span>"
    End Function

    <Test>
    Public Sub KnockoutsUpTo32WithAndWithoutThirdPlace()
        For Each size In {2, 4, 8, 16, 32}
            For third = 0 To 1
                ' Type numbers are 10 + size + third, so size 8 gives types 18 and 19; across
                ' sizes 2 to 32 the ten numbers run from 12 to 43 and never collide, because the
                ' sizes differ by at least 2.
                Dim type = 10 + size + third
                Tournament.AddType(type, 1, size, third:=third)
                Tournament.AddKnockout(type, size)
                ' Only classes with the third-place flag get the extra match 50001 of group 999,
                ' between the players with IDs 6 and 8.
                If third = 1 Then Tournament.AddMatch(type, 999, 50001, 6, 8)
            Next
        Next
        Generate().Dispose()
        For Each size In {2, 4, 8, 16, 32}
            For third = 0 To 1
                Dim name = "ko_type_" & (10 + size + third) & "_0_0.html"
                AssertNoPlaceholderLeft(name)
                Assert.That(Page(name), Does.Contain(size & "er KO-System / Hauptrunde"))
                Assert.That(Page(name), Does.Contain("<SPAN class='alderix_ko_ergebnisse' title='11 : 7" & vbCrLf & "9 : 11"))
                ' The winner cell spans half the field's rows, but at least one: size 2 gives
                ' rowspan 1, and size 32 gives 16.
                Assert.That(Page(name), Does.Contain("<td rowspan='" & Math.Max(size \ 2, 1) & "'>" & Winner("Adler, Anton") & "</td>"))
                ' Comparing with third = 1 makes the check work both ways: "Fuchs, Fritz" must be
                ' on the pages that have the third-place match and absent from all others.
                Assert.That(Page(name).Contains("<td>Fuchs, Fritz</td>"), [Is].EqualTo(third = 1), name)
            Next
        Next
    End Sub

    <Test>
    Public Sub SixtyFourAndHundredTwentyEightFieldsAreSplitIntoPartsAndAFinalPage()
        Tournament.AddType(64, 1, 64)
        Tournament.AddKnockout(64, 64)
        Tournament.AddType(128, 1, 128)
        Tournament.AddKnockout(128, 128)
        Generate().Dispose()
        ' One page is expected per 32 fields, numbered from 1, plus a final page numbered 0: two
        ' parts for 64 fields and four for 128.
        For Each name In {"ko_type_64_1_0.html", "ko_type_64_2_0.html", "ko_type_64_0_0.html", "ko_type_128_1_0.html", "ko_type_128_2_0.html", "ko_type_128_3_0.html", "ko_type_128_4_0.html", "ko_type_128_0_0.html"}
            AssertNoPlaceholderLeft(name)
        Next
        ' Part 2 of 64 starts with first-round match 17, players 33 and 34: demo players 5 and 6.
        Assert.That(Page("ko_type_64_2_0.html"), Does.Contain("(Felder 33-64)"))
        Assert.That(Page("ko_type_64_2_0.html"), Does.Contain(Winner("Engel, Emil") & "</div><div class='ko_spieler'>Fuchs, Fritz</div>"))
        Assert.That(Page("ko_type_128_4_0.html"), Does.Contain("(Felder 97-128)"))
        Assert.That(Page("ko_type_64_0_0.html"), Does.Contain("<td rowspan='1'>" & Winner("Adler, Anton") & "</td>"))
        ' The final page's winner cell spans one row at 64 fields and two rows at 128.
        Assert.That(Page("ko_type_128_0_0.html"), Does.Contain("<td rowspan='2'>" & Winner("Adler, Anton") & "</td>"))
        ' The class page is expected to link the last part under the label "KO-97-128".
        Assert.That(Page("type_128.html"), Does.Contain("ko_type_128_4_0.html'>KO-97-128"))
    End Sub

    <Test>
    Public Sub ACompleteKnockoutPlacesEveryPlayer()
        Tournament.AddType(30, 1, 8, komplett:=1)
        For round = 3 To 1 Step -1
            For line = 1 To 4
                Tournament.AddMatch(30, 999, round * 1000 + line, Tournament.Player(2 * line - 1), Tournament.Player(2 * line))
            Next
        Next
        Generate().Dispose()
        AssertNoPlaceholderLeft("ko_type_30_0_0.html")
        Dim html = Page("ko_type_30_0_0.html")
        Assert.That(html, Does.Contain("8er KO-System / Hauptrunde (Komplett KO)"))
        ' Placement final 1004 between players 7 and 8 gives places 7 and 8.
        Assert.That(html, Does.Contain("<td class=xl6527402 >Graf, Gustav</td>" & vbNewLine & "<td class='alderix_xl1527402 ko_emptycolumn'>7.</td>"))
        Assert.That(html, Does.Contain("<td class=xl6527412 >Hahn, Heinz</td>" & vbNewLine & "<td class='alderix_xl1527402 ko_emptycolumn'>8.</td>"))
    End Sub

    <Test>
    Public Sub SystemElevenShowsTwelveFourPlayerKnockouts()
        Tournament.AddType(31, 1, 48, system:=11)
        For round = 2 To 1 Step -1
            For line = 1 To 24
                ' System 11 with 48 fields gets two rounds of 24 matches each and is expected to
                ' be shown as twelve 4-player knockouts.
                Tournament.AddMatch(31, 999, round * 1000 + line, Tournament.Player(2 * line - 1), Tournament.Player(2 * line))
            Next
        Next
        Generate().Dispose()
        AssertNoPlaceholderLeft("ko_type_31_0_0.html")
        Dim html = Page("ko_type_31_0_0.html")
        Assert.That(html, Does.Contain("TOP48 / Platzierungsrunde (12 x 4er-KO)"))
        Assert.That(html, Does.Contain("<td class=xl6527402 >Adler, Anton</td>"))
        ' At least one part of that page is expected to be hidden with display:none.
        Assert.That(html, Does.Contain("style='display:none'"))
    End Sub

    <Test>
    Public Sub TopFortyEightPlacesMainAndConsolationRound()
        Tournament.AddType(32, 1, 0, system:=5)
        For group = 999 To 1000
            For nr = 1 To 48
                ' Groups 999 and 1000 each get matches 1 to 48 between Tournament.Player(nr) and
                ' Tournament.Player(nr + 1); the first group is expected on page _0_0 as places
                ' 1-24, and the second on _0_1 as places 25-48.
                Tournament.AddMatch(32, group, nr, Tournament.Player(nr), Tournament.Player(nr + 1))
            Next
        Next
        Generate().Dispose()
        AssertNoPlaceholderLeft("ko_type_32_0_0.html")
        AssertNoPlaceholderLeft("ko_type_32_0_1.html")
        ' Match 48 decides places 1 and 2, in the consolation round 25 and 26.
        Assert.That(Page("ko_type_32_0_0.html"), Does.Contain("TOP48 / Platzierungsrunde 1-24"))
        Assert.That(Page("ko_type_32_0_0.html"), Does.Contain("<td class='ko_platz'>1.</td><td class='ko_platz'>2.</td></tr>" & vbNewLine & "</table>"))
        Assert.That(Page("ko_type_32_0_1.html"), Does.Contain("<td class='ko_platz'>25.</td><td class='ko_platz'>26.</td></tr>" & vbNewLine & "</table>"))
        ' The class page links the second bracket as "ER/25-48".
        Assert.That(Page("type_32.html"), Does.Contain("ko_type_32_0_1.html'>ER/25-48"))
    End Sub

    <Test>
    Public Sub TopTwentyFourAndTopThirtyTwoNameOpenPlacesByTheirOrigin()
        Tournament.AddType(33, 1, 0, system:=12)
        Tournament.AddType(34, 1, 0, system:=13)
        For nr = 1 To 60
            ' Type 33 gets 44 matches and type 34 gets all 60; in match 13 of type 33 and match 17
            ' of type 34 the first player is 0 and the sixth argument is 0 instead of -1, and the
            ' page is expected to name that open place "Verlierer (4)".
            If nr <= 44 Then Tournament.AddMatch(33, 999, nr, If(nr = 13, 0, Tournament.Player(nr)), Tournament.Player(nr + 1), If(nr = 13, 0, -1))
            Tournament.AddMatch(34, 999, nr, If(nr = 17, 0, Tournament.Player(nr)), Tournament.Player(nr + 1), If(nr = 17, 0, -1))
        Next
        Generate().Dispose()
        AssertNoPlaceholderLeft("ko_type_33_0_0.html")
        AssertNoPlaceholderLeft("ko_type_34_0_0.html")
        Assert.That(Page("ko_type_33_0_0.html"), Does.Contain("TOP24 / Platzierungsrunde"))
        Assert.That(Page("ko_type_33_0_0.html"), Does.Contain("<tr><td>13</td><td class='ko_spieler'>Verlierer (4)</td>"))
        Assert.That(Page("ko_type_33_0_0.html"), Does.Contain("<tr><td>33</td><td class='ko_spieler'>" & Winner("Engel, Emil")))
        Assert.That(Page("ko_type_33_0_0.html"), Does.Contain("<td class='ko_platz'>1.</td><td class='ko_platz'>2.</td></tr>" & vbNewLine & "<tr><td>34</td>"))
        Assert.That(Page("ko_type_34_0_0.html"), Does.Contain("TOP32 / Platzierungsrunde"))
        Assert.That(Page("ko_type_34_0_0.html"), Does.Contain("<tr><td>17</td><td class='ko_spieler'>Verlierer (4)</td>"))
        ' For type 34 the row after the final placing is match 46, where for type 33 it is match
        ' 34.
        Assert.That(Page("ko_type_34_0_0.html"), Does.Contain("<td class='ko_platz'>1.</td><td class='ko_platz'>2.</td></tr>" & vbNewLine & "<tr><td>46</td>"))
    End Sub

    <Test>
    Public Sub AConsolationRoundGetsItsOwnBracket()
        Tournament.AddType(35, 1, 8, trost:=1)
        Tournament.AddKnockout(35, 8)
        ' The second knockout goes into group 1000, which is expected on its own page, _0_1, as
        ' the consolation round.
        Tournament.AddKnockout(35, 8, group:=1000)
        Generate().Dispose()
        AssertNoPlaceholderLeft("ko_type_35_0_1.html")
        Assert.That(Page("ko_type_35_0_1.html"), Does.Contain("8er KO-System / Trostrunde"))
        Assert.That(Page("ko_type_35_0_1.html"), Does.Contain("<td rowspan='4'>" & Winner("Adler, Anton") & "</td>"))
        Assert.That(Page("type_35.html"), Does.Contain("ko_type_35_0_1.html'>KO-TROST"))
        ' The winners page lists the consolation round of class 35 as a separate entry.
        Assert.That(Page("winners.html"), Does.Contain("Klasse 35 (Trostrunde)"))
    End Sub

    <Test>
    Public Sub SwissAndTeamClassesGetTheirGroupAndMatchPages()
        Tournament.AddType(36, 1, 0, system:=4)
        ' Group 9 of class 36 is written straight into the database, and the standings rows below
        ' belong to it.
        Tournament.Execute("INSERT INTO Playgroups (Grou_ID, Grou_Type_ID, Grou_Name) VALUES (9, 36, 'S')", Nothing)
        For position = 1 To 4
            ' The parameters @p0, @p1 and @p2 take position, 10 - position and 30 - position, so
            ' position 1 gets Buchholz 9 and fine Buchholz 29, the row that the type_36.html check
            ' expects.
            Tournament.Execute("INSERT INTO playerpergroup (PPGr_Grou_ID, PPGr_Play_ID, PPGr_Position, PPGr_Games, PPGr_Buchholz, PPGr_FeinBuchholz) VALUES (9, @p0, @p0, '1 : 0', @p1, @p2)", {position, 10 - position, 30 - position})
        Next
        Tournament.AddMatch(36, 9, 1, 1, 2)
        ' A match not yet played, whose raw result is still NULL.
        Tournament.Execute("ALTER TABLE matches MODIFY Matc_ResultRaw VARCHAR(100) NULL", Nothing)
        ' AddMatch returns the new match's ID, which becomes @p0 of the update.
        Tournament.Execute("UPDATE matches SET Matc_ResultRaw = NULL, Matc_Winner_ID = 0 WHERE Matc_ID = @p0", {Tournament.AddMatch(36, 9, 2, 3, 4)})
        ' Class 3 gets a knockout size of 2, so its final 1001 between entries 1000001 and 1000002
        ' is the only match of the bracket; the single match 1 is tied to that final through
        ' parent.
        Tournament.Execute("UPDATE type SET Type_KOSize = 2 WHERE Type_Id = 3", Nothing)
        Dim final = Tournament.AddMatch(3, 999, 1001, 1000001, 1000002)
        Tournament.AddMatch(3, 999, 1, 9, 11, parent:=final, teamSystemMatch:=1)
        ' A team final still going on: no winner, but a score.
        Tournament.AddType(37, 4, 2)
        Dim running = Tournament.AddMatch(37, 999, 1001, 1000001, 1000002, winner:=0)
        ' Only the first side's team result is set to 2, with winner 0, and the bracket is
        ' expected to link the match page with the score "2 : 0".
        Tournament.Execute("UPDATE matches SET Matc_ResultTeam1 = 2 WHERE Matc_ID = @p0", {running})
        Generate().Dispose()
        AssertNoPlaceholderLeft("type_36.html")
        Assert.That(Page("type_36.html"), Does.Contain("Klasse 36 - Schweizer System"))
        Assert.That(Page("type_36.html"), Does.Contain("<TH class='alderix_gh_saetze'>BHZ</TH><TH class='alderix_gh_baelle'>fBHZ</TH></TR>"))
        Assert.That(Page("type_36.html"), Does.Contain("<TD>1 : 0</TD><TD>9</TD><TD>29</TD></TR>"))
        Assert.That(Page("group_9.html"), Does.Contain("<TD>Adler, Anton</TD><TD>Brandt, Bernd</TD><TD>11:7 | 9:11 | 11:5 | 11:8</TD><TD>3:1</TD>"))
        ' The team group page lists each team match with its single matches.
        Assert.That(Page("group_3.html"), Does.Contain("TTC Musterstadt I gegen TSV Beispielhausen I"))
        Assert.That(Page("group_3.html"), Does.Contain("<TD>1</TD><TD>A - X</TD><TD>Imhof, Ingo</TD><TD>K&uuml;hn, Klaus</TD>"))
        Assert.That(Page("ko_type_3_0_0.html"), Does.Contain("<A HREF='./match_" & final & ".html' class='alderix_ko_ergebnisse'>0 : 0</A>"))
        Assert.That(Page("ko_type_37_0_0.html"), Does.Contain("<A HREF='./match_" & running & ".html' class='alderix_ko_ergebnisse'>2 : 0</A>"))
        AssertNoPlaceholderLeft("match_" & final & ".html")
        Assert.That(Page("match_" & final & ".html"), Does.Contain("<TD colspan=4>Sieger: TTC Musterstadt I</TD><TD>1 : 0</TD>"))
    End Sub

    <Test>
    Public Sub NavigationOnTopOrLeftInEachClassOrder()
        Tournament.AddType(40, 1, 0)
        Tournament.AddType(41, 1, 0)
        Settings.NavLage = "oben"
        Settings.TypeSort = 1
        ' With navigation on top and four classes per row, TypeSort 1 is expected to order the
        ' classes by name: Herren Doppel, Herren Einzel, Klasse 40 and Klasse 41, after which
        ' Mannschaft Herren opens the second row.
        Settings.AnzKlasseProReihe = "4"
        Settings.Save()
        Generate().Dispose()
        Assert.That(Page("index.html"), Does.Contain("<td><a href='./active_tables.html' class='alderix_nav_link_fix'>Aktive Tische</a></td>"))
        Assert.That(Page("index.html"), Does.Contain("<td><a href='./type_2.html' class='alderix_nav_link'>Herren Doppel</a></td><td><a href='./type_1.html' class='alderix_nav_link'>Herren Einzel</a></td>"))
        Assert.That(Page("index.html"), Does.Contain("Klasse 41</a></td></TR><TR><td><a href='./type_3.html' class='alderix_nav_link'>Mannschaft Herren</a></td>"))

        ' The second pass starts over from the default settings and freshly loaded data and
        ' changes only TypeSort, so type 1 is expected before type 2 in the list layout.
        App.Reset()
        Tournament.Load()
        Settings.TypeSort = 0
        Settings.Save()
        Generate().Dispose()
        Assert.That(Page("index.html"), Does.Contain("<li><a href='./starters.html' class='alderix_nav_link_fix'>Teilnehmer</a></li>"))
        Assert.That(Page("index.html"), Does.Contain("<li><a href='./type_1.html' class='alderix_nav_link'>Herren Einzel</a></li>" & vbNewLine & "<li><a href='./type_2.html' class='alderix_nav_link'>Herren Doppel</a></li>"))
    End Sub

    <Test>
    Public Sub AFailedDataLoadWritesNoPage()
        ' Without the club table, loading the clubs fails and generation is expected to stop.
        Tournament.Execute("DROP TABLE club", Nothing)
        App.Start().Dispose()
        App.Click(App.Window.BT_Generate).Dispose()
        Assert.That(App.Window.TB_Log.Text, Does.Contain("ABBRUCH bei GrabClubs"))
        Assert.That(App.Window.TB_Log.Text, Does.Contain("Fehler bei Vereinsermittlung"))
        Assert.That(App.Window.TB_Log.Text, Does.Not.Contain("Generierung abgeschlossen"))
        ' Only the two default layout pages may be in the folder; EquivalentTo ignores their
        ' order.
        Assert.That(Directory.GetFiles(App.UploadFolder, "*.html").Select(Function(f) Path.GetFileName(f)), [Is].EquivalentTo({"default_left.html", "default_top.html"}))
    End Sub

    <Test>
    Public Sub ResetAndCopyLayoutAgainClearTheGeneratedPages()
        Generate().Dispose()
        ' Press("Yes") answers the confirmation question, and the returned Dialogs records its
        ' text.
        Using d = App.Click(App.Window.BT_Reset, Dialogs.Press("Yes"))
            Assert.That(d.Text, Does.Contain("Wollen sie wirklich neustarten?"))
        End Using
        Assert.That(File.Exists(Path.Combine(App.UploadFolder, "index.html")), [Is].False)
        Assert.That(File.Exists(Path.Combine(App.UploadFolder, "default_left.html")), [Is].True)
        ' Resetting removes the generated pages but keeps the layout files and timestamp.js.
        Assert.That(File.Exists(Path.Combine(App.UploadFolder, "timestamp.js")), [Is].True)

        File.WriteAllText(Path.Combine(App.UploadFolder, "tooltip.css"), "geändert")
        ' Copying the layout again is expected to remove timestamp.js and to overwrite the changed
        ' tooltip.css with the template from vorlagen/default.
        App.Click(App.Window.BT_CopyLayoutAgain).Dispose()
        Assert.That(File.Exists(Path.Combine(App.UploadFolder, "timestamp.js")), [Is].False)
        Assert.That(Page("tooltip.css"), [Is].EqualTo(File.ReadAllText(Path.Combine(Application.StartupPath, "vorlagen", "default", "tooltip.css"))))
    End Sub
End Class
