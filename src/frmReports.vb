''' <summary>
''' Builds home-run reports from a home-run data file and two lookup files: players.csv, whose
''' fields are separated by semicolons, and teamlist.txt, which holds eleven comma-delimited fields
''' per team-season. Loading the form fills the player and team pickers. The two Generate buttons
''' scan the home-run file, tally counters and fill lstReport with one row per home run. The two
''' HTML buttons then write a page from those counters and rows, so each needs its Generate button
''' to run first. The counters, ID, idplayer, teamyear, teamcity, passedID, dte and endstring live
''' outside these procedures and carry results from one handler to the next, while the all-players
''' button counts and writes in one pass per player.
''' </summary>
Public Class frmReports

    Private Sub frmReports_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Drops the last 21 characters of opendir and appends import_export\. Every players.csv,
        ' teamlist.txt and HTML path below is built on openexport, so this must run before any
        ' button does. opendir must be longer than 21 characters, or Left receives a negative
        ' length.
        openexport = Strings.Left(opendir, Len(opendir) - 21) & "import_export\"
        ' These locals receive the eleven teamlist.txt fields in file order. Only year, city and
        ' team reach the combo box; the rest are still read so that each pass of Input ends
        ' exactly at the next record.
        Dim pnum As String

        Dim year As String
        Dim city As String
        Dim subleague As String
        Dim team As String
        Dim wins As String
        Dim loser As String
        Dim pct As String
        Dim finish As String
        Dim league As String

        ' cnt is the 1-based character position where the next semicolon-separated field starts
        ' within the current line. It is set back to 1 for every line.
        Dim cnt As Integer
        ' File number 1 is free here because no other sequential file is open at load time. Each
        ' line is read whole with LineInput into the shared dte and then split by hand.
        FileOpen(1, openexport & "players.csv", OpenMode.Input)
        Dim num As String, fname As String, lname As String

        Dim stadium As String
        cnt = 1
        Do While Not EOF(1)
            dte = LineInput(1)

            ' Finds the semicolon that closes the first field, so the id is the text from cnt up
            ' to that semicolon. A line without any semicolon makes InStr return 0, which gives
            ' Mid a negative length.
            endstring = InStr(cnt, dte, ";", CompareMethod.Text)
            num = Mid(dte, cnt, endstring - cnt)
            ' Val returns 0 for text that does not begin with a number. Lines whose first field is
            ' not numeric, such as a heading or a blank line, are therefore skipped, and so is an
            ' id of 0.
            If Val(num) <> 0.0 Then
                cnt = endstring + 1
                endstring = InStr(cnt, dte, ";", CompareMethod.Text)
                ' Quotes are stripped from the names but not from the id. The id field must
                ' therefore be bare digits for Val to read it.
                fname = Replace(Mid(dte, cnt, endstring - cnt), """", "")
                cnt = endstring + 1
                endstring = InStr(cnt, dte, ";", CompareMethod.Text)
                lname = Replace(Mid(dte, cnt, endstring - cnt), """", "")


                cmbPlayers.Items.Add(fname & " " & lname & ", " & Val(num))
            End If
            ' Positions are per line, so cnt goes back to the start before the next line is read.
            cnt = 1
        Loop
        FileClose(1)

        'open teamlist file
        FileOpen(1, openexport & "teamlist.txt", OpenMode.Input)

        ' Input reads one comma-delimited, optionally quoted field per call, so each pass consumes
        ' exactly one eleven-field team-season record. A record with fewer fields would shift
        ' every later record out of step.
        Do While Not EOF(1)
            Input(1, pnum)
            Input(1, year)
            Input(1, league)
            Input(1, subleague)
            Input(1, city)
            Input(1, team)
            Input(1, wins)
            Input(1, loser)
            Input(1, finish)
            Input(1, pct)
            Input(1, stadium)

            ' Example: a year of 1985, city Rivertown and team Cats give "1985, Rivertown Cats".
            ' cmdGenerateTeam_Click splits this at the comma into teamyear and teamcity, and it
            ' compares teamcity with "city team" built the same way from teamlist.txt.
            cmbTeams.Items.Add(Val(year) & ", " & city & " " & team)
        Loop
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Builds the single-player view. It zeroes the shared counters and takes the id from the
    ''' selected player. It then scans the home-run file once, tallying each of that hitter's home
    ''' runs and adding one lstReport row per home run, with names and places looked up. The
    ''' counters, rows, ID and passedID it leaves behind are what cmdHTML_Click writes out.
    ''' </summary>
    Private Sub cmdPlayerGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPlayerGenerate.Click
        ' Every counter is shared and only ever incremented, so each must be zeroed before a scan.
        ' Otherwise a second click would add onto the first click's totals.
        rhp = 0
        lhp = 0
        first = 0
        second = 0
        third = 0
        fourth = 0
        fifth = 0
        sixth = 0
        seventh = 0
        eighth = 0
        ninth = 0
        extra = 0
        noneout = 0
        oneout = 0
        twoout = 0
        none = 0
        oneon = 0
        twoon = 0
        threeon = 0
        leadoff = 0
        Dim datepassed As String
        Dim recid As String

        Dim hitterteam As String, venue As String, stadium As String
        Dim inning As String
        Dim ing As String
        ' ID numbers the rows from 1. After the scan it is one more than the number of rows, and
        ' the HTML writers rely on that to know how many rows to emit.
        ID = 1
        awayhomer = 0
        homehomer = 0
        ' cnt counts extra home runs on the same date as the previous one: 0 after a game's first
        ' home run, 1 after its second, and so on. As an Integer it starts at 0.
        Dim cnt As Integer
        multihomer = 0
        threehomer = 0
        fourhomer = 0
        ' lastdate holds the date of this hitter's previous home run. It starts as "" so the first
        ' one always opens a new game.
        Dim lastdate As String = ""


        Dim pitcher As String, pitcherteam As String, hitter As String, outs As String, menon As String
        ' The p-prefixed locals take the eleven teamlist.txt fields. They are reused by all three
        ' team lookups made for each row.
        Dim ptabv As String, pyear As String, pleague As String, psubleague As String, pcity As String, pteam As String
        Dim pwins As String, ploser As String, pfinish As String, ppct As String, pstadium As String
        ' here's where we can add up stats for the hr type and inning....
        endstring = InStr(cmbPlayers.Text, ",", CompareMethod.Binary)
        ' Example: "First Last, 12" has its first comma at position 11 and a length of 14, so
        ' Right takes the last 3 characters, " 12", and Trim leaves "12". idplayer is later
        ' compared as text with the hitter field, so "12" and "012" would not match.
        idplayer = Trim(Strings.Right(cmbPlayers.Text, Len(cmbPlayers.Text) - endstring))

        lstReport.Items.Clear()
        ' The player column is hidden because every row belongs to the same hitter, and the
        ' hitter-team column is shown. cmdGenerateTeam_Click does the reverse.
        hdrPlayer.Width = 0
        hdrPlyrTeam.Width = 100
        ' The home-run file stays open as number 1 for the whole scan. Every lookup inside the
        ' loop therefore uses number 2, opening and closing it around each search.
        FileOpen(1, opendir & hrdatabase, OpenMode.Input)
        Do While Not EOF(1)
            ' Each record is eleven fields in this order. All eleven are read even for other
            ' hitters, so that the next Input starts at the next record.
            Input(1, recid)
            Input(1, datepassed)
            Input(1, hitter)
            Input(1, hitterteam)
            Input(1, pitcher)
            Input(1, pitcherteam)
            Input(1, inning)
            Input(1, menon)
            Input(1, outs)
            Input(1, venue)
            Input(1, stadium)
            ' The comparison is textual, so the hitter field must be written exactly as the id
            ' appears in the player list.
            If hitter = idplayer Then


                ' Multi-homer games are detected only when a hitter's home runs on the same date
                ' sit next to each other among that hitter's records. Because lastdate changes
                ' only for matching records, other hitters' records in between do not break a run.
                If datepassed = lastdate Then
                    cnt = cnt + 1
                Else

                    ' When the date changes, the run that just ended is classified by cnt. A value
                    ' of 1 means two home runs and adds only to multihomer; 2 adds to threehomer
                    ' and multihomer; 3 adds to fourhomer and multihomer; 4 or more falls to Case
                    ' Is > 0 and adds only to multihomer; 0 adds nothing. Example: dates D, D, D,
                    ' E raise cnt to 1 and then 2, and at E the case-2 branch runs before the
                    ' reset.
                    Select Case cnt
                        Case 2
                            threehomer = threehomer + 1
                            multihomer = multihomer + 1
                        Case 3
                            fourhomer = fourhomer + 1
                            multihomer = multihomer + 1
                        Case Is > 0
                            multihomer = multihomer + 1
                    End Select
                    ' The new date's first home run counts as 0 extra.
                    cnt = 0
                End If
                ' A venue whose first two characters are "at" counts as away. Any other text,
                ' including an empty venue, counts as home.
                If Strings.Left(venue, 2) = "at" Then
                    awayhomer = awayhomer + 1
                Else
                    homehomer = homehomer + 1
                End If

                ' int here is a character position for Mid. It is reused by the player-file
                ' lookups further down in this loop.
                Dim int As Integer = 1
                ' The inning is the first space-separated token of the inning text. With no
                ' space, InStr gives 0 and Mid gets a negative length.
                endstring = InStr(int, inning, " ", CompareMethod.Text)
                ing = Mid(inning, int, endstring - int)

                ' Left drops the token's last two characters before Val is applied. The token
                ' "7th" becomes "7" and adds to seventh, while "11th" becomes 11 and adds to
                ' extra. A token shorter than two characters gives Left a negative length, and a
                ' value of 0 or below matches no case and is not counted.
                Select Case Val(Strings.Left(ing, Len(ing) - 2))
                    Case 1
                        first = first + 1
                    Case 2
                        second = second + 1
                    Case 3
                        third = third + 1
                    Case 4
                        fourth = fourth + 1
                    Case 5
                        fifth = fifth + 1
                    Case 6
                        sixth = sixth + 1
                    Case 7
                        seventh = seventh + 1
                    Case 8
                        eighth = eighth + 1
                    Case 9
                        ninth = ninth + 1
                    Case Is > 9
                        extra = extra + 1
                End Select

                ' Men-on text must match exactly; anything else is left out of every base count. A
                ' home run with "0 on" and "0 out" also adds to leadoff, so leadoff here means
                ' nobody on and nobody out.
                Select Case menon
                    Case "0 on"
                        none = none + 1
                        If outs = "0 out" Then
                            leadoff = leadoff + 1
                        End If
                    Case "1 on"
                        oneon = oneon + 1
                    Case "2 on"
                        twoon = twoon + 1
                    Case "3 on"
                        threeon = threeon + 1
                End Select

                ' Outs are tallied separately from men on. Text that matches none of these strings
                ' counts in no column.
                Select Case outs
                    Case "0 out"
                        noneout = noneout + 1
                    Case "1 out"
                        oneout = oneout + 1
                    Case "2 out"
                        twoout = twoout + 1
                End Select

                Dim lst As ListViewItem
                ' The item text is the row number and is also SubItems(0). The subitems added
                ' below become indices 1 to 10, which both HTML writers read by position: 1 date,
                ' 2 hitter, 3 hitter team, 4 pitcher, 5 pitcher team, 6 inning, 7 men on, 8 outs,
                ' 9 venue, 10 stadium. Changing the order of the Add calls changes what those
                ' pages print.
                lst = lstReport.Items.Add(ID)
                lst.SubItems.Add(datepassed)
                'Input hitter from DB hitter variable
                Dim fname As String, lname As String
                ' players.csv is read again from the top for every home run, once for the hitter
                ' and once for the pitcher. The work therefore grows with home runs times lines in
                ' the player file.
                FileOpen(2, openexport & "players.csv", OpenMode.Input)
                Dim num As String
                int = 1
                Do While Not EOF(2)
                    dte = LineInput(2)

                    endstring = InStr(int, dte, ";", CompareMethod.Text)
                    num = Mid(dte, int, endstring - int)
                    If Val(num) <> 0.0 Then
                        ' If no line carries this id, hitter keeps the raw id and the row shows
                        ' that.
                        If num = hitter Then
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            fname = Replace(Mid(dte, int, endstring - int), """", "")
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            lname = Replace(Mid(dte, int, endstring - int), """", "")
                            ' hitter becomes "first last", and Exit Do stops at the first line
                            ' whose id matches.
                            hitter = fname + " " + lname
                            Exit Do
                        End If
                    End If
                    int = 1
                Loop
                FileClose(2)
                lst.SubItems.Add(hitter)

                'Input hitter team from DB hitterteam variable
                FileOpen(2, openexport & "teamlist.txt", OpenMode.Input)


                ' The team is matched by abbreviation and by the year taken from the last four
                ' characters of the date. The date field must therefore end in a four-digit year
                ' that is written the same way as in teamlist.txt.
                Do While Not EOF(2)
                    Input(2, ptabv)
                    Input(2, pyear)
                    Input(2, pleague)
                    Input(2, psubleague)
                    Input(2, pcity)
                    Input(2, pteam)
                    Input(2, pwins)
                    Input(2, ploser)
                    Input(2, pfinish)
                    Input(2, ppct)
                    Input(2, pstadium)
                    If pyear = Strings.Right(datepassed, 4) Then ' we have the right year
                        If ptabv = hitterteam Then 'we have the right team
                            ' Only the city is shown for the hitter's team. If no team-season
                            ' matches, the abbreviation from the home-run record is shown instead.
                            hitterteam = pcity
                            ' passedID comes only from the first row's team league, and
                            ' cmdHTML_Click puts it into every menu link. If that team is not
                            ' found, passedID keeps whatever value it had before.
                            If ID = 1 Then passedID = pleague
                            Exit Do
                        End If
                    End If
                Loop
                FileClose(2)


                lst.SubItems.Add(hitterteam)

                'Input rhp....
                Dim throws As String
                ' This second pass over players.csv finds the pitcher. Besides the name, it reads
                ' the throwing-hand field and counts it.
                FileOpen(2, openexport & "players.csv", OpenMode.Input)
                int = 1
                Do While Not EOF(2)
                    dte = LineInput(2)

                    endstring = InStr(int, dte, ";", CompareMethod.Text)
                    num = Mid(dte, int, endstring - int)
                    If Val(num) <> 0.0 Then
                        If num = pitcher Then
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            fname = Replace(Mid(dte, int, endstring - int), """", "")
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            lname = Replace(Mid(dte, int, endstring - int), """", "")
                            ' Each pair of lines from here moves past one more semicolon-separated
                            ' field. The 24 pairs end on the 27th field, counting the id as the
                            ' first, and that field is read as the throwing hand. Adding or
                            ' removing a pair reads a different column.
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            int = endstring + 1
                            endstring = InStr(int, dte, ";", CompareMethod.Text)
                            ' If fewer semicolons remain in the line, InStr returns 0 and the Mid
                            ' length becomes negative.
                            throws = Mid(dte, int, endstring - int)
                            ' Only the codes "1" and "2" are counted, as right- and left-handed.
                            ' Any other value keeps its raw text inside the parentheses and adds
                            ' to neither count. rhp plus lhp is therefore the number of home runs
                            ' off pitchers found with a known hand.
                            Select Case throws
                                Case "1" 'L = db 2
                                    throws = "R"
                                    rhp = rhp + 1
                                Case "2"
                                    throws = "L"
                                    lhp = lhp + 1
                            End Select
                            ' Example: "First Last (R)". If no line matches, pitcher stays the raw
                            ' id, without parentheses.
                            pitcher = fname + " " + lname + " (" + throws + ")"
                            Exit Do 'found pitcher, get out of loop
                        End If
                    End If
                    int = 1
                Loop
                FileClose(2)
                lst.SubItems.Add(pitcher)

                FileOpen(2, openexport & "teamlist.txt", OpenMode.Input)

                ' This is the same year-and-abbreviation search as for the hitter's team, applied
                ' to the pitcher's team. An unmatched abbreviation stays as it is.
                Do While Not EOF(2)
                    Input(2, ptabv)
                    Input(2, pyear)
                    Input(2, pleague)
                    Input(2, psubleague)
                    Input(2, pcity)
                    Input(2, pteam)
                    Input(2, pwins)
                    Input(2, ploser)
                    Input(2, pfinish)
                    Input(2, ppct)
                    Input(2, pstadium)
                    If pyear = Strings.Right(datepassed, 4) Then ' we have the right year
                        If ptabv = pitcherteam Then 'we have the right team
                            ' The pitcher's team shows as its city, with its sub-league in
                            ' parentheses.
                            pitcherteam = pcity & " (" & psubleague & ")"
                            Exit Do
                        End If
                    End If
                Loop
                FileClose(2)


                'find team in teamlist.txt (matching idteam from database) so that team name can be displayed
                FileOpen(2, openexport & "teamlist.txt", OpenMode.Input)

                ' Here the record's stadium field holds a team abbreviation. The matching
                ' team-season's stadium name replaces it; if none matches, the abbreviation itself
                ' is shown.
                Do While Not EOF(2)
                    Input(2, ptabv)
                    Input(2, pyear)
                    Input(2, pleague)
                    Input(2, psubleague)
                    Input(2, pcity)
                    Input(2, pteam)
                    Input(2, pwins)
                    Input(2, ploser)
                    Input(2, pfinish)
                    Input(2, ppct)
                    Input(2, pstadium)
                    If pyear = Strings.Right(datepassed, 4) Then ' we have the right year
                        If stadium = ptabv Then 'we have the right team
                            stadium = pstadium
                            Exit Do
                        End If
                    End If
                Loop
                FileClose(2)


                ' pitcherteam is added only after the stadium lookup, but it still lands at index
                ' 5, because only the earlier Add calls determine its position.
                lst.SubItems.Add(pitcherteam)
                lst.SubItems.Add(inning)
                lst.SubItems.Add(menon)
                lst.SubItems.Add(outs)
                lst.SubItems.Add(venue)
                lst.SubItems.Add(stadium)
                ' ID advances only for rows actually added, so after the loop ID - 1 equals the
                ' row count.
                ID = ID + 1
                ' lastdate is set after the row is built, so the next matching record compares its
                ' date against this one.
                lastdate = datepassed
            End If
        Loop
        ' The last game's run never meets a date change inside the loop, so it is classified here
        ' by the same rules. With no home runs, cnt is 0 and nothing is added.
        Select Case cnt
            Case 2
                threehomer = threehomer + 1
                multihomer = multihomer + 1
            Case 3
                fourhomer = fourhomer + 1
                multihomer = multihomer + 1
            Case Is > 0
                multihomer = multihomer + 1
        End Select

        ' The pitcher and opponent columns are widened after filling, and they are shown in both
        ' views.
        hdrPitcher.Width = 100
        hdrPitcherTeam.Width = 100
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Writes the single-player page from the state cmdPlayerGenerate_Click left: the shared
    ''' counters, passedID, ID and lstReport's rows. The selected player text is split again here,
    ''' so the file and page are named after whoever is selected at this moment. The numbers and
    ''' rows still come from the last scan.
    ''' </summary>
    Private Sub cmdHTML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHTML.Click
        Dim outFile As System.IO.StreamWriter
        Dim hopenfor As String
        ' b is the 0-based row index into lstReport and starts at 0, the Integer default.
        Dim b As Integer
        Dim hBG As String

        Dim hfilename As String
        Dim fname As String
        Dim versionstring As String
        ' Only the major and minor version parts appear in the footer, for example "2.1".
        versionstring = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor

        endstring = InStr(cmbPlayers.Text, ",", CompareMethod.Binary)
        ' The text before the first comma is the display name used in the title and heading; for
        ' "First Last, 12" that is "First Last".
        fname = Mid(cmbPlayers.Text, 1, endstring - 1)
        idplayer = Trim(Strings.Right(cmbPlayers.Text, Len(cmbPlayers.Text) - endstring))
        ' Example: id 12 gives home_run_log_12.html in the import_export folder.
        ' cmdGenerateAllHTML_Click writes to the same name.
        hfilename = "home_run_log_" & idplayer & ".html"
        ' False means overwrite, so an earlier page for the same id is replaced rather than
        ' appended to.
        outFile = My.Computer.FileSystem.OpenTextFileWriter(openexport & hfilename, False)
        With outFile
            .Write("<html>" & vbCrLf)
            .Write("<head>" & vbCrLf)
            .Write("<meta http-equiv=""Content-Type"" content=""text/html; charset=windows-1252"">" & vbCrLf)
            .Write("<title>" & fname & " Home Run Log</title>" & vbCrLf)
            .Write("<link rel=""stylesheet"" type=""text/css"" href=""../news/html/styles.css"">" & vbCrLf)
            .Write("</head>" & vbCrLf & vbCrLf)
            .Write("<body bgcolor=""#616161"" style=""background-image:url('../news/html/images/sin_bg.jpg');"">" & vbCrLf & vbCrLf)
            .Write("<table class=""main"" width=""959"" cellspacing=""0"" cellpadding=""0"" align=""center"" style=""background-color:#FFFFFF;"">" & vbCrLf & vbCrLf)
            .Write("<tr><td style=""background-image:url('../news/html/images/menu_wide.jpg'); background-repeat:no-repeat"">" & vbCrLf)
            .Write("<table border=""0"" width=""959"" cellspacing=""0"" cellpadding=""0""><tr><td colspan=""3"">" & vbCrLf)
            .Write("<img src=""../news/html/images/pixel.gif"" border=""0"" width=""10"" height=""54""></td></tr><tr><td width=""10"">" & vbCrLf)
            .Write("<img src=""../news/html/images/pixel.gif"" border=""0"" width=""10"" height=""20""></td><td align=""right"" valign=""top"" class=""head_2"">" & vbCrLf)
            ' Every menu link embeds passedID as the league id. The page therefore links to the
            ' league of the team on the player's first listed home run.
            .Write("<a href=""../index.html"" class=""menu"">SION Home</a> | <a href=""../leagues/league_" & passedID & "_home.html"" class=""menu"">FBL</a> | <a href=""../leagues/league_" & passedID & "_scores.html"" class=""menu"">Scores</a> | <a href=""../leagues/league_" & passedID & "_standings.html"" class=""menu"">Standings</a> | <a href=""../leagues/league_" & passedID & "_stats.html"" class=""menu"">Stats</a> | <a href=""../leagues/league_" & passedID & "_teams.html"" class=""menu"">Teams</a> | <a href=""../leagues/league_" & passedID & "_players.html"" class=""menu"">Players</a> | <a href=""../leagues/league_" & passedID & "_transactions_0_0.html"" class=""menu"">Transactions</a> | <a href=""../history/league_" & passedID & "_index.html"" class=""menu"">History</a></td><td width=""10"">" & vbCrLf)
            .Write("</td></tr>" & vbCrLf & vbCrLf)
            .Write("</table>" & vbCrLf & vbCrLf)
            .Write("</td></tr>" & vbCrLf & vbCrLf)
            .Write("<tr><td style=""padding-top:6px;padding-left:12px;padding-bottom:12px;padding-right:12px;"">" & vbCrLf)
            .Write("<table cellspacing=""0"" cellpadding=""0"" class=""lpo"" width=""935""><tr><td class=""h4"" style=""padding-top:4px;font-size:24px;"">" & vbCrLf)
            .Write("" & fname & " Home Run Log</td></tr>" & vbCrLf)
            .Write("<tr><td style=""padding-top:12px;padding-bottom:0px;padding-left:12px;pading-right:12px;"">" & vbCrLf)
            .Write("<table class=""lpo"" cellpacing=""0"" cellpadding=""0"" width=""911"" style=""margin-bottom:12px;"" id=""table2""><tr><td valign=""top"" width=""114"" style=""padding:12px;"">" & vbCrLf)
            .Write("<img border=""0"" src=""../news/html/images/default_player_photo.jpg"" width=""90"" height=""135""></td><td valign=""top"" width=""683"" style=""padding-top:12px;padding-bottom:12px;"">" & vbCrLf)
            .Write("<table cellspacing=""0"" cellpadding=""0"" id=""table3""><tr>" & vbCrLf)
            .Write("<td class=""sc"" width=""100"">&nbsp;</td>" & vbCrLf)
            .Write("<td class=""sc"" width=""115"">&nbsp;</td>" & vbCrLf)
            .Write("<td class=""sc"" width=""135"">&nbsp;</td>" & vbCrLf)
            .Write("<td class=""sc"" width=""285"">&nbsp;</td></tr><tr>" & vbCrLf)
            ' This summary block shows hand counts, multi-homer games, home and road totals and
            ' leadoff home runs. The cell labelled Grandslams shows threeon, the count of home
            ' runs with three men on.
            .Write("<td class=""slb"">vs. RHP:</td><td class=""sl"">" & rhp & "</td>" & vbCrLf)
            .Write("<td class=""slb"">Multiple HR Games:</td><td class=""sl"">" & multihomer & "</td></tr><tr><td class=""slb"">vs. LHP:</td><td class=""sl"">" & vbCrLf)
            .Write(lhp & "</td><td class=""slb"">Three HR In Game:</td><td class=""sl"">" & threehomer & "</td></tr><tr><td class=""slb"">" & vbCrLf)
            .Write("&nbsp;</td><td class=""sl"">&nbsp;</td><td class=""slb"">Four HR In Game:</td><td class=""sl"">" & fourhomer & "</td></tr><tr><td class=""slb"">" & vbCrLf)
            .Write("HR At Home:</td><td class=""sl"">" & homehomer & "</td><td class=""slb"">&nbsp;</td><td class=""sl"">&nbsp;</td></tr><tr><td class=""slb"">" & vbCrLf)
            .Write("HR On Road:</td><td class=""sl"">" & awayhomer & "</td><td class=""slb"">&nbsp;</td><td class=""sl"">&nbsp;</td></tr><tr><td class=""slb"">" & vbCrLf)
            .Write("&nbsp;</td><td class=""sl"">&nbsp;</td><td class=""slb"">&nbsp;</td><td class=""sl"">&nbsp;</td></tr><tr><td class=""slb"">" & vbCrLf)
            .Write("Leadoff HR:</td><td class=""sl"">" & leadoff & "</td><td class=""slb"">&nbsp;</td><td class=""sl"">&nbsp;</td></tr><tr><td class=""slb"">" & vbCrLf)
            .Write("&nbsp;</td><td class=""sl"">&nbsp;</td><td class=""slb"">&nbsp;</td><td class=""sl"">&nbsp;</td></tr><tr><td class=""slb"">" & vbCrLf)
            .Write("Grandslams:</td><td class=""sl"">" & threeon & "</td><td class=""slb"">&nbsp;</td><td class=""sl"">&nbsp;</td></tr><tr><td class=""slb"">" & vbCrLf)
            .Write("&nbsp;</td><td class=""sl"">&nbsp;</td><td class=""slb"">&nbsp;</td><td class=""sl"">&nbsp;</td></tr><tr><td class=""slb"">" & vbCrLf)
            .Write("&nbsp;</td><td class=""sl"">&nbsp;</td><td class=""slb"">&nbsp;</td><td class=""sl""> &nbsp;</td></tr><tr><td class=""slb"">" & vbCrLf)
            .Write("&nbsp;</td><td class=""sl"">&nbsp;</td><td class=""slb"">&nbsp;</td><td class=""sl"">&nbsp;</td></tr></table></td><td valign=""top"" width=""114"" style=""padding:12px;"">" & vbCrLf)
            .Write("&nbsp;</td></tr></table>" & vbCrLf & vbCrLf)
            .Write("<table class=""lpo"" cellspacing=""0"" cellpadding=""0"" width=""911"" style=""margin-bottom:12px;"" id=""table1"">" & vbCrLf)
            .Write("<tr>" & vbCrLf)
            ' The inning table has nine numbered columns plus X. X is filled from extra, which
            ' holds every inning above nine.
            .Write("<td class=""h4"" colspan=""10"">Home Runs By Inning</td></tr>" & vbCrLf)
            .Write("<tr>" & vbCrLf)
            .Write("<td class=""hc"">1</td><td class=""hc"">2</td><td class=""hc"">3</td><td class=""hc"">4</td><td class=""hc"">" & vbCrLf)
            .Write("5</td><td class=""hc"">6</td><td class=""hc"">7</td><td class=""hc"">8</td><td class=""hc"">" & vbCrLf)
            .Write("9</td><td class=""hc"">X</td></tr>" & vbCrLf)
            .Write("<tr>" & vbCrLf)
            .Write("<td class=""sc"">" & first & "</td><td class=""sc"">" & second & "</td><td class=""sc"">" & third & "</td>" & vbCrLf)
            .Write("<td class=""sc"">" & fourth & "</td><td class=""sc"">" & fifth & "</td><td class=""sc"">" & sixth & "</td>" & vbCrLf)
            .Write("<td class=""sc"">" & seventh & "</td><td class=""sc"">" & eighth & "</td><td class=""sc"">" & ninth & "</td>" & vbCrLf)
            .Write("<td class=""sc"">" & extra & "</td></tr>" & vbCrLf)
            .Write("</table>" & vbCrLf & vbCrLf)
            .Write("<table class=""lpo"" cellspacing=""0"" cellpadding=""0"" width=""911"" style=""margin-bottom:12px;"" id=""table1"">" & vbCrLf)
            .Write("<tr>" & vbCrLf)
            ' The men-on columns 0 to 3 are filled from none, oneon, twoon and threeon.
            .Write("<td class=""h4"" colspan=""4"">Men On</td></tr>" & vbCrLf)
            .Write("<tr>" & vbCrLf)
            .Write("<td class=""hc"">0</td><td class=""hc"">1</td><td class=""hc"">2</td><td class=""hc"">3</td>" & vbCrLf)
            .Write("</tr>" & vbCrLf)
            .Write("<tr>" & vbCrLf)
            .Write("<td class=""sc"">" & none & "</td><td class=""sc"">" & oneon & "</td><td class=""sc"">" & twoon & "</td>" & vbCrLf)
            .Write("<td class=""sc"">" & threeon & "</td>" & vbCrLf)
            .Write("</tr>" & vbCrLf)
            .Write("</table>" & vbCrLf & vbCrLf)
            .Write("<table class=""lpo"" cellspacing=""0"" cellpadding=""0"" width=""911"" style=""margin-bottom:12px;"" id=""table1"">" & vbCrLf)
            .Write("<tr>" & vbCrLf)
            ' The outs columns 0 to 2 are filled from noneout, oneout and twoout.
            .Write("<td class=""h4"" colspan=""3"">Outs</td></tr>" & vbCrLf)
            .Write("<tr>" & vbCrLf)
            .Write("<td class=""hc"">0</td><td class=""hc"">1</td><td class=""hc"">2</td>" & vbCrLf)
            .Write("</tr>" & vbCrLf)
            .Write("<tr>" & vbCrLf)
            .Write("<td class=""sc"">" & noneout & "</td><td class=""sc"">" & oneout & "</td><td class=""sc"">" & twoout & "</td>" & vbCrLf)
            .Write("</tr>" & vbCrLf)
            .Write("</table>" & vbCrLf & vbCrLf)
            .Write("<table class=""lpo"" cellspacing=""0"" cellpadding=""0"" width=""911"" style=""margin-bottom:12px;"" id=""table1"">" & vbCrLf)
            .Write("<tr>" & vbCrLf)
            .Write("<td class=""h4"" colspan=""20"">Home Run Log</td></tr>" & vbCrLf)
            .Write("<tr>" & vbCrLf)
            ' The header leaves out a hitter column because every row is the same player. The loop
            ' below matches this by skipping SubItems(2).
            .Write("<td class=""h0"">HR#</td><td class=""hc"">Date</td><td class=""hc"">Team</td><td class=""hc"">Pitcher (Throws)</td><td class=""hc"">Opponent (League)</td><td class=""hc"">Inning</td><td class=""hc"">On</td><td class=""hc"">Out</td><td class=""hc"">Site</td><td class=""hc"">Stadium</td></tr>" & vbCrLf)
            ' The loop writes rows 0 to ID - 2, which is every row when lstReport was just filled.
            ' Example: three rows leave ID at 4, so b takes 0, 1 and 2. The list must hold at
            ' least ID - 1 rows for Items(b) to exist.
            Do While b <> ID - 1
                .Write("<tr>" & vbCrLf)
                ' A nonzero remainder converts to True, so odd rows get the plain sl and sc
                ' classes. Even rows, including the first, get the slg and scg classes, which
                ' stripes the table.
                If b Mod 2 Then
                    hBG = """sl"""
                    hopenfor = """sc"""
                Else
                    hBG = """slg"""
                    hopenfor = """scg"""
                End If
                .Write("<td class=" & hBG & ">" & lstReport.Items(b).SubItems(0).Text & "</td>")
                .Write("<td class=" & hopenfor & ">" & lstReport.Items(b).SubItems(1).Text & "</td>")
                ' Index 3 is the hitter's team city, 4 the pitcher with hand and 5 the opposing
                ' team with its sub-league. This matches the Team, Pitcher and Opponent header
                ' order.
                .Write("<td class=" & hopenfor & ">" & lstReport.Items(b).SubItems(3).Text & "</td>")
                .Write("<td class=" & hopenfor & ">" & lstReport.Items(b).SubItems(4).Text & "</td>")
                .Write("<td class=" & hopenfor & ">" & lstReport.Items(b).SubItems(5).Text & "</td>")
                .Write("<td class=" & hopenfor & ">" & lstReport.Items(b).SubItems(6).Text & "</td>")
                .Write("<td class=" & hopenfor & ">" & lstReport.Items(b).SubItems(7).Text & "</td>")
                .Write("<td class=" & hopenfor & ">" & lstReport.Items(b).SubItems(8).Text & "</td>")
                .Write("<td class=" & hopenfor & ">" & lstReport.Items(b).SubItems(9).Text & "</td>")
                .Write("<td class=" & hopenfor & ">" & lstReport.Items(b).SubItems(10).Text & "</td>")
                .Write("</tr>" & vbCrLf)
                b = b + 1
            Loop
            .Write("</table>" & vbCrLf & vbCrLf)
            .Write("</td></tr>" & vbCrLf)
            .Write("</table>" & vbCrLf & vbCrLf)
            .Write("</td></tr>" & vbCrLf)
            .Write("<tr> <td background=""../news/html/images/bg_bottom.jpg"">" & vbCrLf)
            .Write("<img src=""../news/html/images/si_logo_bottom.jpg"" border=""0"" width=""220"" height=""28""></td> </tr></table>" & vbCrLf)
            ' The footer date is the moment of writing, formatted as weekday, month name, day and
            ' four-digit year, followed by the product name and version.
            .Write("<table width=""800"" cellspacing=""0"" cellpadding=""0"" align=""center""><tr><td align=""center"" style=""color:#FFFFFF;""><br> " & Format(Now, "dddd, MMMM d, yyyy") & " -" & vbCrLf)
            .Write(" " & My.Application.Info.ProductName & " " & versionstring & "</td></tr></table>" & vbCrLf)
            .Write("</body>" & vbCrLf & vbCrLf)
            .Write("</html>")
            ' Close flushes and releases the file before the message box reports success.
            .Close()
        End With
        MsgBox("Report Generated!")
    End Sub

    ''' <summary>
    ''' Builds the team view. Every home run in the file is checked: its hitter's team abbreviation,
    ''' resolved for the selected year, must read as the selected "city team", and its date must end
    ''' in that year. Each match is counted and listed with the player column shown. The counters,
    ''' ID and rows it leaves feed cmdCreateTeamHTML_Click.
    ''' </summary>
    Private Sub cmdGenerateTeam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenerateTeam.Click
        ' The team page shows no multi-homer counts, so only the counters it prints are zeroed
        ' here.
        rhp = 0
        lhp = 0
        first = 0
        second = 0
        third = 0
        fourth = 0
        fifth = 0
        sixth = 0
        seventh = 0
        eighth = 0
        ninth = 0
        extra = 0
        noneout = 0
        oneout = 0
        twoout = 0
        none = 0
        oneon = 0
        twoon = 0
        threeon = 0

        ' here's where we can add up stats for the hr type and inning....
        ID = 1

        awayhomer = 0
        homehomer = 0
        leadoff = 0

        ' Example: "1985, Rivertown Cats" has its comma at 5, so teamyear is "1985" and teamcity
        ' is the trimmed rest, "Rivertown Cats". Both stay in shared variables for
        ' cmdCreateTeamHTML_Click.
        endstring = InStr(cmbTeams.Text, ",", CompareMethod.Binary)
        teamyear = Mid(cmbTeams.Text, 1, endstring - 1)


        teamcity = Trim(Mid(cmbTeams.Text, endstring + 1, Len(cmbTeams.Text) - endstring))


        lstReport.Items.Clear()
        ' This is the reverse of the player view. The player column is shown and the hitter-team
        ' column hidden, since every row belongs to one team.
        hdrPlayer.Width = 100
        hdrPlyrTeam.Width = 0
        ' The home-run file stays open as number 1 while number 2 is reopened for each lookup, as
        ' in the player view.
        FileOpen(1, opendir & hrdatabase, OpenMode.Input)

        Dim ptabv As String, pyear As String, pleague As String, psubleague As String, pcity As String, pteam As String
        Dim pwins As String, ploser As String, pfinish As String, ppct As String, pstadium As String
        Dim datepassed As String, recid As String
        Dim pitcher As String, pitcherteam As String, hitter As String, menon As String, outs As String
        Dim hitterteam As String, venue As String, inning As String, ing As String, stadium As String
        Dim lst As ListViewItem
        Do While Not EOF(1)

            Input(1, recid)
            Input(1, datepassed)
            Input(1, hitter)
            Input(1, hitterteam)
            Input(1, pitcher)
            Input(1, pitcherteam)
            Input(1, inning)
            Input(1, menon)
            Input(1, outs)
            Input(1, venue)
            Input(1, stadium)
            ' Every record, whatever its year, is first resolved against teamyear, turning the
            ' hitter's team abbreviation into "city team" so it can be compared with the picker's
            ' text. Unmatched abbreviations stay as they are and fail the comparison below.
            ' teamlist.txt is reopened for every record in the file.
            FileOpen(2, openexport & "teamlist.txt", OpenMode.Input)

            Do While Not EOF(2)
                Input(2, ptabv)
                Input(2, pyear)
                Input(2, pleague)
                Input(2, psubleague)
                Input(2, pcity)
                Input(2, pteam)
                Input(2, pwins)
                Input(2, ploser)
                Input(2, pfinish)
                Input(2, ppct)
                Input(2, pstadium)
                If pyear = teamyear Then
                    If hitterteam = ptabv Then
                        hitterteam = pcity & " " & pteam
                        Exit Do
                    End If
                End If
            Loop
            FileClose(2)
            ' Both the resolved name and the date's last four characters must match. This keeps
            ' home runs from another year, whose abbreviation happens to resolve to the same name,
            ' out of the count.
            If hitterteam = teamcity Then
                If Strings.Right(datepassed, 4) = teamyear Then
                    ' This is the same away rule as the player view: a venue beginning with "at"
                    ' is away, and anything else is home.
                    If Strings.Left(venue, 2) = "at" Then
                        awayhomer = awayhomer + 1
                    Else
                        homehomer = homehomer + 1
                    End If
                    Dim int As Integer = 1
                    endstring = InStr(int, inning, " ", CompareMethod.Text)
                    ' The inning token is parsed the same way as in cmdPlayerGenerate_Click, so it
                    ' has the same need for a space in the text.
                    ing = Mid(inning, int, endstring - int)

                    ' The last two characters of the token are dropped before Val. Example: "10th"
                    ' becomes 10 and counts as extra.
                    Select Case Val(Strings.Left(ing, Len(ing) - 2))
                        Case 1
                            first = first + 1
                        Case 2
                            second = second + 1
                        Case 3
                            third = third + 1
                        Case 4
                            fourth = fourth + 1
                        Case 5
                            fifth = fifth + 1
                        Case 6
                            sixth = sixth + 1
                        Case 7
                            seventh = seventh + 1
                        Case 8
                            eighth = eighth + 1
                        Case 9
                            ninth = ninth + 1
                        Case Is > 9
                            extra = extra + 1
                    End Select

                    ' Bases-empty, no-out home runs again count as leadoff, alongside the men-on
                    ' tally.
                    Select Case menon
                        Case "0 on"
                            none = none + 1
                            If outs = "0 out" Then
                                leadoff = leadoff + 1
                            End If
                        Case "1 on"
                            oneon = oneon + 1
                        Case "2 on"
                            twoon = twoon + 1
                        Case "3 on"
                            threeon = threeon + 1
                    End Select

                    Select Case outs
                        Case "0 out"
                            noneout = noneout + 1
                        Case "1 out"
                            oneout = oneout + 1
                        Case "2 out"
                            twoout = twoout + 1
                    End Select
                    ' The row layout matches cmdPlayerGenerate_Click, so the indices that
                    ' cmdCreateTeamHTML_Click reads line up.
                    lst = lstReport.Items.Add(ID)
                    lst.SubItems.Add(datepassed)
                    'Input hitter from DB hitter variable
                    Dim fname As String, lname As String
                    ' The hitter's name comes from players.csv. If no line carries the id, the raw
                    ' id is shown.
                    FileOpen(2, openexport & "players.csv", OpenMode.Input)
                    Dim num As String
                    int = 1
                    Do While Not EOF(2)
                        dte = LineInput(2)

                        endstring = InStr(int, dte, ";", CompareMethod.Text)
                        num = Mid(dte, int, endstring - int)
                        If Val(num) <> 0.0 Then
                            If num = hitter Then
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                fname = Replace(Mid(dte, int, endstring - int), """", "")
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                lname = Replace(Mid(dte, int, endstring - int), """", "")
                                hitter = fname + " " + lname
                                Exit Do
                            End If
                        End If
                        int = 1
                    Loop
                    FileClose(2)
                    lst.SubItems.Add(hitter)

                    'Input team - idteam from DB hitterteam variable
                    FileOpen(2, openexport & "teamlist.txt", OpenMode.Input)


                    ' hitterteam already holds "city team" from the first lookup. Here it is
                    ' replaced by the city only when some teamyear record has an abbreviation
                    ' equal to that text; otherwise the "city team" form stays. This column is
                    ' hidden in the team view, and the team page does not write it.
                    Do While Not EOF(2)
                        Input(2, ptabv)
                        Input(2, pyear)
                        Input(2, pleague)
                        Input(2, psubleague)
                        Input(2, pcity)
                        Input(2, pteam)
                        Input(2, pwins)
                        Input(2, ploser)
                        Input(2, pfinish)
                        Input(2, ppct)
                        Input(2, pstadium)
                        If pyear = teamyear Then ' we have the right year
                            If ptabv = hitterteam Then 'we have the right team
                                hitterteam = pcity
                                Exit Do
                            End If
                        End If
                    Loop
                    FileClose(2)


                    lst.SubItems.Add(hitterteam)

                    'Input rhp....
                    Dim throws As String
                    ' The pitcher's name and hand are read as in the player view, with rhp and lhp
                    ' counted. The same 24 field steps reach the hand field.
                    FileOpen(2, openexport & "players.csv", OpenMode.Input)
                    int = 1
                    Do While Not EOF(2)
                        dte = LineInput(2)

                        endstring = InStr(int, dte, ";", CompareMethod.Text)
                        num = Mid(dte, int, endstring - int)
                        If Val(num) <> 0.0 Then
                            If num = pitcher Then
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                fname = Replace(Mid(dte, int, endstring - int), """", "")
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                lname = Replace(Mid(dte, int, endstring - int), """", "")
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                int = endstring + 1
                                endstring = InStr(int, dte, ";", CompareMethod.Text)
                                throws = Mid(dte, int, endstring - int)
                                ' Codes "1" and "2" count as right- and left-handed. Any other
                                ' code is shown raw and counted in neither.
                                Select Case throws
                                    Case "1" 'L = db 2
                                        throws = "R"
                                        rhp = rhp + 1
                                    Case "2"
                                        throws = "L"
                                        lhp = lhp + 1
                                End Select
                                pitcher = fname + " " + lname + " (" + throws + ")"
                                Exit Do 'found pitcher, get out of loop
                            End If
                        End If
                        int = 1
                    Loop
                    FileClose(2)
                    lst.SubItems.Add(pitcher)

                    FileOpen(2, openexport & "teamlist.txt", OpenMode.Input)

                    ' The opponent lookup uses teamyear rather than the date. Rows reaching here
                    ' already have dates ending in teamyear, so the result is the same.
                    Do While Not EOF(2)
                        Input(2, ptabv)
                        Input(2, pyear)
                        Input(2, pleague)
                        Input(2, psubleague)
                        Input(2, pcity)
                        Input(2, pteam)
                        Input(2, pwins)
                        Input(2, ploser)
                        Input(2, pfinish)
                        Input(2, ppct)
                        Input(2, pstadium)
                        If pyear = teamyear Then ' we have the right year
                            If ptabv = pitcherteam Then 'we have the right team
                                pitcherteam = pcity & " (" & psubleague & ")"
                                Exit Do
                            End If
                        End If
                    Loop
                    FileClose(2)


                    'find team in teamlist.txt (matching idteam from database) so that team name can be displayed
                    FileOpen(2, openexport & "teamlist.txt", OpenMode.Input)

                    ' The stadium abbreviation is replaced by the stadium name of the matching
                    ' team-season. If none matches, the abbreviation is shown.
                    Do While Not EOF(2)
                        Input(2, ptabv)
                        Input(2, pyear)
                        Input(2, pleague)
                        Input(2, psubleague)
                        Input(2, pcity)
                        Input(2, pteam)
                        Input(2, pwins)
                        Input(2, ploser)
                        Input(2, pfinish)
                        Input(2, ppct)
                        Input(2, pstadium)
                        If pyear = teamyear Then ' we have the right year
                            If stadium = ptabv Then 'we have the right team
                                stadium = pstadium
                                Exit Do
                            End If
                        End If
                    Loop
                    FileClose(2)

                    lst.SubItems.Add(pitcherteam)
                    lst.SubItems.Add(inning)
                    lst.SubItems.Add(menon)
                    lst.SubItems.Add(outs)
                    lst.SubItems.Add(venue)
                    lst.SubItems.Add(stadium)
                    ' ID counts the rows added; cmdCreateTeamHTML_Click writes ID - 1 rows from
                    ' the list.
                    ID = ID + 1
                End If
            End If
        Loop


        hdrPitcher.Width = 100
        hdrPitcherTeam.Width = 100
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Writes the team page for teamyear and teamcity as cmdGenerateTeam_Click left them. It uses
    ''' that handler's counters, ID and rows, plus the team-season's record read again from
    ''' teamlist.txt.
    ''' </summary>
    Private Sub cmdCreateTeamHTML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateTeamHTML.Click
        Dim hopenfor As String
        Dim b As Integer
        Dim hBG As String

        Dim abv As String, year As String, team As String, stadium As String
        Dim city As String, wins As String, loser As String, pct As String
        Dim finish As String, league As String, subleague As String
        Dim outFile As System.IO.StreamWriter
        Dim hteamhello As String, hfilename As String
        Dim versionstring As String
        versionstring = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor
        ' Example: 1985 with "Rivertown Cats" gives home_run_log_1985_Rivertown_Cats.html. Only
        ' spaces become underscores; other characters stay.
        hfilename = "home_run_log_" & teamyear & "_" & Replace(teamcity, " ", "_") & ".html"
        outFile = My.Computer.FileSystem.OpenTextFileWriter(openexport & hfilename, False)
        With outFile

            ' File number 1 is free here, since the page text goes through the StreamWriter rather
            ' than a file number.
            FileOpen(1, openexport & "teamlist.txt", OpenMode.Input)

            Do While Not EOF(1)
                Input(1, abv)
                Input(1, year)
                Input(1, league)
                Input(1, subleague)
                Input(1, city)
                Input(1, team)
                Input(1, wins)
                Input(1, loser)
                Input(1, finish)
                Input(1, pct)
                Input(1, stadium)
                ' On a match the loop exits with the team's wins, losses, finish, league and pct
                ' left in the locals for the page below. With no match, the locals keep the values
                ' of the last record read.
                If year = teamyear Then
                    If city & " " & team = teamcity Then
                        ' Format with ".###" drops the leading zero and any trailing zeros. 0.5
                        ' formats as ".5", which converts back to 0.5 in the comparison and is
                        ' replaced by ".500"; 0.625 formats as ".625" and is used as it is.
                        If Format(Val(pct), ".###") = 0.5 Then
                            pct = ".500"
                            Exit Do
                        Else
                            pct = Format(Val(pct), ".###")
                            Exit Do
                        End If
                    End If
                End If
            Loop
            FileClose(1)
            ' hteamhello, for example "1985 Rivertown Cats", becomes the page title and heading.
            hteamhello = teamyear & " " & teamcity
            ' Periods are removed only after the file name has been built, so they affect just the
            ' logo image name below: "St. Ann Cats" becomes St_Ann_Cats.png. teamcity is shared,
            ' so the stripped text is what later handlers see.
            teamcity = Replace(teamcity, ".", "")

            .Write("<html>" & vbCrLf)
            .Write("<head>" & vbCrLf)
            .Write("<meta http-equiv=""Content-Type"" content=""text/html; charset=windows-1252"">" & vbCrLf)
            .Write("<title>" & hteamhello & " Home Run Log</title>" & vbCrLf)
            .Write("<link rel=""stylesheet"" type=""text/css"" href=""../news/html/styles.css"">" & vbCrLf)
            .Write("</head>" & vbCrLf & vbCrLf)
            .Write("<body bgcolor=""#616161"" style=""background-image:url('../news/html/images/sin_bg.jpg');"">" & vbCrLf & vbCrLf)
            .Write("<table class=""main"" width=""959"" cellspacing=""0"" cellpadding=""0"" align=""center"" style=""background-color:#FFFFFF;"">" & vbCrLf & vbCrLf)
            .Write("<tr><td style=""background-image:url('../news/html/images/menu_wide.jpg'); background-repeat:no-repeat"">" & vbCrLf)
            .Write("<table border=""0"" width=""959"" cellspacing=""0"" cellpadding=""0""><tr><td colspan=""3"">" & vbCrLf)
            .Write("<img src=""../news/html/images/pixel.gif"" border=""0"" width=""10"" height=""54""></td></tr><tr><td width=""10"">" & vbCrLf)
            .Write("<img src=""../news/html/images/pixel.gif"" border=""0"" width=""10"" height=""20""></td><td align=""right"" valign=""top"" class=""head_2"">" & vbCrLf)
            ' The menu links use the league field of the matched team-season rather than passedID.
            .Write("<a href=""../index.html"" class=""menu"">SION Home</a> | <a href=""../leagues/league_" & league & "_home.html"" class=""menu"">FBL</a> | <a href=""../leagues/league_" & league & "_scores.html"" class=""menu"">Scores</a> | <a href=""../leagues/league_" & league & "_standings.html"" class=""menu"">Standings</a> | <a href=""../leagues/league_" & league & "_stats.html"" class=""menu"">Stats</a> | <a href=""../leagues/league_" & league & "_teams.html"" class=""menu"">Teams</a> | <a href=""../leagues/league_" & league & "_players.html"" class=""menu"">Players</a> | <a href=""../leagues/league_" & league & "_transactions_0_0.html"" class=""menu"">Transactions</a> | <a href=""../history/league_" & league & "_index.html"" class=""menu"">History</a></td><td width=""10"">" & vbCrLf)
            .Write("</td></tr>" & vbCrLf & vbCrLf)
            .Write("</table>" & vbCrLf & vbCrLf)
            .Write("</td></tr>" & vbCrLf & vbCrLf)
            .Write("<tr><td style=""padding-top:6px;padding-left:12px;padding-bottom:12px;padding-right:12px;"">" & vbCrLf)
            .Write("<table cellspacing=""0"" cellpadding=""0"" class=""lpo"" width=""935""><tr><td class=""h4"" style=""padding-top:4px;font-size:24px;"">" & vbCrLf)
            .Write("" & hteamhello & " Home Run Log</td></tr>" & vbCrLf)
            .Write("<tr><td style=""padding-top:12px;padding-bottom:0px;padding-left:12px;pading-right:12px;"">" & vbCrLf)
            .Write("<table class=""lpo"" cellpacing=""0"" cellpadding=""0"" width=""911"" style=""margin-bottom:12px;"" id=""table2""><tr><td valign=""top"" width=""114"" style=""padding:12px;"">" & vbCrLf)
            ' The logo path is the period-free teamcity with spaces turned to underscores, plus
            ' .png.
            .Write("<img border=""0"" src=""../news/html/images/" & Replace(teamcity, " ", "_") & ".png"" width=""150"" height=""150""></td><td valign=""top"" width=""683"" style=""padding-top:12px;padding-bottom:12px;"">" & vbCrLf)
            .Write("<div align=""center"">")
            .Write("<table cellspacing=""0"" cellpadding=""0"" id=""table3""><tr>" & vbCrLf)
            .Write("<td class=""hc"" width=""100"">Wins</td>" & vbCrLf)
            .Write("<td class=""hc"" width=""80"">Losses</td>" & vbCrLf)
            .Write("<td class=""hc"" width=""100"">PCT.</td>" & vbCrLf)
            .Write("<td class=""hc"" width=""80"">Finish</td></tr><tr>" & vbCrLf)
            ' Wins, losses and finish are printed as stored; pct is printed as formatted above.
            .Write("<td class=""sc"">" & wins & "</td><td class=""sc"">" & loser & "</td>" & vbCrLf)
            .Write("<td class=""sc"">" & pct & "</td><td class=""sc"">" & finish & "</td></tr><tr><td class=""slb"">&nbsp;</td><td class=""sl"">" & vbCrLf)
            .Write("&nbsp;</td><td class=""slb"">&nbsp;</td><td class=""sl"">&nbsp;</td></tr><tr><td class=""slb"">" & vbCrLf)
            .Write("&nbsp;</td><td class=""sl"">&nbsp;</td><td class=""slb"">&nbsp;</td><td class=""sl"">&nbsp;</td></tr><tr><td class=""slb"">" & vbCrLf)
            .Write("&nbsp;</td><td class=""sl"">&nbsp;</td><td class=""slb"">&nbsp;</td><td class=""sl"">&nbsp;</td></tr><tr><td class=""slb"">" & vbCrLf)
            ' Leadoff and Grandslams here show leadoff and threeon, both counted per home run by
            ' cmdGenerateTeam_Click.
            .Write("vs. RHP:</td><td class=""sl"">" & rhp & "</td><td class=""slb"">Leadoff HR:</td><td class=""sl"">" & leadoff & "</td></tr><tr><td class=""slb"">" & vbCrLf)
            .Write("vs. LHP:</td><td class=""sl"">" & lhp & "</td><td class=""slb"">&nbsp;</td><td class=""sl"">&nbsp;</td></tr><tr><td class=""slb"">" & vbCrLf)
            .Write("&nbsp;</td><td class=""sl"">&nbsp;</td><td class=""slb"">Grandslams:</td><td class=""sl"">" & threeon & "</td></tr><tr><td class=""slb"">" & vbCrLf)
            .Write("HR At Home:</td><td class=""sl"">" & homehomer & "</td><td class=""slb"">&nbsp;</td><td class=""sl"">&nbsp;</td></tr><tr><td class=""slb"">" & vbCrLf)
            .Write("HR On Road:</td><td class=""sl"">" & awayhomer & "</td><td class=""slb"">&nbsp;</td><td class=""sl""> &nbsp;</td></tr><tr><td class=""slb"">" & vbCrLf)
            .Write("&nbsp;</td><td class=""sl"">&nbsp;</td><td class=""slb"">&nbsp;</td><td class=""sl"">&nbsp;</td></tr><tr><td class=""slb"">" & vbCrLf)
            .Write("&nbsp;</td><td class=""sl"">&nbsp;</td><td class=""slb"">&nbsp;</td><td class=""sl"">&nbsp;</td></tr><tr><td class=""slb"">" & vbCrLf)
            .Write("&nbsp;</td><td class=""sl"">&nbsp;</td><td class=""slb"">&nbsp;</td><td class=""sl"">&nbsp;</td></tr></table>" & vbCrLf)
            .Write("</div>" & vbCrLf)
            .Write("</td><td valign=""top"" width=""114"" style=""padding:12px;"">" & vbCrLf)
            .Write("&nbsp;</td></tr></table>" & vbCrLf & vbCrLf)
            .Write("<table class=""lpo"" cellspacing=""0"" cellpadding=""0"" width=""911"" style=""margin-bottom:12px;"" id=""table1"">" & vbCrLf)
            .Write("<tr>" & vbCrLf)
            .Write("<td class=""h4"" colspan=""10"">Home Runs By Inning</td></tr>" & vbCrLf)
            .Write("<tr>" & vbCrLf)
            .Write("<td class=""hc"">1</td><td class=""hc"">2</td><td class=""hc"">3</td><td class=""hc"">4</td><td class=""hc"">" & vbCrLf)
            .Write("5</td><td class=""hc"">6</td><td class=""hc"">7</td><td class=""hc"">8</td><td class=""hc"">" & vbCrLf)
            .Write("9</td><td class=""hc"">X</td></tr>" & vbCrLf)
            .Write("<tr>" & vbCrLf)
            .Write("<td class=""sc"">" & first & "</td><td class=""sc"">" & second & "</td><td class=""sc"">" & third & "</td>" & vbCrLf)
            .Write("<td class=""sc"">" & fourth & "</td><td class=""sc"">" & fifth & "</td><td class=""sc"">" & sixth & "</td>" & vbCrLf)
            .Write("<td class=""sc"">" & seventh & "</td><td class=""sc"">" & eighth & "</td><td class=""sc"">" & ninth & "</td>" & vbCrLf)
            .Write("<td class=""sc"">" & extra & "</td></tr>" & vbCrLf)
            .Write("</table>" & vbCrLf & vbCrLf)
            .Write("<table class=""lpo"" cellspacing=""0"" cellpadding=""0"" width=""911"" style=""margin-bottom:12px;"" id=""table1"">" & vbCrLf)
            .Write("<tr>" & vbCrLf)
            .Write("<td class=""h4"" colspan=""4"">Men On</td></tr>" & vbCrLf)
            .Write("<tr>" & vbCrLf)
            .Write("<td class=""hc"">0</td><td class=""hc"">1</td><td class=""hc"">2</td><td class=""hc"">3</td>" & vbCrLf)
            .Write("</tr>" & vbCrLf)
            .Write("<tr>" & vbCrLf)
            .Write("<td class=""sc"">" & none & "</td><td class=""sc"">" & oneon & "</td><td class=""sc"">" & twoon & "</td>" & vbCrLf)
            .Write("<td class=""sc"">" & threeon & "</td>" & vbCrLf)
            .Write("</tr>" & vbCrLf)
            .Write("</table>" & vbCrLf & vbCrLf)
            .Write("<table class=""lpo"" cellspacing=""0"" cellpadding=""0"" width=""911"" style=""margin-bottom:12px;"" id=""table1"">" & vbCrLf)
            .Write("<tr>" & vbCrLf)
            .Write("<td class=""h4"" colspan=""3"">Outs</td></tr>" & vbCrLf)
            .Write("<tr>" & vbCrLf)
            .Write("<td class=""hc"">0</td><td class=""hc"">1</td><td class=""hc"">2</td>" & vbCrLf)
            .Write("</tr>" & vbCrLf)
            .Write("<tr>" & vbCrLf)
            .Write("<td class=""sc"">" & noneout & "</td><td class=""sc"">" & oneout & "</td><td class=""sc"">" & twoout & "</td>" & vbCrLf)
            .Write("</tr>" & vbCrLf)
            .Write("</table>" & vbCrLf & vbCrLf)
            .Write("<table class=""lpo"" cellspacing=""0"" cellpadding=""0"" width=""911"" style=""margin-bottom:12px;"" id=""table1"">" & vbCrLf)
            .Write("<tr>" & vbCrLf)
            .Write("<td class=""h4"" colspan=""20"">Home Run Log</td></tr>" & vbCrLf)
            .Write("<tr>" & vbCrLf)
            ' The header puts Opponent before Pitcher, so the loop writes SubItems(5) before
            ' SubItems(4). The hitter's team, index 3, is not written.
            .Write("<td class=""h0"">HR#</td><td class=""hc"">Date</td><td class=""hc"">Player</td><td class=""hc"">Opponent (League)</td><td class=""hc"">Pitcher (Throws)</td><td class=""hc"">Inning</td><td class=""hc"">On</td><td class=""hc"">Out</td><td class=""hc"">Site</td><td class=""hc"">Stadium</td></tr>" & vbCrLf)
            ' The bound is the same as on the player page: rows 0 to ID - 2. It relies on ID
            ' having been left by cmdGenerateTeam_Click.
            Do While b <> ID - 1
                .Write("<tr>" & vbCrLf)
                ' Odd indices get sl and sc, and even ones, including the first row, get slg and
                ' scg.
                If b Mod 2 Then
                    hBG = """sl"""
                    hopenfor = """sc"""
                Else
                    hBG = """slg"""
                    hopenfor = """scg"""
                End If
                .Write("<td class=" & hBG & ">" & lstReport.Items(b).SubItems(0).Text & "</td>")
                .Write("<td class=" & hopenfor & ">" & lstReport.Items(b).SubItems(1).Text & "</td>")
                ' Index 2 is the hitter's name. It is shown here because the rows span several
                ' players.
                .Write("<td class=" & hopenfor & ">" & lstReport.Items(b).SubItems(2).Text & "</td>")
                .Write("<td class=" & hopenfor & ">" & lstReport.Items(b).SubItems(5).Text & "</td>")
                .Write("<td class=" & hopenfor & ">" & lstReport.Items(b).SubItems(4).Text & "</td>")
                .Write("<td class=" & hopenfor & ">" & lstReport.Items(b).SubItems(6).Text & "</td>")
                .Write("<td class=" & hopenfor & ">" & lstReport.Items(b).SubItems(7).Text & "</td>")
                .Write("<td class=" & hopenfor & ">" & lstReport.Items(b).SubItems(8).Text & "</td>")
                .Write("<td class=" & hopenfor & ">" & lstReport.Items(b).SubItems(9).Text & "</td>")
                .Write("<td class=" & hopenfor & ">" & lstReport.Items(b).SubItems(10).Text & "</td>")
                .Write("</tr>" & vbCrLf)
                b = b + 1
            Loop

            .Write("</table>" & vbCrLf & vbCrLf)
            .Write("</td></tr>" & vbCrLf)
            .Write("</table>" & vbCrLf & vbCrLf)
            .Write("</td></tr>" & vbCrLf)
            .Write("<tr> <td background=""../news/html/images/bg_bottom.jpg"">" & vbCrLf)
            .Write("<img src=""../news/html/images/si_logo_bottom.jpg"" border=""0"" width=""220"" height=""28""></td> </tr></table>" & vbCrLf)
            ' The footer repeats the player page's format: the current date, the product name and
            ' the major.minor version.
            .Write("<table width=""800"" cellspacing=""0"" cellpadding=""0"" align=""center""><tr><td align=""center"" style=""color:#FFFFFF;""><br> " & Format(Now, "dddd, MMMM d, yyyy") & " -" & vbCrLf)
            .Write(" " & My.Application.Info.ProductName & " " & versionstring & "</td></tr></table>" & vbCrLf)
            .Write("</body>" & vbCrLf & vbCrLf)
            .Write("</html>")
            .Close()
        End With
        MsgBox("Report Generated!")
    End Sub

    ''' <summary>
    ''' Writes one page per entry in cmbPlayers without touching lstReport. For each entry it zeroes
    ''' the counters and scans the home-run file once to count. Then, if the id is positive, it
    ''' scans the file again to write the rows straight into the page. A page is deleted afterwards
    ''' when rhp and lhp are both 0.
    ''' </summary>
    Private Sub cmdGenerateAllHTML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenerateAllHTML.Click
        Dim outFile As System.IO.StreamWriter
        Dim hopenfor As String, hBG As String, lastdate As String
        Dim hfilename As String
        Dim play As String
        Dim cnt As Integer
        Dim fname As String, lname As String, num As String, throws As String, ing As String
        Dim recid As String, hitterteam As String, venue As String, datepassed As String, inning As String, stadium As String
        Dim pitcher As String, pitcherteam As String, hitter As String, outs As String, menon As String
        Dim ptabv As String, pyear As String, pleague As String, psubleague As String, pcity As String, pteam As String
        Dim pwins As String, ploser As String, pfinish As String, ppct As String, pstadium As String
        Dim versionstring As String
        ' int is the player index of the For loop, so string positions inside the loop use pos
        ' instead.
        Dim int As Integer, pos As Integer
        versionstring = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor
        ' openexport is rebuilt from opendir exactly as frmReports_Load builds it.
        openexport = Strings.Left(opendir, Len(opendir) - 21) & "import_export\"

        For int = 0 To cmbPlayers.Items.Count - 1
            rhp = 0
            lhp = 0
            first = 0
            second = 0
            third = 0
            fourth = 0
            fifth = 0
            sixth = 0
            seventh = 0
            eighth = 0
            ninth = 0
            extra = 0
            noneout = 0
            oneout = 0
            twoout = 0
            none = 0
            oneon = 0
            twoon = 0
            threeon = 0
            leadoff = 0

            ID = 1

            awayhomer = 0
            homehomer = 0
            ' cnt and lastdate are reset per player, so a run of dates from the previous player
            ' cannot carry over.
            cnt = 0
            multihomer = 0
            threehomer = 0
            fourhomer = 0

            lastdate = ""

            ' Items(int) is an Object holding the combo text and is used as a string here.
            ' Example: "First Last, 12" gives play "First Last" and idplayer "12".
            endstring = InStr(cmbPlayers.Items(int), ",", CompareMethod.Text)
            play = Mid(cmbPlayers.Items(int), 1, endstring - 1)

            idplayer = Trim(Strings.Right(cmbPlayers.Items(int), Len(cmbPlayers.Items(int)) - endstring))
            ' The home-run file is opened as number 1 for the counting pass. It is closed before
            ' the writing pass reopens it from the start.
            FileOpen(1, opendir & hrdatabase, OpenMode.Input)

            Do While Not EOF(1)

                Input(1, recid)
                Input(1, datepassed)
                Input(1, hitter)
                Input(1, hitterteam)
                Input(1, pitcher)
                Input(1, pitcherteam)
                Input(1, inning)
                Input(1, menon)
                Input(1, outs)
                Input(1, venue)
                Input(1, stadium)
                ' Ids that evaluate to zero or less skip all counting, and no page is written for
                ' them below.
                If Val(idplayer) > 0.0 Then
                    If hitter = idplayer Then


                        ' The run of same-date home runs is tracked and classified by cnt as in
                        ' cmdPlayerGenerate_Click: 1 adds to multihomer, 2 to threehomer and 3 to
                        ' fourhomer as well.
                        If datepassed = lastdate Then
                            cnt = cnt + 1
                        Else
                            Select Case cnt
                                Case 2
                                    threehomer = threehomer + 1
                                    multihomer = multihomer + 1
                                Case 3
                                    fourhomer = fourhomer + 1
                                    multihomer = multihomer + 1
                                Case Is > 0
                                    multihomer = multihomer + 1
                            End Select
                            cnt = 0
                        End If
                        If Strings.Left(venue, 2) = "at" Then
                            awayhomer = awayhomer + 1
                        Else
                            homehomer = homehomer + 1
                        End If

                        pos = 1
                        ' The inning token is taken up to the first space and loses its last two
                        ' characters before Val, as in the player view.
                        endstring = InStr(pos, inning, " ", CompareMethod.Text)
                        ing = Mid(inning, pos, endstring - pos)

                        Select Case Val(Strings.Left(ing, Len(ing) - 2))
                            Case 1
                                first = first + 1
                            Case 2
                                second = second + 1
                            Case 3
                                third = third + 1
                            Case 4
                                fourth = fourth + 1
                            Case 5
                                fifth = fifth + 1
                            Case 6
                                sixth = sixth + 1
                            Case 7
                                seventh = seventh + 1
                            Case 8
                                eighth = eighth + 1
                            Case 9
                                ninth = ninth + 1
                            Case Is > 9
                                extra = extra + 1
                        End Select

                        ' Men on, outs and leadoff are tallied with the same exact-text matches as
                        ' the other scans.
                        Select Case menon
                            Case "0 on"
                                none = none + 1
                                If outs = "0 out" Then
                                    leadoff = leadoff + 1
                                End If
                            Case "1 on"
                                oneon = oneon + 1
                            Case "2 on"
                                twoon = twoon + 1
                            Case "3 on"
                                threeon = threeon + 1
                        End Select

                        Select Case outs
                            Case "0 out"
                                noneout = noneout + 1
                            Case "1 out"
                                oneout = oneout + 1
                            Case "2 out"
                                twoout = twoout + 1
                        End Select

                        ' This pass reads players.csv only for the pitcher's hand. It has no Exit
                        ' Do, so the whole file is read, and each line whose id equals the pitcher
                        ' adds to rhp or lhp.
                        FileOpen(2, openexport & "players.csv", OpenMode.Input)
                        pos = 1
                        Do While Not EOF(2)
                            dte = LineInput(2)

                            endstring = InStr(pos, dte, ";", CompareMethod.Text)
                            num = Mid(dte, pos, endstring - pos)
                            If Val(num) <> 0.0 Then
                                If num = pitcher Then
                                    pos = endstring + 1
                                    endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                    fname = Replace(Mid(dte, pos, endstring - pos), """", "")
                                    pos = endstring + 1
                                    endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                    lname = Replace(Mid(dte, pos, endstring - pos), """", "")
                                    ' The 24 field steps from here land on the 27th field, the
                                    ' throwing hand, as in the other scans.
                                    pos = endstring + 1
                                    endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                    pos = endstring + 1
                                    endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                    pos = endstring + 1
                                    endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                    pos = endstring + 1
                                    endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                    pos = endstring + 1
                                    endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                    pos = endstring + 1
                                    endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                    pos = endstring + 1
                                    endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                    pos = endstring + 1
                                    endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                    pos = endstring + 1
                                    endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                    pos = endstring + 1
                                    endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                    pos = endstring + 1
                                    endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                    pos = endstring + 1
                                    endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                    pos = endstring + 1
                                    endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                    pos = endstring + 1
                                    endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                    pos = endstring + 1
                                    endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                    pos = endstring + 1
                                    endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                    pos = endstring + 1
                                    endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                    pos = endstring + 1
                                    endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                    pos = endstring + 1
                                    endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                    pos = endstring + 1
                                    endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                    pos = endstring + 1
                                    endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                    pos = endstring + 1
                                    endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                    pos = endstring + 1
                                    endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                    pos = endstring + 1
                                    endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                    throws = Mid(dte, pos, endstring - pos)
                                    ' Only "1" and "2" are counted. Those counts decide below
                                    ' whether this player's page is kept.
                                    Select Case throws
                                        Case "1"
                                            throws = "R"
                                            rhp = rhp + 1
                                        Case "2"
                                            throws = "L"
                                            lhp = lhp + 1
                                    End Select
                                End If
                            End If
                            ' The position goes back to the line start, since the next LineInput
                            ' brings a new line.
                            pos = 1
                        Loop
                        FileClose(2)

                        ' The page's menu links need the league of the first home run's team
                        ' before the page is written, so it is looked up here, as in
                        ' cmdPlayerGenerate.
                        If lastdate = "" Then
                            FileOpen(2, openexport & "teamlist.txt", OpenMode.Input)

                            Do While Not EOF(2)
                                Input(2, ptabv)
                                Input(2, pyear)
                                Input(2, pleague)
                                Input(2, psubleague)
                                Input(2, pcity)
                                Input(2, pteam)
                                Input(2, pwins)
                                Input(2, ploser)
                                Input(2, pfinish)
                                Input(2, ppct)
                                Input(2, pstadium)
                                If pyear = Strings.Right(datepassed, 4) Then ' we have the right year
                                    If ptabv = hitterteam Then 'we have the right team
                                        passedID = pleague
                                        Exit Do
                                    End If
                                End If
                            Loop
                            FileClose(2)
                        End If

                        ' Setting lastdate also stops the passedID lookup above from running again
                        ' for this player.
                        lastdate = datepassed
                    End If
                End If
            Loop
            ' The final date run is classified after the loop, since no later date closes it.
            Select Case cnt
                Case 2
                    threehomer = threehomer + 1
                    multihomer = multihomer + 1
                Case 3
                    fourhomer = fourhomer + 1
                    multihomer = multihomer + 1
                Case Is > 0
                    multihomer = multihomer + 1
            End Select

            FileClose(1)
            ' This is the same guard as in the counting pass: only positive ids get a file.
            If Val(idplayer) > 0.0 Then
                ' The file name matches the one cmdHTML_Click uses, so either button overwrites
                ' the other's page for the same player.
                hfilename = "home_run_log_" & idplayer & ".html"
                outFile = My.Computer.FileSystem.OpenTextFileWriter(openexport & hfilename, False)
                With outFile
                    .Write("<html>" & vbCrLf)
                    .Write("<head>" & vbCrLf)
                    .Write("<meta http-equiv=""Content-Type"" content=""text/html; charset=windows-1252"">" & vbCrLf)
                    ' play, the text before the comma, serves as the title and heading.
                    .Write("<title>" & play & " Home Run Log</title>" & vbCrLf)
                    .Write("<link rel=""stylesheet"" type=""text/css"" href=""../news/html/styles.css"">" & vbCrLf)
                    .Write("</head>" & vbCrLf & vbCrLf)
                    .Write("<body bgcolor=""#616161"" style=""background-image:url('../news/html/images/sin_bg.jpg');"">" & vbCrLf & vbCrLf)
                    .Write("<table class=""main"" width=""959"" cellspacing=""0"" cellpadding=""0"" align=""center"" style=""background-color:#FFFFFF;"">" & vbCrLf & vbCrLf)
                    .Write("<tr><td style=""background-image:url('../news/html/images/menu_wide.jpg'); background-repeat:no-repeat"">" & vbCrLf)
                    .Write("<table border=""0"" width=""959"" cellspacing=""0"" cellpadding=""0""><tr><td colspan=""3"">" & vbCrLf)
                    .Write("<img src=""../news/html/images/pixel.gif"" border=""0"" width=""10"" height=""54""></td></tr><tr><td width=""10"">" & vbCrLf)
                    .Write("<img src=""../news/html/images/pixel.gif"" border=""0"" width=""10"" height=""20""></td><td align=""right"" valign=""top"" class=""head_2"">" & vbCrLf)
                    ' passedID comes from the first home run's team league, as found in the
                    ' counting pass above.
                    .Write("<a href=""../index.html"" class=""menu"">SION Home</a> | <a href=""../leagues/league_" & passedID & "_home.html"" class=""menu"">FBL</a> | <a href=""../leagues/league_" & passedID & "_scores.html"" class=""menu"">Scores</a> | <a href=""../leagues/league_" & passedID & "_standings.html"" class=""menu"">Standings</a> | <a href=""../leagues/league_" & passedID & "_stats.html"" class=""menu"">Stats</a> | <a href=""../leagues/league_" & passedID & "_teams.html"" class=""menu"">Teams</a> | <a href=""../leagues/league_" & passedID & "_players.html"" class=""menu"">Players</a> | <a href=""../leagues/league_" & passedID & "_transactions_0_0.html"" class=""menu"">Transactions</a> | <a href=""../history/league_" & passedID & "_index.html"" class=""menu"">History</a></td><td width=""10"">" & vbCrLf)
                    .Write("</td></tr>" & vbCrLf & vbCrLf)
                    .Write("</table>" & vbCrLf & vbCrLf)
                    .Write("</td></tr>" & vbCrLf & vbCrLf)
                    .Write("<tr><td style=""padding-top:6px;padding-left:12px;padding-bottom:12px;padding-right:12px;"">" & vbCrLf)
                    .Write("<table cellspacing=""0"" cellpadding=""0"" class=""lpo"" width=""935""><tr><td class=""h4"" style=""padding-top:4px;font-size:24px;"">" & vbCrLf)
                    .Write("" & play & " Home Run Log</td></tr>" & vbCrLf)
                    .Write("<tr><td style=""padding-top:12px;padding-bottom:0px;padding-left:12px;pading-right:12px;"">" & vbCrLf)
                    .Write("<table class=""lpo"" cellpacing=""0"" cellpadding=""0"" width=""911"" style=""margin-bottom:12px;"" id=""table2""><tr><td valign=""top"" width=""114"" style=""padding:12px;"">" & vbCrLf)
                    .Write("<img border=""0"" src=""../news/html/images/default_player_photo.jpg"" width=""90"" height=""135""></td><td valign=""top"" width=""683"" style=""padding-top:12px;padding-bottom:12px;"">" & vbCrLf)
                    .Write("<table cellspacing=""0"" cellpadding=""0"" id=""table3""><tr>" & vbCrLf)
                    .Write("<td class=""sc"" width=""100"">&nbsp;</td>" & vbCrLf)
                    .Write("<td class=""sc"" width=""115"">&nbsp;</td>" & vbCrLf)
                    .Write("<td class=""sc"" width=""135"">&nbsp;</td>" & vbCrLf)
                    .Write("<td class=""sc"" width=""285"">&nbsp;</td></tr><tr>" & vbCrLf)
                    ' The summary block is the same as on the single-player page, filled from this
                    ' player's counters.
                    .Write("<td class=""slb"">vs. RHP:</td><td class=""sl"">" & rhp & "</td>" & vbCrLf)
                    .Write("<td class=""slb"">Multiple HR Games:</td><td class=""sl"">" & multihomer & "</td></tr><tr><td class=""slb"">vs. LHP:</td><td class=""sl"">" & vbCrLf)
                    .Write(lhp & "</td><td class=""slb"">Three HR In Game:</td><td class=""sl"">" & threehomer & "</td></tr><tr><td class=""slb"">" & vbCrLf)
                    .Write("&nbsp;</td><td class=""sl"">&nbsp;</td><td class=""slb"">Four HR In Game:</td><td class=""sl"">" & fourhomer & "</td></tr><tr><td class=""slb"">" & vbCrLf)
                    .Write("HR At Home:</td><td class=""sl"">" & homehomer & "</td><td class=""slb"">&nbsp;</td><td class=""sl"">&nbsp;</td></tr><tr><td class=""slb"">" & vbCrLf)
                    .Write("HR On Road:</td><td class=""sl"">" & awayhomer & "</td><td class=""slb"">&nbsp;</td><td class=""sl"">&nbsp;</td></tr><tr><td class=""slb"">" & vbCrLf)
                    .Write("&nbsp;</td><td class=""sl"">&nbsp;</td><td class=""slb"">&nbsp;</td><td class=""sl"">&nbsp;</td></tr><tr><td class=""slb"">" & vbCrLf)
                    .Write("Leadoff HR:</td><td class=""sl"">" & leadoff & "</td><td class=""slb"">&nbsp;</td><td class=""sl"">&nbsp;</td></tr><tr><td class=""slb"">" & vbCrLf)
                    .Write("&nbsp;</td><td class=""sl"">&nbsp;</td><td class=""slb"">&nbsp;</td><td class=""sl"">&nbsp;</td></tr><tr><td class=""slb"">" & vbCrLf)
                    .Write("Grandslams:</td><td class=""sl"">" & threeon & "</td><td class=""slb"">&nbsp;</td><td class=""sl"">&nbsp;</td></tr><tr><td class=""slb"">" & vbCrLf)
                    .Write("&nbsp;</td><td class=""sl"">&nbsp;</td><td class=""slb"">&nbsp;</td><td class=""sl"">&nbsp;</td></tr><tr><td class=""slb"">" & vbCrLf)
                    .Write("&nbsp;</td><td class=""sl"">&nbsp;</td><td class=""slb"">&nbsp;</td><td class=""sl""> &nbsp;</td></tr><tr><td class=""slb"">" & vbCrLf)
                    .Write("&nbsp;</td><td class=""sl"">&nbsp;</td><td class=""slb"">&nbsp;</td><td class=""sl"">&nbsp;</td></tr></table></td><td valign=""top"" width=""114"" style=""padding:12px;"">" & vbCrLf)
                    .Write("&nbsp;</td></tr></table>" & vbCrLf & vbCrLf)
                    .Write("<table class=""lpo"" cellspacing=""0"" cellpadding=""0"" width=""911"" style=""margin-bottom:12px;"" id=""table1"">" & vbCrLf)
                    .Write("<tr>" & vbCrLf)
                    .Write("<td class=""h4"" colspan=""10"">Home Runs By Inning</td></tr>" & vbCrLf)
                    .Write("<tr>" & vbCrLf)
                    .Write("<td class=""hc"">1</td><td class=""hc"">2</td><td class=""hc"">3</td><td class=""hc"">4</td><td class=""hc"">" & vbCrLf)
                    .Write("5</td><td class=""hc"">6</td><td class=""hc"">7</td><td class=""hc"">8</td><td class=""hc"">" & vbCrLf)
                    .Write("9</td><td class=""hc"">X</td></tr>" & vbCrLf)
                    .Write("<tr>" & vbCrLf)
                    .Write("<td class=""sc"">" & first & "</td><td class=""sc"">" & second & "</td><td class=""sc"">" & third & "</td>" & vbCrLf)
                    .Write("<td class=""sc"">" & fourth & "</td><td class=""sc"">" & fifth & "</td><td class=""sc"">" & sixth & "</td>" & vbCrLf)
                    .Write("<td class=""sc"">" & seventh & "</td><td class=""sc"">" & eighth & "</td><td class=""sc"">" & ninth & "</td>" & vbCrLf)
                    .Write("<td class=""sc"">" & extra & "</td></tr>" & vbCrLf)
                    .Write("</table>" & vbCrLf & vbCrLf)
                    .Write("<table class=""lpo"" cellspacing=""0"" cellpadding=""0"" width=""911"" style=""margin-bottom:12px;"" id=""table1"">" & vbCrLf)
                    .Write("<tr>" & vbCrLf)
                    .Write("<td class=""h4"" colspan=""4"">Men On</td></tr>" & vbCrLf)
                    .Write("<tr>" & vbCrLf)
                    .Write("<td class=""hc"">0</td><td class=""hc"">1</td><td class=""hc"">2</td><td class=""hc"">3</td>" & vbCrLf)
                    .Write("</tr>" & vbCrLf)
                    .Write("<tr>" & vbCrLf)
                    .Write("<td class=""sc"">" & none & "</td><td class=""sc"">" & oneon & "</td><td class=""sc"">" & twoon & "</td>" & vbCrLf)
                    .Write("<td class=""sc"">" & threeon & "</td>" & vbCrLf)
                    .Write("</tr>" & vbCrLf)
                    .Write("</table>" & vbCrLf & vbCrLf)
                    .Write("<table class=""lpo"" cellspacing=""0"" cellpadding=""0"" width=""911"" style=""margin-bottom:12px;"" id=""table1"">" & vbCrLf)
                    .Write("<tr>" & vbCrLf)
                    .Write("<td class=""h4"" colspan=""3"">Outs</td></tr>" & vbCrLf)
                    .Write("<tr>" & vbCrLf)
                    .Write("<td class=""hc"">0</td><td class=""hc"">1</td><td class=""hc"">2</td>" & vbCrLf)
                    .Write("</tr>" & vbCrLf)
                    .Write("<tr>" & vbCrLf)
                    .Write("<td class=""sc"">" & noneout & "</td><td class=""sc"">" & oneout & "</td><td class=""sc"">" & twoout & "</td>" & vbCrLf)
                    .Write("</tr>" & vbCrLf)
                    .Write("</table>" & vbCrLf & vbCrLf)
                    .Write("<table class=""lpo"" cellspacing=""0"" cellpadding=""0"" width=""911"" style=""margin-bottom:12px;"" id=""table1"">" & vbCrLf)
                    .Write("<tr>" & vbCrLf)
                    .Write("<td class=""h4"" colspan=""20"">Home Run Log</td></tr>" & vbCrLf)
                    .Write("<tr>" & vbCrLf)
                    ' The header order (Team, Pitcher, Opponent) is the order the cells are
                    ' written in below.
                    .Write("<td class=""h0"">HR#</td><td class=""hc"">Date</td><td class=""hc"">Team</td><td class=""hc"">Pitcher (Throws)</td><td class=""hc"">Opponent (League)</td><td class=""hc"">Inning</td><td class=""hc"">On</td><td class=""hc"">Out</td><td class=""hc"">Site</td><td class=""hc"">Stadium</td></tr>" & vbCrLf)


                    ' This is the writing pass. The home-run file is read again from the start,
                    ' and each matching record is resolved and written as one table row; no
                    ' counter changes here except ID.
                    FileOpen(1, opendir & hrdatabase, OpenMode.Input)
                    Do While Not EOF(1)

                        Input(1, recid)
                        Input(1, datepassed)
                        Input(1, hitter)
                        Input(1, hitterteam)
                        Input(1, pitcher)
                        Input(1, pitcherteam)
                        Input(1, inning)
                        Input(1, menon)
                        Input(1, outs)
                        Input(1, venue)
                        Input(1, stadium)
                        ' No Val check is needed here, since this block runs only for positive
                        ' ids.
                        If hitter = idplayer Then

                            ' The hitter's name lookup stops at the first matching line. hitter
                            ' keeps the raw id if none matches.
                            FileOpen(2, openexport & "players.csv", OpenMode.Input)
                            pos = 1

                            Do While Not EOF(2)
                                dte = LineInput(2)
                                endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                num = Mid(dte, pos, endstring - pos)
                                If Val(num) <> 0.0 Then
                                    If num = hitter Then
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        fname = Replace(Mid(dte, pos, endstring - pos), """", "")
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        lname = Replace(Mid(dte, pos, endstring - pos), """", "")
                                        hitter = fname & " " & lname
                                        Exit Do
                                    End If
                                End If
                                pos = 1
                            Loop
                            FileClose(2)


                            'find team in teamlist.txt (matching idteam from database) so that team name can be displayed
                            FileOpen(2, openexport & "teamlist.txt", OpenMode.Input)

                            ' The hitter's team abbreviation becomes the city for the date's year.
                            ' If no record matches, it stays as the abbreviation.
                            Do While Not EOF(2)
                                Input(2, ptabv)
                                Input(2, pyear)
                                Input(2, pleague)
                                Input(2, psubleague)
                                Input(2, pcity)
                                Input(2, pteam)
                                Input(2, pwins)
                                Input(2, ploser)
                                Input(2, pfinish)
                                Input(2, ppct)
                                Input(2, pstadium)

                                If pyear = Strings.Right(datepassed, 4) Then ' we have the right year
                                    If ptabv = hitterteam Then 'we have the right team
                                        hitterteam = pcity
                                        Exit Do
                                    End If
                                End If
                            Loop
                            FileClose(2)

                            ' This time the pitcher lookup stops at the first match and counts
                            ' nothing, since rhp and lhp were settled in the counting pass.
                            FileOpen(2, openexport & "players.csv", OpenMode.Input)
                            pos = 1

                            Do While Not EOF(2)
                                dte = LineInput(2)

                                endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                num = Mid(dte, pos, endstring - pos)
                                If Val(num) <> 0.0 Then
                                    If num = pitcher Then
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        fname = Replace(Mid(dte, pos, endstring - pos), """", "")
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        lname = Replace(Mid(dte, pos, endstring - pos), """", "")
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        pos = endstring + 1
                                        endstring = InStr(pos, dte, ";", CompareMethod.Text)
                                        ' The 27th field gives the hand. Codes "1" and "2" become
                                        ' R and L, and any other value is shown raw.
                                        throws = Mid(dte, pos, endstring - pos)
                                        Select Case throws
                                            Case "1"
                                                throws = "R"
                                            Case "2"
                                                throws = "L"
                                        End Select
                                        pitcher = fname & " " & lname & " (" & throws & ")"

                                        Exit Do 'found pitcher, get out of loop
                                    End If
                                End If
                                pos = 1
                            Loop
                            FileClose(2)

                            FileOpen(2, openexport & "teamlist.txt", OpenMode.Input)

                            ' The opposing team becomes "city (sub-league)" for the date's year,
                            ' as in the other scans.
                            Do While Not EOF(2)
                                Input(2, ptabv)
                                Input(2, pyear)
                                Input(2, pleague)
                                Input(2, psubleague)
                                Input(2, pcity)
                                Input(2, pteam)
                                Input(2, pwins)
                                Input(2, ploser)
                                Input(2, pfinish)
                                Input(2, ppct)
                                Input(2, pstadium)
                                If pyear = Strings.Right(datepassed, 4) Then ' we have the right year
                                    If ptabv = pitcherteam Then 'we have the right team
                                        pitcherteam = pcity & " (" & psubleague & ")"
                                        Exit Do
                                    End If
                                End If
                            Loop
                            FileClose(2)


                            'find team in teamlist.txt (matching idteam from database) so that team name can be displayed
                            FileOpen(2, openexport & "teamlist.txt", OpenMode.Input)

                            ' The stadium abbreviation becomes the matching team-season's stadium
                            ' name.
                            Do While Not EOF(2)
                                Input(2, ptabv)
                                Input(2, pyear)
                                Input(2, pleague)
                                Input(2, psubleague)
                                Input(2, pcity)
                                Input(2, pteam)
                                Input(2, pwins)
                                Input(2, ploser)
                                Input(2, pfinish)
                                Input(2, ppct)
                                Input(2, pstadium)
                                If pyear = Strings.Right(datepassed, 4) Then ' we have the right year
                                    If stadium = ptabv Then 'we have the right team
                                        stadium = pstadium
                                        Exit Do
                                    End If
                                End If
                            Loop
                            FileClose(2)

                            .Write("<tr>" & vbCrLf)
                            ' Striping uses ID, which starts at 1, so the first row gets the plain
                            ' sl and sc classes. On the pages built from lstReport, the first row
                            ' gets the g classes instead.
                            If ID Mod 2 Then
                                hBG = """sl"""
                                hopenfor = """sc"""
                            Else
                                hBG = """slg"""
                                hopenfor = """scg"""
                            End If
                            ' The HR number is the running ID, counted from 1 for each player.
                            .Write("<td class=" & hBG & ">" & ID & "</td>")
                            .Write("<td class=" & hopenfor & ">" & datepassed & "</td>")
                            ' hitterteam, pitcher and pitcherteam go out in the header's order:
                            ' Team, Pitcher, Opponent.
                            .Write("<td class=" & hopenfor & ">" & hitterteam & "</td>")
                            .Write("<td class=" & hopenfor & ">" & pitcher & "</td>")
                            .Write("<td class=" & hopenfor & ">" & pitcherteam & "</td>")
                            .Write("<td class=" & hopenfor & ">" & inning & "</td>")
                            .Write("<td class=" & hopenfor & ">" & menon & "</td>")
                            .Write("<td class=" & hopenfor & ">" & outs & "</td>")
                            .Write("<td class=" & hopenfor & ">" & venue & "</td>")
                            .Write("<td class=" & hopenfor & ">" & stadium & "</td>")
                            .Write("</tr>" & vbCrLf)
                            ' ID advances once per written row; it is reset to 1 at the start of
                            ' the next player.
                            ID = ID + 1

                        End If
                    Loop
                    ' File 1 is closed so the next player's counting pass can open number 1 again.
                    FileClose(1)
                    .Write("</table>" & vbCrLf & vbCrLf)
                    .Write("</td></tr>" & vbCrLf)
                    .Write("</table>" & vbCrLf & vbCrLf)
                    .Write("</td></tr>" & vbCrLf)
                    .Write("<tr> <td background=""../news/html/images/bg_bottom.jpg"">" & vbCrLf)
                    .Write("<img src=""../news/html/images/si_logo_bottom.jpg"" border=""0"" width=""220"" height=""28""></td> </tr></table>" & vbCrLf)
                    .Write("<table width=""800"" cellspacing=""0"" cellpadding=""0"" align=""center""><tr><td align=""center"" style=""color:#FFFFFF;""><br> " & Format(Now, "dddd, MMMM d, yyyy") & " -" & vbCrLf)
                    .Write(" " & My.Application.Info.ProductName & " " & versionstring & "</td></tr></table>" & vbCrLf)
                    .Write("</body>" & vbCrLf & vbCrLf)
                    .Write("</html>")
                    .Close()
                End With
                ' rhp and lhp count only home runs off pitchers found with hand code 1 or 2. A
                ' player with no home runs, or none against such pitchers, has the page just
                ' written deleted again.
                If rhp = 0 And lhp = 0 Then
                    ' Kill removes the file from the import_export folder by the same path it was
                    ' written to.
                    Kill(openexport & hfilename)
                End If
            End If
        Next int

    End Sub

End Class
