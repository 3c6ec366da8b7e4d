''' <summary>
''' Exercises the start form's private members through Invoke and launches the built program with
''' the Session's Root and Bin paths: the settings check must fail for a missing, warranty-dated or
''' unparsable file, both buttons must close the start form for another, and /apitest must show no
''' test window until the first window gets Return.
''' </summary>
<Collection("program")>
Public Class StartTests
    Private ReadOnly _session As Session

    Public Sub New(session As Session)
        _session = session
    End Sub

    <Fact>
    Public Sub WarrantyCheckFailsWithoutACurrentWarranty()
        Dim pgm = Path.Combine(_session.Root, "data", "ObraVia", "Launchpad", "ProgramSettings.pgm")
        Dim start As New frmStart
        ' The settings file is only written after this call, so this case covers its absence.
        Assert.False(CBool(Invoke(start, "checkProgramSettings")))

        Directory.CreateDirectory(Path.GetDirectoryName(pgm))
        File.WriteAllText(pgm, "<clsProgramSettings><SoftwareWarrantyDate>2020-01-31</SoftwareWarrantyDate></clsProgramSettings>")
        Assert.False(CBool(Invoke(start, "checkProgramSettings")))

        File.WriteAllText(pgm, "not XML")
        Assert.False(CBool(Invoke(start, "checkProgramSettings")))
        ' Deleting it keeps later tests in the shared collection from reading it.
        File.Delete(pgm)
    End Sub

    <Fact>
    Public Sub ContinueAndEditOpenTheirFormInStartsPlace()
        For Each button In {"btnContinue_Click", "bntEdit_Click"}
            Dim start As New frmStart
            Invoke(start, button, start, EventArgs.Empty)
            Assert.True(start.IsDisposed)
            ' Single throws unless exactly one form remains open.
            Dim opened = Application.OpenForms.Cast(Of Form)().Single()
            Assert.IsType(If(button = "bntEdit_Click", GetType(frmSettings), GetType(frmPolling)), opened)
            ' Closing it lets the next iteration's Single see only its own form.
            opened.Close()
        Next
    End Sub

    <Fact>
    Public Sub ApiTestSwitchStaysBehindTheWarrantyCheck()
        Using program = Process.Start(New ProcessStartInfo("mono", "galroNia.exe /apitest") With {.WorkingDirectory = _session.Bin, .UseShellExecute = False})
            Dim box As String = Nothing
            WaitFor(Function()
                        box = XDoTool("search --name ^galroNia$")
                        Return box <> ""
                    End Function)
            ' xdotool prints nothing when no window matches, so an empty result means no window.
            Assert.Equal("", XDoTool("search --name ""^gartaNo API Test$"""))
            XDoTool("key --window " & box & " Return")
            Assert.True(program.WaitForExit(15000))
        End Using
    End Sub

    Private Shared Function XDoTool(arguments As String) As String
        Using tool = Process.Start(New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            ' Output is read before waiting so a full pipe cannot block the tool.
            XDoTool = tool.StandardOutput.ReadToEnd().Trim()
            tool.WaitForExit()
        End Using
    End Function
End Class
