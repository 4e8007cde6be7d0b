''' <summary>
''' The built program started as a user starts it, in a process of its own under the test's display,
''' since its End ends whatever process runs it. xdotool finds its window and clicks it.
''' </summary>
Public Class RunningProgram
    Implements IDisposable

    ' Centres of the controls in the window, as the designer places them.
    Public Shared ReadOnly ExecuteButton As Drawing.Point = New Drawing.Point(200, 428)
    Public Shared ReadOnly ExitButton As Drawing.Point = New Drawing.Point(200, 460)
    Public Shared ReadOnly TraceDataField As Drawing.Point = New Drawing.Point(200, 394)

    Private ReadOnly program As Process
    Private ReadOnly output As New Text.StringBuilder
    Public ReadOnly Window As String

    Public Sub New()
        program = Process.Start(New ProcessStartInfo("mono", """" & GetType(VISAExample).Assembly.Location & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        AddHandler program.OutputDataReceived, Sub(sender, e)
                                                   SyncLock output
                                                       output.AppendLine(e.Data)
                                                   End SyncLock
                                               End Sub
        program.BeginOutputReadLine()
        Window = WaitForWindow("^VISA Example$")
    End Sub

    ''' <summary>Runs xdotool for at most 20 seconds and returns the first line it prints.</summary>
    Public Shared Function Xdotool(ByVal arguments As String) As String
        Using tool As Process = Process.Start(New ProcessStartInfo("timeout", "20 xdotool " & arguments) With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
            Dim printed As String = tool.StandardOutput.ReadToEnd()
            tool.WaitForExit()
            Return printed.Split(ChrW(10))(0).Trim()
        End Using
    End Function

    ''' <summary>A visible window of that name, once one shows; the test's own windows are gone by then.</summary>
    Public Shared Function WaitForWindow(ByVal name As String) As String
        Return Xdotool("search --sync --onlyvisible --name """ & name & """")
    End Function

    Public Sub Click(ByVal place As Drawing.Point)
        Xdotool("mousemove --window " & Window & " " & place.X & " " & place.Y & " mousedown 1 sleep 0.2 mouseup 1")
    End Sub

    ''' <summary>True when the program ends within ten seconds.</summary>
    Public Function Ended() As Boolean
        Return program.WaitForExit(10000)
    End Function

    ''' <summary>The commands that the instrument got and the replies it gave, in order.</summary>
    Public ReadOnly Property InstrumentLog As String()
        Get
            program.WaitForExit()
            SyncLock output
                Return output.ToString().Split(ChrW(10)).Select(Function(line) line.TrimEnd()).Where(Function(line) line.StartsWith("-> ") OrElse line.StartsWith("<- ")).ToArray()
            End SyncLock
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not program.HasExited Then program.Kill()
        program.Dispose()
    End Sub

End Class
