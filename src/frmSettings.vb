''' <summary>
''' Lets the user pick a league, team, season and game from lists fetched over HTTP, and stores each
''' choice in application settings as soon as a grid row is selected. The Find buttons form a chain.
''' Leagues need no prior choice, teams and seasons read the saved league GUID, and games need both
''' the saved league and team GUIDs. Each fetch disables its button, clears its grid, calls
''' ApiClient.GetAsync against the Prod environment, parses the body into a list and binds it
''' sorted. Save &amp; Close stores only the Debug flag, then opens frmPolling and closes this form.
''' </summary>
Public Class frmSettings
    Private Sub frmSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The text boxes show previously saved GUIDs, so the last choices are visible when the
        ' form reopens.
        txtSelectedLeagueID.Text = My.Settings.selectedLeagueGUID
        txtSelectedTeamID.Text = My.Settings.selectedTeamGUID
        txtSelectedSeasonID.Text = My.Settings.selectedSeasonGUID
        txtSelectedGameID.Text = My.Settings.selectedGameGUID
        chkDebug.Checked = My.Settings.Debug
    End Sub

    ' Format ScheduledDate (UTC string) into local time for display only.
    ' The underlying String property on Game is untouched.
    Private Sub dgvGames_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvGames.CellFormatting
        ' Header cells arrive with a negative row or column index and are skipped.
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
        ' Matching on DataPropertyName reformats only the column bound to the ScheduledDate
        ' property, whatever the column is called.
        If dgvGames.Columns(e.ColumnIndex).DataPropertyName <> "ScheduledDate" Then Return

        Dim raw As String = TryCast(e.Value, String)
        ' Null, non-string or empty values keep the grid's default display.
        If String.IsNullOrEmpty(raw) Then Return

        Dim parsed As DateTime
        ' RoundtripKind keeps a trailing Z or offset, so ToLocalTime converts from UTC. A value of
        ' 18:00Z viewed at UTC-5 shows as 6:00 PM minus five hours, 1:00 PM. Unparseable text is
        ' shown raw because FormattingApplied stays False.
        If DateTime.TryParse(raw, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.RoundtripKind, parsed) Then
            e.Value = parsed.ToLocalTime().ToString("MMM d, yyyy h:mm tt")
            e.FormattingApplied = True
        End If
    End Sub

    Private Sub dgvGames_SelectionChanged(sender As Object, e As EventArgs) Handles dgvGames.SelectionChanged
        If dgvGames.SelectedRows.Count = 0 Then
            Return
        End If

        ' TryCast yields Nothing for a row not bound to a Game, and then nothing is saved.
        Dim selected As Game = TryCast(dgvGames.SelectedRows(0).DataBoundItem, Game)

        If selected IsNot Nothing Then
            My.Settings.selectedGameGUID = selected.GameGuid
            ' Missing teams are written as empty strings rather than left alone, so the settings
            ' never pair this game with an earlier game's teams.
            My.Settings.selectedHomeTeamId = If(selected.HomeTeam IsNot Nothing, selected.HomeTeam.Id, "")
            My.Settings.selectedAwayTeamId = If(selected.AwayTeam IsNot Nothing, selected.AwayTeam.Id, "")
            My.Settings.currentHomeTeamName = If(selected.HomeTeam IsNot Nothing, selected.HomeTeam.Name, "")
            My.Settings.currentAwayTeamName = If(selected.AwayTeam IsNot Nothing, selected.AwayTeam.Name, "")
            ' Saving on each selection keeps the choice even if the form is closed without Save &
            ' Close.
            My.Settings.Save()

            txtSelectedGameID.Text = selected.GameGuid
        End If

    End Sub

    Private Sub btnSaveClose_Click(sender As Object, e As EventArgs) Handles btnSaveClose.Click
        ' Selections were already saved by the grid handlers, so only the Debug flag remains to
        ' store.
        My.Settings.Debug = chkDebug.Checked
        My.Settings.Save()

        Dim frm As New frmPolling
        frm.Show()
        Close()

    End Sub

    Private Sub dgvLeagues_SelectionChanged(sender As Object, e As EventArgs) Handles dgvLeagues.SelectionChanged
        If dgvLeagues.SelectedRows.Count = 0 Then
            Return
        End If

        Dim selected As League = TryCast(dgvLeagues.SelectedRows(0).DataBoundItem, League)

        If selected IsNot Nothing Then
            ' Changing league leaves the saved team, season and game untouched, so they may still
            ' belong to the previous league until reselected.
            My.Settings.selectedLeagueGUID = selected.Guid
            My.Settings.selectedLeagueName = selected.Name
            My.Settings.Save()

            txtSelectedLeagueID.Text = selected.Guid
        End If
    End Sub

    Private Sub dgvTeams_SelectionChanged(sender As Object, e As EventArgs) Handles dgvTeams.SelectionChanged
        If dgvTeams.SelectedRows.Count = 0 Then
            Return
        End If

        Dim selected As Team = TryCast(dgvTeams.SelectedRows(0).DataBoundItem, Team)

        If selected IsNot Nothing Then
            My.Settings.selectedTeamGUID = selected.Guid
            My.Settings.selectedTeamName = selected.Name
            My.Settings.Save()

            txtSelectedTeamID.Text = selected.Guid
        End If
    End Sub

    Private Sub dgvSeasons_SelectionChanged(sender As Object, e As EventArgs) Handles dgvSeasons.SelectionChanged
        If dgvSeasons.SelectedRows.Count = 0 Then
            Return
        End If

        Dim selected As Season = TryCast(dgvSeasons.SelectedRows(0).DataBoundItem, Season)

        If selected IsNot Nothing Then
            My.Settings.selectedSeasonGUID = selected.Guid
            My.Settings.selectedSeasonName = selected.Name
            My.Settings.Save()

            txtSelectedSeasonID.Text = selected.Guid
        End If
    End Sub

    Private Async Sub btnFindGames_Click(sender As Object, e As EventArgs) Handles btnFindGames.Click
        ' Both GUIDs come from saved settings rather than the grids, so they can come from a
        ' selection made in an earlier session.
        Dim leagueGuid As String = My.Settings.selectedLeagueGUID
        Dim teamGuid As String = My.Settings.selectedTeamGUID

        If String.IsNullOrEmpty(leagueGuid) OrElse String.IsNullOrEmpty(teamGuid) Then
            MessageBox.Show("Select a league and a team first.", "Find Games")
            Return
        End If

        ' Disabling the button blocks a second click while the request is awaited, and clearing
        ' DataSource removes stale rows before new ones arrive.
        btnFindGames.Enabled = False
        dgvGames.DataSource = Nothing

        Try
            Dim path As String = "/public/games?leagueId=" & leagueGuid & "&teamIds=" & teamGuid
            Dim result As ApiResult = Await ApiClient.GetAsync(ApiClient.ApiEnvironment.Prod, path)
            If Not result.IsSuccess Then
                ' On a non-success status the handler returns early, but the Finally block still
                ' re-enables the button.
                MessageBox.Show("HTTP " & result.StatusCode & " " & result.ReasonPhrase, "Find Games failed")
                Return
            End If

            Dim items As List(Of Game) = Game.ParseList(result.Body)
            ' Sorting compares the raw ScheduledDate strings, which follows time order only when
            ' every string uses one sortable format such as ISO 8601.
            dgvGames.DataSource = items.OrderBy(Function(g) g.ScheduledDate).ToList()
            If dgvGames.Columns.Contains("ScheduledDate") Then
                ' DisplayIndex 0 moves the date column to the left edge on screen without changing
                ' its position in the Columns collection.
                dgvGames.Columns("ScheduledDate").DisplayIndex = 0
            End If
        Finally
            btnFindGames.Enabled = True
        End Try
    End Sub

    Private Async Sub btnFindLeagues_Click(sender As Object, e As EventArgs) Handles btnFindLeagues.Click
        btnFindLeagues.Enabled = False
        dgvLeagues.DataSource = Nothing

        Try
            ' Leagues are the root of the chain and need no saved GUID.
            Dim result As ApiResult = Await ApiClient.GetAsync(ApiClient.ApiEnvironment.Prod, "/public/leagues")
            If Not result.IsSuccess Then
                MessageBox.Show("HTTP " & result.StatusCode & " " & result.ReasonPhrase, "Find Leagues failed")
                Return
            End If

            Dim items As List(Of League) = League.ParseList(result.Body)
            ' ToList gives the grid a concrete list to bind instead of a deferred query.
            dgvLeagues.DataSource = items.OrderBy(Function(l) l.Name).ToList()
        Finally
            btnFindLeagues.Enabled = True
        End Try
    End Sub

    Private Async Sub btnFindSeasonID_Click(sender As Object, e As EventArgs) Handles btnFindSeasonID.Click
        Dim leagueGuid As String = My.Settings.selectedLeagueGUID

        If String.IsNullOrEmpty(leagueGuid) Then
            MessageBox.Show("Select a league first.", "Find Seasons")
            Return
        End If

        btnFindSeasonID.Enabled = False
        dgvSeasons.DataSource = Nothing

        Try
            ' Seasons are requested under the saved league, so a league must have been selected
            ' first.
            Dim result As ApiResult = Await ApiClient.GetAsync(ApiClient.ApiEnvironment.Prod, "/public/leagues/" & leagueGuid & "/seasons")
            If Not result.IsSuccess Then
                MessageBox.Show("HTTP " & result.StatusCode & " " & result.ReasonPhrase, "Find Seasons failed")
                Return
            End If

            Dim items As List(Of Season) = Season.ParseList(result.Body)
            dgvSeasons.DataSource = items.OrderBy(Function(s) s.Name).ToList()
        Finally
            btnFindSeasonID.Enabled = True
        End Try
    End Sub

    Private Async Sub btnFindTeams_Click(sender As Object, e As EventArgs) Handles btnFindTeams.Click
        Dim leagueGuid As String = My.Settings.selectedLeagueGUID

        If String.IsNullOrEmpty(leagueGuid) Then
            MessageBox.Show("Select a league first.", "Find Teams")
            Return
        End If

        btnFindTeams.Enabled = False
        dgvTeams.DataSource = Nothing

        Try
            ' Teams use the same league-scoped path pattern as seasons and are sorted by name for
            ' display.
            Dim result As ApiResult = Await ApiClient.GetAsync(ApiClient.ApiEnvironment.Prod, "/public/leagues/" & leagueGuid & "/teams")
            If Not result.IsSuccess Then
                MessageBox.Show("HTTP " & result.StatusCode & " " & result.ReasonPhrase, "Find Teams failed")
                Return
            End If

            Dim items As List(Of Team) = Team.ParseList(result.Body)
            dgvTeams.DataSource = items.OrderBy(Function(t) t.Name).ToList()
        Finally
            btnFindTeams.Enabled = True
        End Try
    End Sub

End Class
