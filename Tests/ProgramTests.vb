' Starts each program as README.md does and ends it with a click on Exit, in a process of its
' own, since Exit ends the process it runs in.
Public Class ProgramTests

    <Theory>
    <InlineData("001_EasySampleVBDotNet/src/bin/Debug/net48/EasySampleVBDotNet.exe", "EasySampleVBDotNet")>
    <InlineData("002_SampleMVBDotNet/src/bin/Debug/net48/SampleMVBDotNet.exe", "SampleMVBDotNet")>
    Public Sub OpensItsWindowAndExitEndsIt(ByVal program As String, ByVal title As String)
        Dim root As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../..")
        Using started As Process = Run("mono", program, root)
            Try
                Run("xdotool", "search --sync --onlyvisible --name ^" & title & "$", root).WaitForExit()
                Run("xdotool", "search --sync --onlyvisible --name ^Exit$ mousemove --window %1 5 5 click 1", root).WaitForExit()
                Assert.True(started.WaitForExit(10000))
            Finally
                If Not started.HasExited Then started.Kill()
            End Try
        End Using
    End Sub

    Private Shared Function Run(ByVal command As String, ByVal arguments As String, ByVal folder As String) As Process
        Return Process.Start(New ProcessStartInfo(command, arguments) With {.UseShellExecute = False, .WorkingDirectory = folder})
    End Function
End Class
