' Start-up screen that gates the program on a warranty expiry date read from an XML settings file.
' It then shows the last league, season, team and game saved in My.Settings. A /apitest switch
' hands over to a test form instead, and the Continue and Edit buttons each open another form and
' close this one.
Imports System.IO
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Xml

Public Class frmStart
    Private Sub frmStart_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' ── Warranty check ──────────────────────────────────────────────────────
        If Not checkProgramSettings() Then
            ' After the message, End terminates the application at once, so nothing below runs
            ' without a valid warranty.
            MsgBox("A current LaunchPad Software Warranty is required to run this utility." & vbCrLf &
                   "Contact ObraVia", MsgBoxStyle.OkOnly)
            End
        End If

        ' ── /apitest opens the API test window in this form's place ────────────
        If My.Application.CommandLineArgs.Contains("/apitest") Then
            Dim f As New Form1
            f.Show()
            Me.Close()
            ' Return skips filling labels on a form that is already closing.
            Return
        End If

        ' ── League / Season from My.Settings ───────────────────────────────────
        lblLastLeague.Text = My.Settings.selectedLeagueName
        lblLastSeason.Text = My.Settings.selectedSeasonName
        lblLastTeam.Text = My.Settings.selectedTeamName

        ' ── Last game from My.Settings ─────────────────────────────────────────
        Dim homeTeam As String = My.Settings.currentHomeTeamName
        Dim awayTeam As String = My.Settings.currentAwayTeamName
        ' The label is cleared only when both names are empty. If only one is set, the text is
        ' still built, so an empty home team with away "Hawks" shows " vs Hawks".
        If String.IsNullOrEmpty(homeTeam) AndAlso String.IsNullOrEmpty(awayTeam) Then
            lblLastGame.Text = ""
        Else
            lblLastGame.Text = homeTeam & " vs " & awayTeam
        End If

        ' ── Version display ─────────────────────────────────────────────────────
        lblVersion.Text = "v" & My.Application.Info.Version.ToString()
    End Sub

    Private Function checkProgramSettings() As Boolean
        Dim ProgramData As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\ObraVia\Launchpad\ProgramSettings.pgm"
        Try
            If Not File.Exists(ProgramData) Then Return False
            Dim doc As New XmlDocument()
            doc.Load(ProgramData)
            Dim node As XmlNode =
                doc.SelectSingleNode("/clsProgramSettings/SoftwareWarrantyDate")
            If node Is Nothing OrElse String.IsNullOrWhiteSpace(node.InnerText) Then Return False
            Dim expiry As DateTime
            ' Invariant culture keeps parsing independent of the machine's regional settings.
            If Not DateTime.TryParse(
                    node.InnerText.Trim(),
                    Globalization.CultureInfo.InvariantCulture,
                    Globalization.DateTimeStyles.None,
                    expiry) Then Return False
            ' Because only dates are compared, the expiry day itself still passes, and the check
            ' fails from the following day.
            Return (DateTime.Today <= expiry.Date)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub btnContinue_Click(sender As Object, e As EventArgs) Handles btnContinue.Click
        Dim f As New frmPolling
        f.Show()
        Me.Close()

    End Sub

    Private Sub bntEdit_Click(sender As Object, e As EventArgs) Handles bntEdit.Click
        Dim f As New frmSettings
        f.Show()
        Me.Close()

    End Sub
End Class
