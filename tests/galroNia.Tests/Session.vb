Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading
Imports AppSettings = galroNia.My.MySettings

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

<CollectionDefinition("program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of Session)
End Class

''' <summary>
''' One test run: LocalApplicationData (settings, warranty and export folder) in a folder of its
''' own, ApiStub on a free loopback port serving a copy of its data file, Dev and Prod pointed at
''' it and Staging at a port where nothing listens.
''' </summary>
Public Class Session
    Implements IDisposable

    Public Const NorthernValley = "9ec4c0af-d450-ceac-7adb-81c3bcfc9732"
    Public Const Otters = "ce499dea-30cf-ce11-8f4f-e85da0227e83"
    Public Const Rams = "71d2c46a-f01f-eeea-54a0-f541243e297b"
    Public Const RamsAtOtters = "c0497521-d35d-6686-6e3a-f408094864c3"
    Public Const PeteParker = "f2a08766-8a06-7976-bc2b-4e834e23944c"
    Public Const UmarWalsh = "d24bfd78-dce8-ebc4-549b-2af7ada4079e"

    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "galroNia.Tests." & Guid.NewGuid().ToString("N"))
    Public ReadOnly Bin As String = AppDomain.CurrentDomain.BaseDirectory
    Private ReadOnly _stub As Process

    Public Sub New()
        Directory.CreateDirectory(Root)
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Root, "data"))
        Dim stubs = Path.GetFullPath(Path.Combine(Bin, "..", "..", "..", "..", "..", "stubs"))
        Environment.SetEnvironmentVariable("PATH", stubs & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        UseData()

        Dim port = FreePort()
        _stub = Process.Start(New ProcessStartInfo("mono", $"ApiStub.exe http://127.0.0.1:{port}/ ""{DataFile}""") With {
            .WorkingDirectory = Bin, .UseShellExecute = False, .RedirectStandardOutput = True})
        _stub.StandardOutput.ReadLine()
        ' The stub logs each request; reading on keeps its output from filling up.
        Task.Run(Function() _stub.StandardOutput.ReadToEnd())
        AppSettings.Default("DevBaseUrl") = $"http://127.0.0.1:{port}/"
        AppSettings.Default("ProdBaseUrl") = $"http://127.0.0.1:{port}/"
        AppSettings.Default("StagingBaseUrl") = $"http://127.0.0.1:{FreePort()}/"
    End Sub

    Public ReadOnly Property DataFile As String
        Get
            Return Path.Combine(Root, "data.json")
        End Get
    End Property

    Public ReadOnly Property ExportDir As String
        Get
            Return Path.Combine(Root, "data", "ObraVia", "gartaNo")
        End Get
    End Property

    ''' <summary>The stub's data file, with each pair of texts replaced: old, new, old, new...</summary>
    Public Sub UseData(ParamArray replacements As String())
        Dim text = File.ReadAllText(Path.Combine(Bin, "data.json"))
        For i = 0 To replacements.Length - 1 Step 2
            Assert.Contains(replacements(i), text)
            text = text.Replace(replacements(i), replacements(i + 1))
        Next
        File.WriteAllText(DataFile, text)
    End Sub

    ''' <summary>Settings as a scorer leaves them after picking the Rams at the Otters.</summary>
    Public Sub SelectGame(Optional debug As Boolean = False, Optional noteSubs As Boolean = False)
        With AppSettings.Default
            .selectedLeagueGUID = NorthernValley
            .selectedTeamGUID = Otters
            .selectedGameGUID = RamsAtOtters
            .selectedHomeTeamId = Otters
            .selectedAwayTeamId = Rams
            .currentHomeTeamName = "Riverside Otters"
            .currentAwayTeamName = "Hilltop Rams"
            .Debug = debug
            .NoteLineUpSub = noteSubs
        End With
        If Directory.Exists(ExportDir) Then Directory.Delete(ExportDir, True)
    End Sub

    Private Shared Function FreePort() As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        FreePort = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not _stub.HasExited Then _stub.Kill()
        Directory.Delete(Root, True)
    End Sub
End Class

Friend Module Ui

    ''' <summary>
    ''' Awaited replies come back through the window messages, so the tests pump them while they
    ''' wait.
    ''' </summary>
    Sub WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 30)
        If Not TypeOf SynchronizationContext.Current Is WindowsFormsSynchronizationContext Then
            SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        End If
        Dim deadline = DateTime.Now.AddSeconds(seconds)
        Do Until condition()
            If DateTime.Now > deadline Then Throw New TimeoutException("Condition not met in time.")
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Clicks the button, answers the message box that it opens with the given result, and returns
    ''' the box's caption and text.
    ''' </summary>
    Function ClickAndAnswer(button As Button, answer As DialogResult) As String
        Dim seen As String = Nothing
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                If box Is Nothing Then Return
                timer.Stop()
                seen = box.Text & ": " & CStr(Field(box, "msgbox_text"))
                box.DialogResult = answer
            End Sub
        timer.Start()
        button.PerformClick()
        WaitFor(Function() seen IsNot Nothing)
        timer.Dispose()
        Return seen
    End Function

    ''' <summary>Picks a row as a click on it does, which raises the grid's SelectionChanged.</summary>
    Sub Pick(grid As DataGridView, index As Integer)
        grid.CurrentCell = grid.Rows(index).Cells(0)
    End Sub

    Function Field(target As Object, name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    Function Invoke(target As Object, name As String, ParamArray args As Object()) As Object
        Dim type = If(TypeOf target Is Type, CType(target, Type), target.GetType())
        Return type.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static).
            Invoke(If(TypeOf target Is Type, Nothing, target), args)
    End Function
End Module
