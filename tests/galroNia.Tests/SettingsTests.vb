Imports AppSettings = galroNia.My.MySettings

''' <summary>
''' Each test starts from the stub's original data and the Rams-at-Otters settings, so Find Seasons
''' and Find Games have a league and a team to use without a pick.
''' </summary>
<Collection("program")>
Public Class SettingsTests
    Private ReadOnly _session As Session

    Public Sub New(session As Session)
        _session = session
        _session.UseData()
        _session.SelectGame()
    End Sub

    Private Shared Function Names(grid As DataGridView) As String()
        ' Reads the Name cell of each row in the grid's row order.
        Return grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("Name").Value)).ToArray()
    End Function

    <Fact>
    Public Sub FindLeaguesListsThemByNameAndSavesTheSelection()
        Using settings As New frmSettings
            settings.Show()
            settings.btnFindLeagues.PerformClick()
            WaitFor(Function() settings.dgvLeagues.Rows.Count > 0)

            ' Rows are expected in name order, which makes index 1 the Northern Valley league.
            Assert.Equal({"Coastal Summer League", "Northern Valley League"}, Names(settings.dgvLeagues))
            Pick(settings.dgvLeagues, 1)
            Assert.Equal(Session.NorthernValley, AppSettings.Default.selectedLeagueGUID)
            Assert.Equal("Northern Valley League", AppSettings.Default.selectedLeagueName)
            Assert.Equal(Session.NorthernValley, settings.txtSelectedLeagueID.Text)
        End Using
    End Sub

    <Fact>
    Public Sub FindTeamsNeedsALeagueThenListsItsTeams()
        Using settings As New frmSettings
            settings.Show()
            AppSettings.Default.selectedLeagueGUID = ""
            Assert.Equal("Find Teams: Select a league first.", ClickAndAnswer(settings.btnFindTeams, DialogResult.OK))
            ' The guard answers before any request is made, so the grid never gets a data source.
            Assert.Null(settings.dgvTeams.DataSource)

            AppSettings.Default.selectedLeagueGUID = Session.NorthernValley
            settings.btnFindTeams.PerformClick()
            WaitFor(Function() settings.dgvTeams.Rows.Count > 0)
            Assert.Equal({"Hilltop Rams", "Lakeshore Pike", "Riverside Otters"}, Names(settings.dgvTeams))
            Pick(settings.dgvTeams, 2)
            Assert.Equal(Session.Otters, AppSettings.Default.selectedTeamGUID)
            Assert.Equal("Riverside Otters", AppSettings.Default.selectedTeamName)
        End Using
    End Sub

    <Fact>
    Public Sub FindSeasonsListsTheLeaguesSeasons()
        Using settings As New frmSettings
            settings.Show()
            settings.btnFindSeasonID.PerformClick()
            WaitFor(Function() settings.dgvSeasons.Rows.Count > 0)
            Assert.Equal({"2026 Spring", "2026 Summer"}, Names(settings.dgvSeasons))
            Pick(settings.dgvSeasons, 1)
            Assert.Equal("2026 Summer", AppSettings.Default.selectedSeasonName)
            Assert.Equal(settings.txtSelectedSeasonID.Text, AppSettings.Default.selectedSeasonGUID)
        End Using
    End Sub

    <Fact>
    Public Sub FindGamesListsTheTeamsGamesByDateAndSavesBothTeams()
        Using settings As New frmSettings
            settings.Show()
            settings.btnFindGames.PerformClick()
            WaitFor(Function() settings.dgvGames.Rows.Count > 0)

            ' The cell values keep the raw ISO text, sorted earliest first; only the formatted
            ' value is shown in local time.
            Dim dates = settings.dgvGames.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("ScheduledDate").Value)).ToArray()
            Assert.Equal({"2026-06-07T18:00:00Z", "2026-06-14T23:05:00Z"}, dates)
            ' Mono's grid puts a column moved to display index 0 just after the one that held it.
            Assert.Equal(If(Type.GetType("Mono.Runtime") Is Nothing, 0, 1), settings.dgvGames.Columns("ScheduledDate").DisplayIndex)
            ' DateTime.Parse turns the Z time into local time, so the expected display text
            ' follows the time zone of the machine running the test.
            Dim shown = DateTime.Parse("2026-06-14T23:05:00Z").ToString("MMM d, yyyy h:mm tt")
            Assert.Equal(shown, settings.dgvGames.Rows(1).Cells("ScheduledDate").FormattedValue)

            Pick(settings.dgvGames, 1)
            With AppSettings.Default
                Assert.Equal(Session.RamsAtOtters, .selectedGameGUID)
                Assert.Equal({Session.Otters, Session.Rams, "Riverside Otters", "Hilltop Rams"},
                             {.selectedHomeTeamId, .selectedAwayTeamId, .currentHomeTeamName, .currentAwayTeamName})
            End With

            AppSettings.Default.selectedLeagueGUID = "no-such-league"
            ' For a league it does not hold, the stub answers public/games with 404, and the
            ' window reports that status in a message box.
            Assert.Equal("Find Games failed: HTTP 404 Not Found", ClickAndAnswer(settings.btnFindGames, DialogResult.OK))
        End Using
    End Sub

    <Fact>
    Public Sub SaveAndCloseSavesDebugAndOpensPolling()
        ' There is no Using block here because Save and close disposes the form itself, as the
        ' IsDisposed check confirms.
        Dim settings As New frmSettings
        settings.Show()
        settings.chkDebug.Checked = True
        settings.btnSaveClose.PerformClick()

        Assert.True(AppSettings.Default.Debug)
        Assert.True(settings.IsDisposed)
        ' Single also fails if an earlier test left a polling window open.
        Dim polling = Application.OpenForms.OfType(Of frmPolling)().Single()
        polling.Close()
    End Sub

    <Fact>
    Public Sub APickedLeagueIsThereAtTheNextStart()
        ' The test assembly runs again as a separate process. The first run picks the league
        ' through the stub and saves it; the second, with no arguments, only prints the league ID
        ' read back from the saved settings.
        Assert.Equal(Session.NorthernValley, Run("pick " & CStr(AppSettings.Default("ProdBaseUrl"))))
        Assert.Equal(Session.NorthernValley, Run(""))
    End Sub

    Private Function Run(arguments As String) As String
        ' The child process inherits XDG_DATA_HOME from Session, so both runs keep their settings
        ' in this test run's folder.
        Using program = Process.Start(New ProcessStartInfo("mono", "galroNia.Tests.exe " & arguments) With {
            .WorkingDirectory = _session.Bin, .UseShellExecute = False, .RedirectStandardOutput = True})
            ' Reading all the output before WaitForExit keeps the child from blocking on a full
            ' pipe.
            Run = program.StandardOutput.ReadToEnd()
            program.WaitForExit()
        End Using
    End Function
End Class
