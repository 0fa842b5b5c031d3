Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Xunit

' Runs the built ZalveTra.exe as a user does: its own process under Mono, in a fresh working folder, on the Xvfb display.
Public Class LoaderTests
    Implements IDisposable

    ''' <summary>
    ''' Folder of the test assembly; ZalveTra.exe and its config are taken from here.
    ''' </summary>
    Private Shared ReadOnly Output As String = AppDomain.CurrentDomain.BaseDirectory
    ''' <summary>
    ''' The stub server's folder, four levels up from the output folder.
    ''' </summary>
    Private Shared ReadOnly StubServer As String = Path.GetFullPath(Path.Combine(Output, "../../../../stubs/server"))
    Private Shared ReadOnly HandedOut As String = Path.Combine(StubServer, "loader", "Download", "Hello.exe")
    ''' <summary>
    ''' Each test instance gets its own random working folder; the asserts treat Resources inside it
    ''' as where downloaded programs land.
    ''' </summary>
    Private ReadOnly Work As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly Resources As String = Path.Combine(Work, "Resources")
    Private ReadOnly Port As Integer
    Private Loader, Server As Process

    Public Sub New()
        Directory.CreateDirectory(Resources)
        ' Binding to port 0 lets the system choose a free loopback port, which is read back and
        ' then released so the HTTP server can bind it.
        Dim listener As New Sockets.TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Port = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Dim config = Path.Combine(Output, "ZalveTra.exe.config")
        File.WriteAllText(config, Regex.Replace(File.ReadAllText(config), "<value>.*</value>", $"<value>http://127.0.0.1:{Port}/loader/</value>"))
    End Sub

    ' The download server: the stub server's folder, or a site whose loader.php lists the given version.
    Private Sub Serve(Optional version As String = Nothing)
        ' Without a version, the stub server's tree is served as it is; with one, a new site holds
        ' only loader.php containing that text and has no Download folder.
        Dim site = StubServer
        If version IsNot Nothing Then
            site = Path.Combine(Work, "site")
            Directory.CreateDirectory(Path.Combine(site, "loader"))
            File.WriteAllText(Path.Combine(site, "loader", "loader.php"), version)
        End If
        ' Python's http.server serves the chosen folder on the reserved port; stderr is redirected
        ' so that its request log stays out of the console.
        Server = Process.Start(New ProcessStartInfo("python3", $"-m http.server --bind 127.0.0.1 {Port} --directory ""{site}""") With {.UseShellExecute = False, .RedirectStandardError = True})
        ' Tries to connect up to 50 times, 100 ms apart, which is about 5 seconds; if every
        ' attempt fails, the method still returns and the test goes on.
        For attempt = 1 To 50
            Try
                Using client As New Sockets.TcpClient("127.0.0.1", Port)
                    Return
                End Using
            Catch ex As Sockets.SocketException
                Thread.Sleep(100)
            End Try
        Next
    End Sub

    Private Sub Start(arguments As String)
        ' The loader runs under mono in the working folder, so relative paths such as Resources
        ' and started.txt resolve there.
        Dim info As New ProcessStartInfo("mono", $"""{Path.Combine(Output, "ZalveTra.exe")}"" {arguments}") With {.WorkingDirectory = Work, .UseShellExecute = False}
        ' With MONO_IOMAP set to all, Mono ignores case and accepts backslashes in paths.
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Loader = Process.Start(info)
    End Sub

    Private Shared Function Xdotool(arguments As String) As String
        ' timeout 20 stops an xdotool search that never finds its window; the resulting non-zero
        ' exit code then fails the assert.
        Dim info As New ProcessStartInfo("timeout", "20 xdotool " & arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using run = Process.Start(info)
            Dim output = run.StandardOutput.ReadToEnd()
            run.WaitForExit()
            Assert.Equal(0, run.ExitCode)
            Return output
        End Using
    End Function

    ''' <summary>
    ''' --sync waits for a visible window whose name matches Loader, and --shell prints NAME=number
    ''' lines such as X=, Y= and WIDTH=, which become this map.
    ''' </summary>
    Private Shared Function Window() As Dictionary(Of String, Integer)
        Return Xdotool("search --sync --onlyvisible --name Loader getwindowgeometry --shell").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(line) line.Split("="c)).ToDictionary(Function(pair) pair(0), Function(pair) CInt(pair(1)))
    End Function

    <Fact>
    Public Sub Start_ShowsTheWindow_AndDraggingTheHeaderMovesIt()
        Start("Hello.exe english")
        Dim before = Window()
        ' Presses 100 px right and 20 px down from the window's corner, inside the 50 px header,
        ' then drags by 30 and 20.
        Xdotool($"mousemove {before("X") + 100} {before("Y") + 20} mousedown 1 mousemove {before("X") + 130} {before("Y") + 40} mouseup 1")
        Dim after = Window()
        ' The window must move by exactly the drag distance.
        Assert.Equal({before("X") + 30, before("Y") + 20}, {after("X"), after("Y")})
    End Sub

    <Fact>
    Public Sub CloseButton_EndsTheProgramWithExitCodeZero()
        Start("Hello.exe english")
        Dim shown = Window()
        ' Clicks 25 px left of the right edge and 26 px down, where the close button is expected.
        Xdotool($"mousemove {shown("X") + shown("WIDTH") - 25} {shown("Y") + 26} click 1")
        Assert.True(EndsWithExitCodeZero())
    End Sub

    Private Function EndsWithExitCodeZero() As Boolean
        ' Waits up to 20 seconds; a loader still running then counts as a failure, and so does a
        ' non-zero exit code.
        Return Loader.WaitForExit(20000) AndAlso Loader.ExitCode = 0
    End Function

    ' Waits for a file that the started program or the browser's stand-in writes into the working folder.
    Private Function Arrived(name As String) As Boolean
        For attempt = 1 To 100
            If File.Exists(Path.Combine(Work, name)) Then Return True
            Thread.Sleep(100)
        Next
        Return False
    End Function

    <Fact>
    Public Sub CurrentVersion_DownloadsTheProgram_StartsIt_AndEnds()
        Serve()
        Start("Hello.exe english")
        Assert.True(EndsWithExitCodeZero())
        ' The copy in Resources must match the served file byte for byte.
        Assert.Equal(File.ReadAllBytes(HandedOut), File.ReadAllBytes(Path.Combine(Resources, "Hello.exe")))
        Assert.True(Arrived("started.txt"))
    End Sub

    <Fact>
    Public Sub AlreadyDownloaded_StartsTheProgramWithoutDownloadingIt()
        ' The site served below has no Download folder, so a program that starts can only be this
        ' local copy.
        File.Copy(HandedOut, Path.Combine(Resources, "Hello.exe"))
        Serve("1.0.0.0")
        Start("Hello.exe english")
        Assert.True(EndsWithExitCodeZero())
        Assert.True(Arrived("started.txt"))
    End Sub

    <Fact>
    Public Sub OutdatedVersion_OpensTheUpdateLink_AndEnds()
        ' Mono opens a link by running the executable file of that path, here in the working folder: it stands in for the browser.
        Dim browser = Path.Combine(Work, "https:", "link.example", "update")
        Directory.CreateDirectory(Path.GetDirectoryName(browser))
        ' A shell script that creates opened in its current folder, which it inherits from the
        ' loader.
        File.WriteAllText(browser, "#!/bin/sh" & vbLf & "touch opened" & vbLf)
        Process.Start("chmod", $"+x ""{browser}""").WaitForExit()
        Serve("0.9.0.0")
        Start("Hello.exe english")
        Assert.True(EndsWithExitCodeZero())
        Assert.True(Arrived("opened"))
        ' An outdated version must leave Resources empty, because nothing is downloaded.
        Assert.Empty(Directory.GetFiles(Resources))
    End Sub

    <Fact>
    Public Sub NothingArrives_Yes_DeletesTheExeFilesInResources_AndEnds()
        File.WriteAllText(Path.Combine(Resources, "Old.exe"), "")
        File.WriteAllText(Path.Combine(Resources, "notes.txt"), "")
        ' Serve is not called, so nothing answers on the port and no download can arrive.
        Start("Hello.exe turkish")
        ' ^Yes$ matches only a window named exactly Yes; %1 targets the first match, and the click
        ' lands 5 px inside it.
        Xdotool("search --sync --onlyvisible --name ^Yes$ mousemove --window %1 5 5 click 1")
        Xdotool("search --sync --onlyvisible --name ^OK$ mousemove --window %1 5 5 click 1")
        Assert.True(EndsWithExitCodeZero())
        ' Only the .exe file is removed, so notes.txt must be the one file left.
        Assert.Equal({Path.Combine(Resources, "notes.txt")}, Directory.GetFiles(Resources))
    End Sub

    <Fact>
    Public Sub NothingArrives_No_LeavesTheWindowOpen()
        File.WriteAllText(Path.Combine(Resources, "Old.exe"), "")
        Serve()
        ' The stub server is running, but the test expects nothing to arrive for Missing.exe.
        Start("Missing.exe english")
        Xdotool("search --sync --onlyvisible --name ^No$ mousemove --window %1 5 5 click 1")
        ' Still running after 2 seconds means the window stayed open.
        Assert.False(Loader.WaitForExit(2000))
        Assert.True(File.Exists(Path.Combine(Resources, "Old.exe")))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each running In {Loader, Server}
            ' Either process may be Nothing when a test never started it, or may already have
            ' exited.
            If running IsNot Nothing AndAlso Not running.HasExited Then running.Kill()
        Next
        ' Recursive delete removes the working folder with everything the loader and the stub
        ' program wrote there.
        Directory.Delete(Work, True)
    End Sub
End Class
