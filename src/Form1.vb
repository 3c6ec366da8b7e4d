''' <summary>
''' A Windows Forms tool that sends a GET request to a chosen path on one of three API environments
''' and shows the response. On load it fills the environment list, and it fills the endpoint list
''' from the _endpoints table of label/path pairs. Picking an endpoint copies its path template into
''' txtPath, where the user fills in ids. Sending passes the environment and trimmed path to
''' ApiClient.GetAsync, and RenderResult turns the returned ApiResult into a status line and a body
''' that can be pretty-printed. Combo box indexes are the shared keys: endpoint indexes map straight
''' into _endpoints, and the environment index is cast to ApiClient.ApiEnvironment.
''' </summary>
Public Class Form1

    ' Paths use {placeholders} for ids you will need to fill in.
    Private ReadOnly _endpoints As (Item1 As String, Item2 As String)() = {
        ("1.  GET Season by Guid",                      "/seasons/{seasonGuid}"),
        ("2.  GET Player by Guid",                      "/players/{playerGuid}"),
        ("3.  GET Games Played by a Player",            "/player/games?PlayerGuid={playerGuid}"),
        ("4.  GET all Leagues",                         "/public/leagues"),
        ("5.  GET Teams of a League",                   "/leagues/{leagueGuid}/teams"),
        ("6.  GET Seasons of a League",                 "/leagues/{leagueGuid}/seasons"),
        ("7.  GET Season Summaries of a League",        "/leagues/{leagueGuid}/seasons/summary"),
        ("8.  GET League Details",                      "/leagues/{leagueGuid}/details"),
        ("9.  GET Games by League",                     "/games?leagueGuid={leagueGuid}"),
        ("10. GET Game Lineup",                         "/games/{gameGuid}/lineup"),
        ("11. GET Player Stats",                        "/player-stats?PlayerId={playerGuid}"),
        ("12. GET League Standings",                    "/leagues/{leagueGuid}/standings"),
        ("13. List Events for a Game",                  "/game-engine/process-event/{gameGuid}"),
        ("14. GET Latest Score (internal)",             "/games/{gameGuid}/latest-score/internal"),
        ("15. Stream Latest Score via SSE",             "/games/{gameGuid}/latest-score/stream"),
        ("16. GET Running Team Leaderboard",            "/leaderboard/team/running?SeasonId={seasonGuid}&LeagueId={leagueGuid}&SortBy=stolenBases"),
        ("17. GET Pitching Team Leaderboard",           "/leaderboard/team/pitching?SeasonId={seasonGuid}&LeagueId={leagueGuid}&SortBy=era"),
        ("18. GET Fielding Team Leaderboard",           "/leaderboard/team/fielding?SeasonId={seasonGuid}&LeagueId={leagueGuid}&SortBy=fieldingPct"),
        ("19. GET Batting Team Leaderboard",            "/leaderboard/team/batting?SeasonId={seasonGuid}&LeagueId={leagueGuid}&SortBy=avg"),
        ("20. GET Running Player Leaderboard",          "/leaderboard/player/running?SeasonId={seasonGuid}&LeagueId={leagueGuid}&SortBy=stolenBases"),
        ("21. GET Pitching Player Leaderboard",         "/leaderboard/player/pitching?SeasonId={seasonGuid}&LeagueId={leagueGuid}&SortBy=era"),
        ("22. GET Fielding Player Leaderboard",         "/leaderboard/player/fielding?SeasonId={seasonGuid}&LeagueId={leagueGuid}&SortBy=fieldingPct"),
        ("23. GET Batting Player Leaderboard",          "/leaderboard/player/batting?SeasonId={seasonGuid}&LeagueId={leagueGuid}&SortBy=avg"),
        ("24. GET Players of a Team",                   "/teams/{teamGuid}/players")}

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cboEnvironment.Items.AddRange({"Dev", "Staging", "Prod"})
        cboEnvironment.SelectedIndex = 0

        For Each ep In _endpoints
            ' Items are added in table order, so each list index equals its index in _endpoints,
            ' which the SelectedIndexChanged handler relies on.
            cboEndpoint.Items.Add(ep.Item1)
        Next
        ' This must come after the items are added; it raises cboEndpoint_SelectedIndexChanged, so
        ' the form opens with "/public/leagues" already in txtPath.
        cboEndpoint.SelectedIndex = 3 ' GET /public/leagues
    End Sub

    Private Sub cboEndpoint_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboEndpoint.SelectedIndexChanged
        Dim idx = cboEndpoint.SelectedIndex
        ' The range check skips -1, which is the index when nothing is selected; edits the user
        ' makes in txtPath stay until another endpoint is picked.
        If idx >= 0 AndAlso idx < _endpoints.Length Then txtPath.Text = _endpoints(idx).Item2
    End Sub

    Private Async Sub btnSend_Click(sender As Object, e As EventArgs) Handles btnSend.Click
        Dim path = txtPath.Text.Trim()
        If path.Length = 0 Then
            lblStatus.Text = "Enter a path."
            Return
        End If
        ' For example "public/leagues" becomes "/public/leagues" before it is shown after the base
        ' URL and passed on.
        If Not path.StartsWith("/") Then path = "/" & path

        ' Guard against sending a literal "{...}" placeholder anywhere in the URL.
        If path.Contains("{") AndAlso path.Contains("}") Then
            ' Only a path with both "{" and "}" triggers the prompt; answering No returns before
            ' any control is changed.
            If MessageBox.Show("The path still contains {placeholders}. Send anyway?",
                               "Unfilled placeholders", MessageBoxButtons.YesNo,
                               MessageBoxIcon.Warning) = DialogResult.No Then
                Return
            End If
        End If

        ' The cast requires the enum's numeric values to follow the combo order Dev=0, Staging=1,
        ' Prod=2.
        Dim env = CType(cboEnvironment.SelectedIndex, ApiClient.ApiEnvironment)

        ' Disabling the button blocks a second send while the request is awaited; Finally
        ' re-enables it and restores the cursor even if GetAsync throws.
        btnSend.Enabled = False
        Cursor = Cursors.WaitCursor
        lblStatus.Text = "Sending GET " & ApiClient.BaseUrlFor(env) & path & "..."
        txtResponse.Text = String.Empty
        Try
            Dim result = Await ApiClient.GetAsync(env, path)
            RenderResult(result)
        Finally
            btnSend.Enabled = True
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub RenderResult(result As ApiResult)
        Dim header As String
        ' A StatusCode of 0 is shown as ERROR rather than "HTTP 0".
        If result.StatusCode = 0 Then
            header = $"ERROR  {result.ReasonPhrase}  ({result.ElapsedMs} ms)  {result.Url}"
        Else
            header = $"HTTP {result.StatusCode} {result.ReasonPhrase}  ({result.ElapsedMs} ms)  {result.Url}"
        End If
        lblStatus.Text = header

        ' A null Body is shown as an empty box.
        Dim body = If(result.Body, String.Empty)
        If chkPretty.Checked Then
            Try
                body = ApiClient.PrettyJson(body)
            Catch
                ' Leave the raw body in place if pretty-printing fails.
            End Try
        End If
        txtResponse.Text = body
        ' Puts the caret at the start with nothing selected, so the top of the response is in
        ' view.
        txtResponse.Select(0, 0)
    End Sub

    Private Sub btnCopy_Click(sender As Object, e As EventArgs) Handles btnCopy.Click
        ' Clipboard.SetText rejects an empty string, so an empty response is not copied.
        If txtResponse.TextLength > 0 Then
            Clipboard.SetText(txtResponse.Text)
            lblStatus.Text = "Response copied to clipboard."
        End If
    End Sub

End Class
