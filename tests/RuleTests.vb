Imports System.IO

''' <summary>The rules that the jobs rest on, where they can fail.</summary>
Public Class RuleTests
    Inherits FormTests

    ''' <summary>
    ''' After the first Update the eight-row log makes lasthrnumber 9, and a second Update appends
    ''' the same box scores again, numbered 9 to 16 instead of starting over at 1.
    ''' </summary>
    <Fact>
    Public Sub UpdateContinuesAnExistingLog()
        Dim league = UpdatedLeague(main)
        PickLeague(main, league)
        Assert.Equal(9, lasthrnumber)
        Answering(AddressOf main.cmdUpdate.PerformClick)
        Dim log = File.ReadAllLines(league & "news/html/box_scores/100hrdatabase.txt")
        Assert.Equal(16, log.Length)
        Assert.StartsWith("9,""04/05/2010"",11,", log(8))
        Assert.StartsWith("16,""04/06/2010"",12,", log(15))
    End Sub

    <Fact>
    Public Sub UpdateReadsTheLeaguesLastGame()
        Dim league = NewLeague()
        Dim games = league & "import_export/games.csv"
        ' The rows of game 3 begin with "3;"; with them dropped, home runs dated 04/06 must still
        ' reach the log.
        File.WriteAllLines(games, File.ReadAllLines(games).Where(Function(row) Not row.StartsWith("3;")))
        PickLeague(main, league)
        Answering(AddressOf main.cmdUpdate.PerformClick)
        Dim log = File.ReadAllLines(league & "news/html/box_scores/100hrdatabase.txt")
        Assert.Contains(log, Function(row) row.Contains(",""04/06/2010"","))
    End Sub

    <Fact>
    Public Sub CancelledDialogsAndTooShortFoldersLeaveTheStateAsItWas()
        main.Show()
        ' Cancelling Open Database before any log is picked leaves Reports disabled.
        Answering(AddressOf main.mnuOpenDatabase.PerformClick, Cancelled)
        Assert.False(main.cmdReports.Enabled)
        Dim league = NewLeague()
        PickLeague(main, league)
        ' A cancelled dialog and a name whose folder part is only "/" both leave opendir and the
        ' league list as they were.
        For Each typed In {Cancelled, "/_"}
            Answering(AddressOf main.mnuOpen.PerformClick, typed)
            Assert.Equal(league & "news/html/box_scores/", opendir)
            Assert.Equal({"100, Coastal League"}, main.cmbLeague.Items.Cast(Of String)())
        Next
    End Sub

    <Fact>
    Public Sub GenerateAllLinksEachPageToItsHittersLeague()
        Dim reports = OpenReports(main)
        Dim teamlist = openexport & "teamlist.txt"
        ' Moving team 2 to league 200 checks that each page links to the league of its own
        ' hitter's team, not one league for all pages.
        File.WriteAllText(teamlist, File.ReadAllText(teamlist).Replace("2,2010,100,", "2,2010,200,"))
        reports.cmdGenerateAllHTML.PerformClick()
        Assert.Contains("league_100_home.html", File.ReadAllText(openexport & "home_run_log_11.html"))
        Assert.Contains("league_200_home.html", File.ReadAllText(openexport & "home_run_log_21.html"))
    End Sub

    <Fact>
    Public Sub PlayerGenerateStartsItsCountsAfreshAndCountsExtraInnings()
        Dim reports = OpenReports(main)
        reports.cmbPlayers.SelectedItem = "Al Adams, 11"
        reports.cmdPlayerGenerate.PerformClick()
        reports.cmbPlayers.SelectedItem = "Ed Evans, 21"
        reports.cmdPlayerGenerate.PerformClick()
        Assert.Equal(2, reports.lstReport.Items.Count)
        ' Ed Evans has two rows, both off Dan Dean (R): the 10th inning at home and the 3rd away,
        ' on different dates. first is 0 even though Al Adams's report had a 1st-inning home run,
        ' so every count starts again at each Generate.
        Assert.Equal({2, 0, 0, 1, 1, 1, 1, 0, 0}, {rhp, lhp, first, third, extra, homehomer, awayhomer, multihomer, leadoff})
    End Sub

    <Fact>
    Public Sub TeamPageShowsThreeDecimalsOfAnyOtherRecord()
        Dim reports = OpenReports(main)
        reports.cmbTeams.SelectedItem = "2010, Harbor Town Hawks"
        reports.cmdGenerateTeam.PerformClick()
        Answering(AddressOf reports.cmdCreateTeamHTML.PerformClick)
        Dim page = File.ReadAllText(openexport & "home_run_log_2010_Harbor_Town_Hawks.html")
        ' The Hawks' 2-1 record, 0.667 in teamlist.txt, is shown as .667.
        Assert.Contains("<td class=""sc"">2</td><td class=""sc"">1</td>" & vbCrLf & "<td class=""sc"">.667</td>", page)
    End Sub

End Class
