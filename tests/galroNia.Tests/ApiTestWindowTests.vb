''' <summary>
''' Drives Form1, the request window, against ApiStub by clicking its buttons and reading the status
''' label and reply box. Send counts a request as finished once btnSend is enabled again. The
''' constructor restores the stub's unmodified data file before each test.
''' </summary>
<Collection("program")>
Public Class ApiTestWindowTests
    Public Sub New(session As Session)
        session.UseData()
    End Sub

    Private Shared Sub Send(form As Form1)
        form.btnSend.PerformClick()
        WaitFor(Function() form.btnSend.Enabled)
    End Sub

    <Fact>
    Public Sub SendShowsTheStatusAndTheIndentedReply()
        Using form As New Form1
            form.Show()
            Assert.Equal("/public/leagues", form.txtPath.Text)
            Send(form)
            ' PrettyJson indents two spaces per level, so a league's name sits four spaces in: it
            ' is inside an object, which is inside the root array.
            Assert.Matches("^HTTP 200 OK  \(\d+ ms\)  http://127\.0\.0\.1:\d+/public/leagues$", form.lblStatus.Text)
            Assert.Contains(Environment.NewLine & "    ""name"": ""Northern Valley League"",", form.txtResponse.Text)

            form.btnCopy.PerformClick()
            Assert.Equal(form.txtResponse.Text, Clipboard.GetText())

            form.txtPath.Text = " "
            Send(form)
            Assert.Equal("Enter a path.", form.lblStatus.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PlaceholdersAskFirstAndAFailedConnectionShowsAnError()
        Using form As New Form1
            form.Show()
            form.cboEndpoint.SelectedIndex = 0
            Assert.Equal("Unfilled placeholders: The path still contains {placeholders}. Send anyway?",
                         ClickAndAnswer(form.btnSend, DialogResult.No))
            Assert.Equal("Ready.", form.lblStatus.Text)

            form.chkPretty.Checked = False
            form.txtPath.Text = "public/no-such-route"
            Send(form)
            Assert.StartsWith("HTTP 404 Not Found", form.lblStatus.Text)
            Assert.StartsWith("{""error"":", form.txtResponse.Text)

            ' Session points Staging at a port where nothing listens, so GetAsync fails in
            ' transport and reports StatusCode 0.
            form.cboEnvironment.SelectedIndex = CInt(ApiClient.ApiEnvironment.Staging)
            Send(form)
            Assert.StartsWith("ERROR  ", form.lblStatus.Text)
        End Using
    End Sub
End Class
