Imports System.IO

''' <summary>One test a job, run through the forms' own handlers on the sample league.</summary>
Public Class JobTests
    Inherits FormTests

    ''' <summary>
    ''' Start runs the application's own startup, and Run blocks until the main window closes, so
    ''' the timer's first tick reads the menu and then closes that window to let Run return.
    ''' </summary>
    <Fact>
    Public Sub StartOpensTheMainWindow()
        Dim app As New Global.WindowsApplication1.My.MyApplication
        Dim menu As String() = Nothing
        Dim timer As New Timer With {.Interval = 50, .Enabled = True}
        ' The timer is disposed at once so the handler runs a single time; if it never runs, menu
        ' stays Nothing and the assertion below fails.
        AddHandler timer.Tick, Sub()
                                   timer.Dispose()
                                   ' The first open form is expected to be a frmMain; any other
                                   ' form fails this assignment.
                                   Dim seen As frmMain = app.OpenForms(0)
                                   menu = seen.mnuStrip.Items.Cast(Of ToolStripItem)().Select(Function(i) i.Text).ToArray()
                                   seen.Close()
                               End Sub
        app.Run(New String() {})
        Assert.Equal({"Update Database", "Open Database"}, menu)
    End Sub

    <Fact>
    Public Sub UpdateDatabaseListsTheLeagues()
        Dim league = NewLeague()
        main.Show()
        ' The typed name is a placeholder file inside the box-score folder; opendir is expected to
        ' keep only the folder part, up to and including its last slash, and the export folder is
        ' expected at the league's root.
        Dim shown = Answering(AddressOf main.mnuOpen.PerformClick, league & "news/html/box_scores/_")
        Assert.Equal(league & "news/html/box_scores/", opendir)
        Assert.Equal(league & "import_export\", openexport)
        ' The sample has one league, listed as its number, a comma and its name.
        Assert.Equal({"100, Coastal League"}, main.cmbLeague.Items.Cast(Of String)())
        Assert.True(main.cmbLeague.Enabled)
        ' The menu action shows exactly one message box.
        Assert.Single(shown)
    End Sub

    <Fact>
    Public Sub PickingALeagueListsItsTeamsAndGames()
        Dim league = NewLeague()
        PickLeague(main, league)
        ' The header row and the All-Stars team are left out.
        Assert.Equal({"1,2010,100,""North"",""Port City"",""Gulls"",1,1,1,0.5,""Gull Field""",
                      "2,2010,100,""South"",""Harbor Town"",""Hawks"",2,1,1,0.667,""Hawk Park"""},
                     File.ReadAllLines(league & "import_export/teamlist.txt"))
        ' Game 9 is a type 1 game and does not count.
        Assert.Equal(1, fbox)
        ' Games 1 to 3 are counted, so fbox is the first and lbox the last game that Update reads.
        Assert.Equal(3, lbox)
        ' The log name is the league number followed by hrdatabase.txt. With no log yet,
        ' lasthrnumber is 1, the number that the first logged home run gets, while an eight-row
        ' log gives 9.
        Assert.Equal("100hrdatabase.txt", hrdatabase)
        Assert.Equal(1, lasthrnumber)
        Assert.True(main.cmdUpdate.Enabled)
    End Sub

    <Fact>
    Public Sub UpdateLogsEveryHomeRun()
        Dim league = NewLeague()
        PickLeague(main, league)
        ' Update shows one message.
        Dim shown = Answering(AddressOf main.cmdUpdate.PerformClick)
        Assert.Equal({"Finished Updating!"}, shown)
        ' Each row holds the running number, date, hitter id and team number, pitcher id and team
        ' number, inning, runners on, outs and opponent; the 10th-inning home run is logged as
        ' "10th inning".
        Assert.Equal({"1,""04/05/2010"",11,1,23,2,""1st inning"",""0 on"",""0 out"",""at Harbor Town Hawks"",""2""",
                      "2,""04/05/2010"",11,1,24,2,""9th inning"",""3 on"",""2 out"",""at Harbor Town Hawks"",""2""",
                      "3,""04/05/2010"",21,2,14,1,""10th inning"",""1 on"",""1 out"",""vs Port City Gulls"",""2""",
                      "4,""04/06/2010"",21,2,14,1,""3rd inning"",""2 on"",""1 out"",""at Port City Gulls"",""1""",
                      "5,""04/06/2010"",11,1,23,2,""2nd inning"",""1 on"",""0 out"",""vs Harbor Town Hawks"",""1""",
                      "6,""04/06/2010"",11,1,23,2,""5th inning"",""0 on"",""1 out"",""vs Harbor Town Hawks"",""1""",
                      "7,""04/06/2010"",11,1,24,2,""7th inning"",""2 on"",""2 out"",""vs Harbor Town Hawks"",""1""",
                      "8,""04/06/2010"",12,1,24,2,""8th inning"",""0 on"",""2 out"",""vs Harbor Town Hawks"",""1"""},
                     File.ReadAllLines(league & "news/html/box_scores/100hrdatabase.txt"))
        ' temp.txt must be gone from the box-score folder once Update finishes.
        Assert.False(File.Exists(league & "news/html/box_scores/temp.txt"))
        Assert.True(main.cmdReports.Enabled)
    End Sub

    <Fact>
    Public Sub OpenDatabaseTakesAnExistingLog()
        ' The log is made through a second frmMain; because folders and log name live in
        ' modGlobals, main opening the finished log is what sets them here.
        Dim league = UpdatedLeague(New frmMain)
        main.Show()
        Answering(AddressOf main.mnuOpenDatabase.PerformClick, league & "news/html/box_scores/100hrdatabase.txt")
        ' Opening a log sets opendir to its folder and hrdatabase to its bare file name.
        Assert.Equal(league & "news/html/box_scores/", opendir)
        Assert.Equal("100hrdatabase.txt", hrdatabase)
        Assert.True(main.cmdReports.Enabled)
    End Sub

    <Fact>
    Public Sub ReportsListsPlayersAndTeamYears()
        Dim reports = OpenReports(main)
        ' Cy Cole (13) and Frank Fox (22) appear in no log row, so this list is not built from the
        ' log alone; each entry reads name, comma, id.
        Assert.Equal({"Al Adams, 11", "Bob Baker, 12", "Cy Cole, 13", "Dan Dean, 14", "Ed Evans, 21", "Frank Fox, 22", "Gus Gray, 23", "Hal Hill, 24"},
                     reports.cmbPlayers.Items.Cast(Of String)())
        Assert.Equal({"2010, Harbor Town Hawks", "2010, Port City Gulls"}, reports.cmbTeams.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub PlayerGenerateListsTheHittersHomeRuns()
        Dim reports = OpenReports(main)
        reports.cmbPlayers.SelectedItem = "Al Adams, 11"
        reports.cmdPlayerGenerate.PerformClick()
        ' Al Adams hit log rows 1, 2, 5, 6 and 7; the report numbers them from 1, puts the
        ' pitcher's hand after his name and the pitcher's team with its division.
        Assert.Equal(5, reports.lstReport.Items.Count)
        Assert.Equal({"1", "04/05/2010", "Al Adams", "Port City", "Gus Gray (L)", "Harbor Town (South)", "1st inning", "0 on", "0 out", "at Harbor Town Hawks", "Hawk Park"},
                     reports.lstReport.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))
        ' Against pitcher 23 (L) in rows 1, 5 and 6 and pitcher 24 (R) in rows 2 and 7, rhp is 2
        ' and lhp 3. Two home runs on 04/05 and three on 04/06 make multihomer 2 and threehomer 1;
        ' rows marked "at" are away (2), "vs" home (3).
        Assert.Equal({2, 3, 2, 1, 0, 2, 3}, {rhp, lhp, multihomer, threehomer, fourhomer, awayhomer, homehomer})
    End Sub

    <Fact>
    Public Sub PlayerCreateHtmlWritesThePage()
        Dim reports = OpenReports(main)
        reports.cmbPlayers.SelectedItem = "Al Adams, 11"
        reports.cmdPlayerGenerate.PerformClick()
        Assert.Equal({"Report Generated!"}, Answering(AddressOf reports.cmdHTML.PerformClick))
        ' The page is named by the player id and written to the export folder.
        Dim page = File.ReadAllText(openexport & "home_run_log_11.html")
        Assert.Contains("<title>Al Adams Home Run Log</title>", page)
        Assert.Contains("vs. RHP:</td><td class=""sl"">2</td>", page)
        Assert.Contains("Multiple HR Games:</td><td class=""sl"">2</td>", page)
        Assert.Contains("<td class=""slg"">1</td><td class=""scg"">04/05/2010</td><td class=""scg"">Port City</td><td class=""scg"">Gus Gray (L)</td>", page)
        Assert.Contains("<td class=""sl"">2</td><td class=""sc"">04/05/2010</td><td class=""sc"">Port City</td><td class=""sc"">Hal Hill (R)</td>", page)
    End Sub

    <Fact>
    Public Sub GenerateAllWritesAPageForEveryHitter()
        Dim reports = OpenReports(main)
        reports.cmdGenerateAllHTML.PerformClick()
        ' Only the three hitters in the log get a page; pitchers 14, 23 and 24 get none.
        Assert.Equal({"home_run_log_11.html", "home_run_log_12.html", "home_run_log_21.html"},
                     Directory.GetFiles(openexport, "home_run_log_*").Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
        Dim page = File.ReadAllText(openexport & "home_run_log_21.html")
        Assert.Contains("<title>Ed Evans Home Run Log</title>", page)
        Assert.Contains("<td class=""slg"">2</td><td class=""scg"">04/06/2010</td><td class=""scg"">Harbor Town</td><td class=""scg"">Dan Dean (R)</td>", page)
    End Sub

    <Fact>
    Public Sub TeamGenerateListsTheTeamsHomeRuns()
        Dim reports = OpenReports(main)
        reports.cmbTeams.SelectedItem = "2010, Port City Gulls"
        reports.cmdGenerateTeam.PerformClick()
        ' Log rows 1, 2 and 5 to 8 are Port City's: five by Al Adams, then row 8 by Bob Baker.
        Assert.Equal({"Al Adams", "Al Adams", "Al Adams", "Al Adams", "Al Adams", "Bob Baker"},
                     reports.lstReport.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(2).Text))
        ' Pitcher 23 (L) in rows 1, 5 and 6 and pitcher 24 (R) in rows 2, 7 and 8 give rhp 3 and
        ' lhp 3; row 2 is the only "3 on" and row 1 the only "0 on", "0 out".
        Assert.Equal({3, 3, 2, 4, 1, 1}, {rhp, lhp, awayhomer, homehomer, threeon, leadoff})
    End Sub

    <Fact>
    Public Sub TeamCreateHtmlWritesThePage()
        Dim reports = OpenReports(main)
        reports.cmbTeams.SelectedItem = "2010, Port City Gulls"
        reports.cmdGenerateTeam.PerformClick()
        Assert.Equal({"Report Generated!"}, Answering(AddressOf reports.cmdCreateTeamHTML.PerformClick))
        Dim page = File.ReadAllText(openexport & "home_run_log_2010_Port_City_Gulls.html")
        Assert.Contains("<title>2010 Port City Gulls Home Run Log</title>", page)
        ' The Gulls' 1-1 record, 0.5 in teamlist.txt, is shown as .500.
        Assert.Contains("<td class=""sc"">1</td><td class=""sc"">1</td>" & vbCrLf & "<td class=""sc"">.500</td><td class=""sc"">1</td>", page)
        ' Team rows are numbered across the whole team, so Bob Baker's home run is 6.
        Assert.Contains("<td class=""sl"">6</td><td class=""sc"">04/06/2010</td><td class=""sc"">Bob Baker</td><td class=""sc"">Harbor Town (South)</td><td class=""sc"">Hal Hill (R)</td>", page)
    End Sub

End Class
