Imports System.IO
Imports Xunit

' Runs the built ZalveTra.exe as a user does: its own process under Mono, in a fresh working folder, on the Xvfb display.
Public Class LoaderTests
    Implements IDisposable

    Private ReadOnly Work As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private Loader As Process

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Work, "Resources"))
    End Sub

    Private Sub Start(arguments As String)
        Dim info As New ProcessStartInfo("mono", $"""{Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ZalveTra.exe")}"" {arguments}") With {.WorkingDirectory = Work, .UseShellExecute = False}
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Loader = Process.Start(info)
    End Sub

    Private Shared Function Xdotool(arguments As String) As String
        Dim info As New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using run = Process.Start(info)
            Dim output = run.StandardOutput.ReadToEnd()
            run.WaitForExit()
            Return output
        End Using
    End Function

    Private Shared Function Window() As Dictionary(Of String, Integer)
        Return Xdotool("search --sync --onlyvisible --name Loader getwindowgeometry --shell").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(line) line.Split("="c)).ToDictionary(Function(pair) pair(0), Function(pair) CInt(pair(1)))
    End Function

    <Fact>
    Public Sub Start_ShowsTheWindow_AndDraggingTheHeaderMovesIt()
        Start("Hello.exe english")
        Dim before = Window()
        Xdotool($"mousemove {before("X") + 100} {before("Y") + 20} mousedown 1 mousemove {before("X") + 130} {before("Y") + 40} mouseup 1")
        Dim after = Window()
        Assert.Equal({before("X") + 30, before("Y") + 20}, {after("X"), after("Y")})
    End Sub

    <Fact>
    Public Sub CloseButton_EndsTheProgramWithExitCodeZero()
        Start("Hello.exe english")
        Dim shown = Window()
        Xdotool($"mousemove {shown("X") + shown("WIDTH") - 25} {shown("Y") + 26} click 1")
        Assert.True(Loader.WaitForExit(5000))
        Assert.Equal(0, Loader.ExitCode)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Loader IsNot Nothing AndAlso Not Loader.HasExited Then Loader.Kill()
        Directory.Delete(Work, True)
    End Sub
End Class
