''' <summary>
''' Tests the Update program end to end by pointing its UpdateServer setting at a local HTTP server
''' and running its Main in-process. RunUpdater serves only the paths it is given and watches for a
''' message box while Main runs. Each test then checks whether a box appeared and whether setup.msi
''' was written or key.txt kept in the client folder. The client folder is a fixed absolute path, so
''' every test shares it and the constructor rewrites key.txt before each one.
''' </summary>
Public Class UpdaterTests

    Private ReadOnly client As String

    ' Each test runs from a fresh working folder that holds the client's folder and its key.txt.
    Public Sub New()
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        ' CreateDirectory leaves an existing folder and its files in place, so this path is not
        ' under the fresh temp folder.
        client = Directory.CreateDirectory("C:/Users/Public/BV-Client").FullName
        File.WriteAllText(Path.Combine(client, "key.txt"), "key")
    End Sub

    ' Serves the version file and the installer, each where given, on 127.0.0.1, starts the updater as its
    ' executable does and tells whether a message box came, closing any that does.
    Private Shared Function RunUpdater(version As String, installer As Byte()) As Boolean
        ' Port 0 makes the OS pick a free port, and the probe is stopped at once so HttpListener
        ' can bind that same port.
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim server = "http://127.0.0.1:" & CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim files As New Dictionary(Of String, Byte())
        ' Passing Nothing leaves that path unserved, so its request gets a 404.
        If version IsNot Nothing Then files("/assets/txt/bv-ver.txt") = Text.Encoding.UTF8.GetBytes(version)
        If installer IsNot Nothing Then files("/assets/bv-client/setup.msi") = installer
        Using listener As New HttpListener()
            listener.Prefixes.Add(server & "/")
            listener.Start()
            Threading.Tasks.Task.Run(
                Sub()
                    Try
                        Do
                            ' GetContext blocks, and it throws once the Using disposes the
                            ' listener. The When filter swallows only that case.
                            Dim context = listener.GetContext()
                            Dim body As Byte() = Nothing
                            If files.TryGetValue(context.Request.Url.AbsolutePath, body) Then
                                context.Response.OutputStream.Write(body, 0, body.Length)
                            Else
                                context.Response.StatusCode = 404
                            End If
                            context.Response.Close()
                        Loop
                    Catch When Not listener.IsListening
                    End Try
                End Sub)
            Dim boxCame = False
            ' A WinForms Timer ticks on the UI thread during Main's message loop, so it can see
            ' and close forms.
            Using closer As New Timer With {.Interval = 100}
                AddHandler closer.Tick,
                    Sub()
                        For Each form As Form In Application.OpenForms
                            ' Any open form other than Form1 counts as the message box, and at
                            ' most one is closed per tick.
                            If TypeOf form IsNot Global.Update.Form1 Then
                                boxCame = True
                                form.Close()
                                Exit For
                            End If
                        Next
                    End Sub
                closer.Start()
                Global.Update.My.MySettings.Default("UpdateServer") = server
                Try
                    Global.Update.My.MyApplication.Main(New String() {})
                Finally
                    ' A Form1 left open by a failed run would otherwise be the next run's main form.
                    Global.Update.My.MyProject.Forms.Form1 = Nothing
                End Try
            End Using
            Return boxCame
        End Using
    End Function

    <Fact>
    Public Sub ShowsNoUpdateWhenTheServedVersionIsTheCurrentOne()
        ' The served version equals the Update assembly's own ProductVersion, so the updater
        ' reports no update.
        Assert.True(RunUpdater(Diagnostics.FileVersionInfo.GetVersionInfo(GetType(Global.Update.Form1).Assembly.Location).ProductVersion, New Byte() {1}))
        Assert.True(File.Exists(Path.Combine(client, "key.txt")))
        Assert.False(File.Exists(Path.Combine(client, "setup.msi")))
    End Sub

    <Fact>
    Public Sub DownloadsTheServedInstallerAndDeletesTheKey()
        Dim installer = Text.Encoding.UTF8.GetBytes("new installer")
        ' "9.9.9" is served as a newer version, so the download should finish without any box.
        Assert.False(RunUpdater("9.9.9", installer))
        Assert.Equal(installer, File.ReadAllBytes(Path.Combine(client, "setup.msi")))
        Assert.False(File.Exists(Path.Combine(client, "key.txt")))
    End Sub

    <Fact>
    Public Sub ShowsAnErrorAndKeepsTheKeyWhenTheServerFails()
        ' The first run gets a 404 for the version file, and the second gets the version but a 404
        ' for the installer.
        Assert.True(RunUpdater(Nothing, Nothing))
        Assert.True(RunUpdater("9.9.9", Nothing))
        Assert.True(File.Exists(Path.Combine(client, "key.txt")))
    End Sub
End Class
