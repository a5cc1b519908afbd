''' <summary>
''' Builds and extends a per-league home run log from a baseball simulation's exported CSV files and
''' its HTML box scores, then opens the reports form on it. The open-folder handler takes the box
''' score folder, derives the import_export folder from it and lists the leagues. Choosing a league
''' appends team rows to teamlist.txt and sets the game id range fbox to lbox, the log name
''' hrdatabase and the next record number lasthrnumber. Update then parses each box score in that
''' range and appends one comma-separated row per home run. The handlers share these values, plus
''' opendir, openexport, dte and filespec, through shared variables, and use VB file numbers 1 to 4,
''' each of which must be closed before it is opened again. The folder must be opened before a
''' league is chosen, and a league chosen before Update runs; opening an existing log instead leads
''' straight to reports.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' Appends home run rows for games fbox through lbox to the league's log, numbering them from
    ''' lasthrnumber. For each game it first copies both teams' batters and pitchers (number, name,
    ''' team name, abbreviation) into teamtemp1.txt for the away side and teamtemp2.txt for the home
    ''' side. It then reads the home run notes and resolves each batter and pitcher to a team
    ''' through those two files. It depends on cmbLeague_SelectedIndexChanged having set fbox, lbox,
    ''' hrdatabase and lasthrnumber.
    ''' </summary>
    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click

        Dim gamenumber As Integer

        ' When no log exists yet, rows go to temp.txt, which is renamed to the log name after the
        ' loop. An existing log is appended to directly.
        If My.Computer.FileSystem.FileExists(opendir & hrdatabase) Then
            filespec = opendir & hrdatabase
        Else
            filespec = opendir & "temp.txt"
        End If

        ' File number 2 stays open across all games and is closed only after the loop ends.
        FileOpen(2, filespec, OpenMode.Append)

        ' Numbering continues from the value derived from the log's last line when the league was
        ' chosen.
        Dim hrnumber As Integer = lasthrnumber

        ' With the empty range fbox 1 and lbox 0, gamenumber starts equal to lbox + 1, so no game
        ' is read.
        gamenumber = fbox

        Dim player_number As Integer
        Dim batter_number As Integer
        Dim pitcher_number As Integer
        Dim player_name As String
        Dim inning_number As String
        Dim runners_on As String
        Dim outs As String
        Dim pitcher_name As String
        Dim generic_string As String

        Dim generic_counter As Integer = 1
        Dim list_end As Integer
        Dim read_team_name As String
        Dim team_name_away As String
        Dim team_abbrev_away As String
        Dim team_name_home As String
        Dim team_abbrev_home As String
        Dim batting_team As String
        Dim pitching_team As String
        Dim away_team_name As String
        Dim opponent As String
        Dim game_date As String
        Dim begin_string As Integer
        Dim home_abbrev As String, home_name As String
        Dim section As String
        Dim team_field As String
        Dim entire_list As String

        ' Games run from fbox up to and including lbox. Ids in between are not checked for
        ' league or game type here.
        While gamenumber <> lbox + 1

            ' The first missing box score file ends the whole run, so later ids in the range are
            ' skipped even if their files exist.
            If Not My.Computer.FileSystem.FileExists(opendir & "game_box_" & gamenumber & ".html") Then Exit While

            FileOpen(1, opendir & "game_box_" & gamenumber & ".html", OpenMode.Input)

            ' Both roster files are recreated for each game, so the lookups below see only the
            ' current game's players.
            FileOpen(3, opendir & "teamtemp1.txt", OpenMode.Output)
            FileOpen(4, opendir & "teamtemp2.txt", OpenMode.Output)

            ' Only the first line of the file is read. All parsing below assumes the whole box
            ' score, including the home run notes, is on that single line.
            dte = LineInput(1)

            ' The away abbreviation is the text between the first team_ and the next dot, and the
            ' next team_ gives the home abbreviation. generic_counter carries the search position
            ' forward through dte.
            endstring = InStr(generic_counter, dte, "team_", CompareMethod.Text)
            generic_counter = endstring + Len("team_")
            endstring = InStr(generic_counter, dte, ".", CompareMethod.Text)
            team_abbrev_away = Mid(dte, generic_counter, endstring - generic_counter)

            endstring = InStr(generic_counter, dte, "team_", CompareMethod.Text)
            generic_counter = endstring + Len("team_")
            endstring = InStr(generic_counter, dte, ".", CompareMethod.Text)
            team_abbrev_home = Mid(dte, generic_counter, endstring - generic_counter)
            generic_string = "style=""width:140px"">"
            endstring = InStr(generic_counter, dte, generic_string, CompareMethod.Text)
            ' The counter lands past the width:140px marker, on the first character of the
            ' team name.
            generic_counter = endstring + Len(generic_string)
            generic_string = "</td>"
            endstring = InStr(generic_counter, dte, generic_string, CompareMethod.Text)
            team_name_away = Mid(dte, generic_counter, endstring - generic_counter)

            'command for back up of away team batting stats to teamtemp1

            generic_string = "Totals"
            ' The away batting section runs from the team name to the next Totals. begin_string
            ' records its start because the loop below reuses generic_counter as a position inside
            ' section, not inside dte.
            endstring = InStr(generic_counter, dte, generic_string, CompareMethod.Text)
            section = Mid(dte, generic_counter, endstring - generic_counter)
            begin_string = generic_counter

            generic_counter = 1

            ' Each underscore starts one player entry. The text up to the following dot becomes
            ' player_number, an Integer, so it must be numeric. The text between the next > and <
            ' is the name. For a fragment _27.html">A B<, the number is 27 and the name is A B.
            ' The loop ends when no underscore is left.
            Do
                generic_string = "_"
                endstring = InStr(generic_counter, section, generic_string, CompareMethod.Text)
                If endstring = 0 Then Exit Do
                generic_counter = endstring + 1
                generic_string = "."
                endstring = InStr(generic_counter, section, generic_string, CompareMethod.Text)
                player_number = Mid(section, generic_counter, endstring - generic_counter)
                generic_counter = endstring
                generic_string = ">"
                endstring = InStr(generic_counter, section, generic_string, CompareMethod.Text)
                generic_counter = endstring + 1
                generic_string = "<"
                endstring = InStr(generic_counter, section, generic_string, CompareMethod.Text)
                player_name = Mid(section, generic_counter, endstring - generic_counter)
                WriteLine(3, player_number, player_name, team_name_away, team_abbrev_away)
            Loop

            ' Resuming in dte at the start of the away section makes the next width:140px marker
            ' found the home team's.
            generic_counter = begin_string

            'command for back up of home team batting stats to temp2

            generic_string = "style=""width:140px"">"
            endstring = InStr(generic_counter, dte, generic_string, CompareMethod.Text)
            generic_counter = endstring + Len(generic_string)
            generic_string = "</td>"
            endstring = InStr(generic_counter, dte, generic_string, CompareMethod.Text)
            team_name_home = Mid(dte, generic_counter, endstring - generic_counter)

            generic_string = "Totals"
            endstring = InStr(generic_counter, dte, generic_string, CompareMethod.Text)
            section = Mid(dte, generic_counter, endstring - generic_counter)
            begin_string = generic_counter

            generic_counter = 1

            ' This is the same extraction as the away batting loop, written to teamtemp2.txt with
            ' the home name and abbreviation.
            Do
                generic_string = "_"
                endstring = InStr(generic_counter, section, generic_string, CompareMethod.Text)
                If endstring = 0 Then Exit Do
                generic_counter = endstring + 1
                generic_string = "."
                endstring = InStr(generic_counter, section, generic_string, CompareMethod.Text)
                player_number = Mid(section, generic_counter, endstring - generic_counter)
                generic_counter = endstring
                generic_string = ">"
                endstring = InStr(generic_counter, section, generic_string, CompareMethod.Text)
                generic_counter = endstring + 1
                generic_string = "<"
                endstring = InStr(generic_counter, section, generic_string, CompareMethod.Text)
                player_name = Mid(section, generic_counter, endstring - generic_counter)
                WriteLine(4, player_number, player_name, team_name_home, team_abbrev_home)
            Loop

            generic_counter = begin_string

            ' The pitching part is found from the padding marker after the home batting section.
            ' The team name is read from 150 characters past the start of that marker up to the
            ' next </td>, and the section ends at the next </table>.
            generic_string = "style=""padding:0px 5px 0px 10px;""> <"
            endstring = InStr(generic_counter, dte, generic_string, CompareMethod.Text)
            generic_counter = endstring + 150
            generic_string = "</td>"
            endstring = InStr(generic_counter, dte, generic_string, CompareMethod.Text)
            team_name_away = Mid(dte, generic_counter, endstring - generic_counter)

            generic_string = "</table>"
            endstring = InStr(generic_counter, dte, generic_string, CompareMethod.Text)
            section = Mid(dte, generic_counter, endstring - generic_counter)
            begin_string = generic_counter

            generic_counter = 1
            ' Away pitchers are appended to teamtemp1.txt after the away batters, so one file
            ' serves lookups by number for batters and by name for pitchers.
            Do
                generic_string = "_"
                endstring = InStr(generic_counter, section, generic_string, CompareMethod.Text)
                If endstring = 0 Then Exit Do
                generic_counter = endstring + 1
                generic_string = "."
                endstring = InStr(generic_counter, section, generic_string, CompareMethod.Text)
                player_number = Mid(section, generic_counter, endstring - generic_counter)
                generic_counter = endstring
                generic_string = ">"
                endstring = InStr(generic_counter, section, generic_string, CompareMethod.Text)
                generic_counter = endstring + 1
                generic_string = "<"
                endstring = InStr(generic_counter, section, generic_string, CompareMethod.Text)
                player_name = Mid(section, generic_counter, endstring - generic_counter)
                WriteLine(3, player_number, player_name, team_name_away, team_abbrev_away)
            Loop

            ' File 3 is closed here so it can be reopened for input during the lookups. File 4
            ' stays open for the home pitchers.
            FileClose(3)

            ' The opponent text for home batters uses this away name, taken from the pitching
            ' header.
            away_team_name = team_name_away

            ' Searching from the start of the away pitching section finds the home pitching
            ' header.
            generic_counter = begin_string
            generic_string = "style=""width:140px"">"
            endstring = InStr(generic_counter, dte, generic_string, CompareMethod.Text)
            generic_counter = endstring + Len(generic_string)
            generic_string = "</td>"
            endstring = InStr(generic_counter, dte, generic_string, CompareMethod.Text)
            team_name_home = Mid(dte, generic_counter, endstring - generic_counter)

            generic_string = "</table>"
            endstring = InStr(generic_counter, dte, generic_string, CompareMethod.Text)
            section = Mid(dte, generic_counter, endstring - generic_counter)
            begin_string = generic_counter
            generic_counter = 1
            Do
                generic_string = "_"
                endstring = InStr(generic_counter, section, generic_string, CompareMethod.Text)
                If endstring = 0 Then Exit Do
                generic_counter = endstring + 1
                generic_string = "."
                endstring = InStr(generic_counter, section, generic_string, CompareMethod.Text)
                player_number = Mid(section, generic_counter, endstring - generic_counter)
                generic_counter = endstring
                generic_string = ">"
                endstring = InStr(generic_counter, section, generic_string, CompareMethod.Text)
                generic_counter = endstring + 1
                generic_string = "<"
                endstring = InStr(generic_counter, section, generic_string, CompareMethod.Text)
                player_name = Mid(section, generic_counter, endstring - generic_counter)
                WriteLine(4, player_number, player_name, team_name_home, team_abbrev_home)
            Loop

            FileClose(4)

            ' home_abbrev decides below which side a batter is on. The lookups overwrite
            ' team_abbrev_home with each row read back, and every row in teamtemp2.txt holds that
            ' same value.
            home_abbrev = team_abbrev_home
            home_name = team_name_home

            'now use a generic counter to zip through and 
            'find "Game ID:" and then find "Home Runs: "
            'each time pull data from tempfile1 or tempfile2 

            generic_counter = 1
            generic_string = "Game ID:"
            endstring = InStr(generic_counter, dte, generic_string, CompareMethod.Text)
            generic_counter = endstring

            generic_string = ","
            endstring = InStr(generic_counter, dte, generic_string, CompareMethod.Text)
            generic_counter = endstring + 1
            generic_string = "-"
            endstring = InStr(generic_counter, dte, generic_string, CompareMethod.Text)
            ' game_date is the trimmed text after the first comma that follows "Game ID:", up
            ' to the next "-".
            game_date = Trim(Mid(dte, generic_counter, endstring - generic_counter))

            generic_counter = 1

            ' Each Home Runs: note runs to the next <br>. list_end keeps that position in dte so
            ' the next note is searched for after it. Inside the note, generic_counter is a
            ' position in entire_list.
            Do
                generic_string = "Home Runs: "
                endstring = InStr(generic_counter, dte, generic_string, CompareMethod.Text)
                If endstring = 0 Then Exit Do
                generic_counter = endstring
                generic_string = "<br>"
                endstring = InStr(generic_counter, dte, generic_string, CompareMethod.Text)
                entire_list = Mid(dte, generic_counter, endstring - generic_counter)
                list_end = endstring
                generic_counter = 1
                ' Each player_ link in the note is one batter. Once his bracketed details are
                ' handled, the search resumes at their closing bracket.
                Do
                    generic_string = "player_"
                    endstring = InStr(generic_counter, entire_list, generic_string, CompareMethod.Text)
                    If endstring = 0 Then Exit Do
                    ' The batter number runs from past "player_" to ".html".
                    generic_counter = endstring + Len(generic_string)
                    generic_string = ".html"
                    endstring = InStr(generic_counter, entire_list, generic_string, CompareMethod.Text)
                    batter_number = Mid(entire_list, generic_counter, endstring - generic_counter)

                    ' The away file is scanned first and the home file second, so a number present
                    ' in both gets the home abbreviation. A number present in neither leaves
                    ' batting_team as it was for the previous home run.
                    FileOpen(3, opendir & "teamtemp1.txt", OpenMode.Input)

                    Do Until EOF(3)
                        ' Input reads back the four fields in the order WriteLine wrote them.
                        Input(3, player_number)
                        Input(3, player_name)
                        Input(3, read_team_name)
                        Input(3, team_abbrev_away)
                        If batter_number = player_number Then
                            batting_team = team_abbrev_away
                            Exit Do
                        End If
                    Loop

                    FileClose(3)

                    FileOpen(4, opendir & "teamtemp2.txt", OpenMode.Input)

                    Do Until EOF(4)
                        Input(4, player_number)
                        Input(4, player_name)
                        Input(4, read_team_name)
                        Input(4, team_abbrev_home)
                        If batter_number = player_number Then
                            batting_team = team_abbrev_home
                            Exit Do
                        End If
                    Loop

                    FileClose(4)

                    ' The batter's details run from the next ( after his link through the
                    ' following ), brackets included. begin_string keeps the position of the ) in
                    ' entire_list.
                    generic_string = "("
                    endstring = InStr(generic_counter, entire_list, generic_string, CompareMethod.Text)
                    generic_counter = endstring
                    generic_string = ")"
                    endstring = InStr(generic_counter, entire_list, generic_string, CompareMethod.Text)
                    section = Mid(entire_list, generic_counter, endstring + 1 - generic_counter)
                    begin_string = endstring

                    generic_counter = 1

                    ' Each Inning inside one batter's brackets gives one row, so a batter with
                    ' several home runs listed together gets one row per inning.
                    Do
                        generic_string = "Inning"
                        endstring = InStr(generic_counter, section, generic_string, CompareMethod.Text)
                        If endstring = 0 Then
                            Exit Do
                        End If
                        ' inning_number is the five characters before Inning, trimmed. For text ,
                        ' 5th Inning those characters are " 5th ", which gives 5th inning.
                        generic_counter = endstring - 5
                        inning_number = Trim(Mid(section, generic_counter, endstring - generic_counter)) & " inning"
                        generic_string = "off"
                        endstring = InStr(generic_counter, section, generic_string, CompareMethod.Text)
                        If endstring = 0 Then
                            Exit Do
                        End If
                        generic_counter = endstring + Len(generic_string)
                        generic_string = ","
                        endstring = InStr(generic_counter, section, generic_string, CompareMethod.Text)
                        ' The pitcher name is the trimmed text between off and the next comma. It
                        ' is matched by exact name, and a match in the home file overrides one in
                        ' the away file. With no match, pitcher_number and pitching_team keep
                        ' their values from the previous home run.
                        pitcher_name = Trim(Mid(section, generic_counter, endstring - generic_counter))

                        FileOpen(3, opendir & "teamtemp1.txt", OpenMode.Input)

                        Do Until EOF(3)
                            Input(3, player_number)
                            Input(3, player_name)
                            Input(3, read_team_name)
                            Input(3, team_abbrev_away)
                            If pitcher_name = player_name Then
                                pitcher_number = player_number
                                pitching_team = team_abbrev_away
                                Exit Do
                            End If
                        Loop

                        FileClose(3)

                        FileOpen(4, opendir & "teamtemp2.txt", OpenMode.Input)

                        Do Until EOF(4)
                            Input(4, player_number)
                            Input(4, player_name)
                            Input(4, read_team_name)
                            Input(4, team_abbrev_home)
                            If pitcher_name = player_name Then
                                pitcher_number = player_number
                                pitching_team = team_abbrev_home
                                Exit Do
                            End If
                        Loop

                        FileClose(4)

                        ' endstring still holds the comma after the pitcher's name, because the
                        ' lookups do not touch it. Runners are the text up to on, and outs the
                        ' text from three characters past that on up to out. For , 2 on, 1 out
                        ' this gives 2 on and 1 out.
                        generic_counter = endstring + 1
                        generic_string = "on"
                        endstring = InStr(generic_counter, section, generic_string, CompareMethod.Text)
                        runners_on = Trim(Mid(section, generic_counter, endstring - generic_counter)) & " on"
                        generic_counter = endstring + 3
                        generic_string = "out"
                        endstring = InStr(generic_counter, section, generic_string, CompareMethod.Text)
                        outs = Trim(Mid(section, generic_counter, endstring - generic_counter)) & " out"
                        ' A batter on the home team is recorded as facing the away team (vs).
                        ' Anyone else is recorded as playing at the home team.
                        If batting_team = home_abbrev Then
                            opponent = "vs " & away_team_name
                        Else
                            opponent = "at " & home_name
                        End If
                        ' team_field is the home abbreviation on every row of the game, whichever
                        ' side hit the home run.
                        team_field = team_abbrev_home
                        ' This writes one comma-separated line per home run. Val keeps only a
                        ' leading number of the abbreviation text taken from between team_ and the
                        ' dot, so text that doesn't start with digits is written as 0. The first
                        ' field is what cmbLeague_SelectedIndexChanged reads back to continue the
                        ' numbering.
                        WriteLine(2, hrnumber, game_date, batter_number, Val(batting_team), pitcher_number, Val(pitching_team), inning_number, runners_on, outs, opponent, team_field)

                        hrnumber = hrnumber + 1

                    Loop

                    generic_counter = begin_string

                Loop

                ' This switches back to dte positions and continues after this note's <br>.
                generic_counter = list_end

            Loop

            FileClose(1)

            gamenumber = gamenumber + 1
            ' The next game's single line is parsed from its first character.
            generic_counter = 1

        End While

        FileClose(2)

        MsgBox("Finished Updating!")

        ' temp.txt is renamed only on a run that began without a log. Otherwise rows were appended
        ' to the log itself.
        If Not My.Computer.FileSystem.FileExists(opendir & hrdatabase) Then Rename(filespec, opendir & hrdatabase)
        ' After a run, Update and league selection are switched off. Reopening the box score
        ' folder re-enables the league list, and choosing a league re-enables Update.
        If Not cmdReports.Enabled Then
            cmdReports.Enabled = True
            cmbLeague.Enabled = False
        End If
        cmdUpdate.Enabled = False
        cmbLeague.Enabled = False

    End Sub

    ''' <summary>
    ''' Lets the user pick the box score folder, derives the export folder from it, and fills
    ''' cmbLeague with the leagues in leagues.csv. A league must then be chosen before Update can
    ''' run.
    ''' </summary>
    Private Sub mnuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpen.Click

        Dim field_end As Integer
        Dim league_id As String
        Dim league_name As String

        ' The filter matches no ordinary files and the preset name is _. The path returned by the
        ' dialog ends in _.~#!, which Replace removes to leave the folder path with its trailing
        ' separator.
        cDialogOpen.Title = "Open Boxscore Directory"
        cDialogOpen.Filter = "Folders|*.~#!"
        cDialogOpen.FileName = "_"
        ' Cancelling, or a folder too short to end in news\html\box_scores\, leaves the league
        ' list and the folders as they were.
        If cDialogOpen.ShowDialog() <> DialogResult.OK OrElse Len(Replace(cDialogOpen.FileName, "_.~#!", "", 1)) < 21 Then Exit Sub

        cmbLeague.Items.Clear()

        opendir = Replace(cDialogOpen.FileName, "_.~#!", "", 1)

        ' The export folder is found by dropping the last 21 characters of opendir and appending
        ' import_export\.
        openexport = Strings.Left(opendir, Len(opendir) - 21) & "import_export\"

        ' leagues.csv is semicolon-separated: the first field is the id and the second the quoted
        ' name. Rows whose id is not a positive number, such as a header, are skipped. Each item
        ' reads id, name, which cmbLeague_SelectedIndexChanged splits at the first comma.
        FileOpen(1, openexport & "leagues.csv", OpenMode.Input)

        Dim generic_counter As Integer = 1
        Do Until EOF(1)
            dte = LineInput(1)
            field_end = InStr(generic_counter, dte, ";", CompareMethod.Text)
            league_id = Mid(dte, generic_counter, field_end - generic_counter)
            If Val(league_id) > 0 Then
                generic_counter = field_end + 1
                field_end = InStr(generic_counter, dte, ";", CompareMethod.Text)
                league_name = Mid(dte, generic_counter, field_end - generic_counter)
                cmbLeague.Items.Add(Val(league_id) & ", " & Replace(league_name, """", "", 1))
            End If
            ' Field searches restart at the first character of each new row.
            generic_counter = 1
        Loop

        FileClose(1)

        MsgBox("Depending on the size of your baseball universe, it may take time to update the home run database.")

        cmbLeague.Enabled = True

    End Sub

    Private Sub cmdReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReports.Click
        frmReports.Show()

    End Sub

    ''' <summary>
    ''' Opens an existing home run log for reports, taking opendir and hrdatabase from its path.
    ''' Update is switched off here, since only choosing a league sets the game range and the next
    ''' record number.
    ''' </summary>
    Private Sub mnuOpenDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenDatabase.Click

        cDialogOpenDatabase.Title = "Open Home Run Database"
        cDialogOpenDatabase.Filter = "Text Files(*.txt)|*.txt"
        ' Cancelling, or a log in a folder too short to end in news\html\box_scores\, from which
        ' Reports finds the export folder, leaves everything as it was.
        If cDialogOpenDatabase.ShowDialog() <> DialogResult.OK OrElse cDialogOpenDatabase.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1 < 21 Then Exit Sub
        ' opendir keeps the trailing separator. For C:\lg\news\html\box_scores\3hrdatabase.txt,
        ' opendir is C:\lg\news\html\box_scores\ and hrdatabase is 3hrdatabase.txt.
        opendir = Mid(cDialogOpenDatabase.FileName, 1, cDialogOpenDatabase.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
        ' LastIndexOf is zero-based and Mid is one-based, so adding 2 starts one past the
        ' separator. The length, the full length minus opendir's, covers the rest of the name.
        hrdatabase = Mid(cDialogOpenDatabase.FileName, cDialogOpenDatabase.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar) + 2, Len(cDialogOpenDatabase.FileName) - Len(opendir))

        cmdReports.Enabled = True
        If cmdUpdate.Enabled Then cmdUpdate.Enabled = False

    End Sub

    ''' <summary>
    ''' Prepares an update for the chosen league. It appends a row per team to teamlist.txt, finds
    ''' the league's game id range, names the log after the league id and computes the next record
    ''' number. Every file is read from openexport, so the folder must be opened first.
    ''' </summary>
    Private Sub cmbLeague_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLeague.SelectedIndexChanged

        Dim gamenumber As Integer
        Dim generic_string As String

        Dim begin_string As Integer = InStr(cmbLeague.Text, ",", CompareMethod.Text)
        ' The league id is the text before the first comma of the item.
        Dim league_id As String = Mid(cmbLeague.Text, 1, begin_string - 1)

        FileOpen(1, openexport & "games.csv", OpenMode.Input)

        Dim generic_counter As Integer = 1
        Dim date_part As String

        ' date_part is the text between the first double quote and the first - on the first
        ' games.csv line that contains a -. If no line contains one, date_part is never assigned.
        While Not EOF(1)
            generic_string = LineInput(1)
            begin_string = InStr(generic_counter, generic_string, "-", CompareMethod.Text)
            If begin_string <> 0 Then
                generic_counter = InStr(generic_string, """", CompareMethod.Text) + 1
                date_part = Mid(generic_string, generic_counter, begin_string - generic_counter)
                Exit While
            End If
        End While
        FileClose(1)

        FileOpen(1, openexport & "teams.csv", OpenMode.Input)

        generic_counter = 1
        Dim team_number As String
        Dim team_name As String
        Dim team_nickname As String
        Dim park_id As String
        Dim league_field As String
        Dim sub_league_id As String
        Dim record_team As String
        Dim record_wins As String
        Dim record_losses As String
        Dim record_finish As String
        Dim record_pct As String
        Dim park_number As String
        Dim park_name As String
        Dim sub_league_field As String

        ' Each teams.csv row with a non-zero first field is split at semicolons, which skips the
        ' header. Field 2 is the name and field 4 the nickname. For rows whose nickname is not
        ' All-Stars, field 8 is the park id, field 9 the league and field 10 the sub-league id.
        ' Rows are not filtered by the chosen league; the league field is simply written with the
        ' team.
        While Not EOF(1)
            generic_string = LineInput(1)
            begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
            team_number = Mid(generic_string, generic_counter, begin_string - generic_counter)
            If Val(team_number) <> 0 Then
                generic_counter = begin_string + 1
                begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
                team_name = Replace(Mid(generic_string, generic_counter, begin_string - generic_counter), """", "", 1)
                generic_counter = begin_string + 1
                begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
                generic_counter = begin_string + 1
                begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
                team_nickname = Replace(Mid(generic_string, generic_counter, begin_string - generic_counter), """", "", 1)
                If team_nickname <> "All-Stars" Then
                    generic_counter = begin_string + 1
                    begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
                    generic_counter = begin_string + 1
                    begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
                    generic_counter = begin_string + 1
                    begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
                    generic_counter = begin_string + 1
                    begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
                    park_id = Mid(generic_string, generic_counter, begin_string - generic_counter)
                    generic_counter = begin_string + 1
                    begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
                    league_field = Mid(generic_string, generic_counter, begin_string - generic_counter)
                    generic_counter = begin_string + 1
                    begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
                    sub_league_id = Mid(generic_string, generic_counter, begin_string - generic_counter)
                    ' team_record.csv is searched for the row whose first field equals team_number
                    ' as text; its fields 3 to 6 give wins, losses, finish and percentage. A team
                    ' is written only if such a row exists.
                    FileOpen(2, openexport & "team_record.csv", OpenMode.Input)
                    generic_counter = 1
                    While Not EOF(2)
                        ' generic_string now holds record rows instead of the teams.csv row. That
                        ' works only because every field of the teams row was already taken.
                        generic_string = LineInput(2)
                        begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
                        record_team = Mid(generic_string, generic_counter, begin_string - generic_counter)
                        If Val(record_team) <> 0 Then
                            If record_team = team_number Then
                                generic_counter = begin_string + 1
                                begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
                                generic_counter = begin_string + 1
                                begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
                                record_wins = Mid(generic_string, generic_counter, begin_string - generic_counter)
                                generic_counter = begin_string + 1
                                begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
                                record_losses = Mid(generic_string, generic_counter, begin_string - generic_counter)
                                generic_counter = begin_string + 1
                                begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
                                record_finish = Mid(generic_string, generic_counter, begin_string - generic_counter)
                                generic_counter = begin_string + 1
                                begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
                                record_pct = Mid(generic_string, generic_counter, begin_string - generic_counter)
                                ' The park name is the first quoted text after the first semicolon
                                ' of the parks.csv row whose id equals park_id. Without a match,
                                ' park_name keeps the value from the previously written team.
                                FileOpen(3, openexport & "parks.csv", OpenMode.Input)
                                generic_counter = 1
                                While Not EOF(3)
                                    generic_string = LineInput(3)
                                    begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
                                    park_number = Mid(generic_string, generic_counter, begin_string - generic_counter)
                                    If Val(park_number) > 0 Then
                                        If park_number = park_id Then
                                            generic_counter = begin_string + 1
                                            begin_string = InStr(generic_counter, generic_string, """", CompareMethod.Text)
                                            generic_counter = begin_string + 1
                                            begin_string = InStr(generic_counter, generic_string, """", CompareMethod.Text)
                                            park_name = Mid(generic_string, generic_counter, begin_string - generic_counter)
                                            Exit While
                                        End If
                                    End If
                                    generic_counter = 1
                                End While
                                FileClose(3)
                                ' The sub_leagues.csv row whose second field equals sub_league_id
                                ' supplies its fourth field, unquoted, which replaces the id in
                                ' sub_league_id. Without a match, the id itself is written. The
                                ' header is skipped by its column name.
                                FileOpen(3, openexport & "sub_leagues.csv", OpenMode.Input)
                                generic_counter = 1
                                While Not EOF(3)
                                    generic_string = LineInput(3)
                                    begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
                                    generic_counter = begin_string + 1
                                    begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
                                    sub_league_field = Mid(generic_string, generic_counter, begin_string - generic_counter)
                                    If sub_league_field <> "sub_league_id" Then
                                        If sub_league_field = sub_league_id Then
                                            generic_counter = begin_string + 1
                                            begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
                                            generic_counter = begin_string + 1
                                            begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
                                            sub_league_id = Replace(Mid(generic_string, generic_counter, begin_string - generic_counter), """", "", 1)
                                            Exit While
                                        End If
                                    End If
                                    generic_counter = 1
                                End While
                                FileClose(3)
                                ' teamlist.txt is opened for append, so each league selection adds
                                ' another row for every team that has a record row.
                                FileOpen(4, openexport & "teamlist.txt", OpenMode.Append)
                                WriteLine(4, Val(team_number), Val(date_part), Val(league_field), sub_league_id, team_name, team_nickname, Val(record_wins), Val(record_losses), Val(record_finish), Val(record_pct), park_name)
                                FileClose(4)
                                ' Scanning of team_record.csv stops at the first matching row.
                                Exit While
                            End If
                        End If
                        generic_counter = 1
                    End While
                    FileClose(2)
                End If
            End If
            generic_counter = 1
        End While

        FileClose(1)

        'default initial boxscore

        Dim game_type As String

        ' In this second pass over games.csv, field 1 is the game id, field 2 the league and field
        ' 8 the game type, and the header is skipped by its column name. fbox becomes the first
        ' and lbox the last id, in file order, of the chosen league's rows with game type 0.
        ' gamenumber only marks whether the first match has been seen. For matching ids 12, 15 and
        ' 40, fbox is 12 and lbox is 40.
        FileOpen(1, openexport & "games.csv", OpenMode.Input)

        generic_counter = 1
        tbox = 0
        ' An empty range, so that a league without such games does not keep the last league's.
        fbox = 1
        lbox = 0

        gamenumber = 1
        While Not EOF(1)
            generic_string = LineInput(1)
            begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
            tbox = Val(Mid(generic_string, generic_counter, begin_string - generic_counter))
            generic_counter = begin_string + 1
            begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
            league_field = Mid(generic_string, generic_counter, begin_string - generic_counter)
            generic_counter = begin_string + 1
            begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
            generic_counter = begin_string + 1
            begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
            generic_counter = begin_string + 1
            begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
            generic_counter = begin_string + 1
            begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
            generic_counter = begin_string + 1
            begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
            generic_counter = begin_string + 1
            begin_string = InStr(generic_counter, generic_string, ";", CompareMethod.Text)
            game_type = Mid(generic_string, generic_counter, begin_string - generic_counter)
            If game_type <> "game_type" Then
                If league_field = league_id Then
                    If Val(game_type) = 0 Then
                        lbox = tbox
                        If gamenumber = 1 Then fbox = tbox
                        gamenumber = gamenumber + 1
                    End If
                End If
            End If
            generic_counter = 1
        End While

        FileClose(1)

        ' Each league has its own log in the box score folder, named by its id.
        hrdatabase = league_id & "hrdatabase.txt"

        If opendir <> "_" Then cmdUpdate.Enabled = True

        ' Every line is read, so lasthrnumber ends as the first field of the last line plus one: a
        ' last line starting 57, gives 58. An empty file leaves lasthrnumber at whatever it held
        ' before.
        If My.Computer.FileSystem.FileExists(opendir & hrdatabase) Then
            FileOpen(1, opendir & hrdatabase, OpenMode.Input)
            While Not EOF(1)
                generic_string = LineInput(1)
                begin_string = InStr(generic_string, ",", CompareMethod.Binary)
                lasthrnumber = Mid(generic_string, 1, begin_string - 1) + 1
            End While
        Else
            'default then to 1 for the beginning of a database (no records yet).
            lasthrnumber = 1
        End If

        FileClose(1)

    End Sub

End Class
