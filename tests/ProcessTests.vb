''' <summary>
''' Runs the built program in its own process, since its End would end the test process, and drives
''' it with xdotool. Afterwards it checks the commands and replies the instrument printed to that
''' process's standard output.
''' </summary>
Public Class ProcessTests

    <Fact>
    Public Sub StartShowsTheWindowAndExitEndsIt()
        Using program As New RunningProgram
            Assert.NotEqual("", program.Window)
            program.Click(RunningProgram.ExitButton)
            Assert.True(program.Ended())
            ' An empty log shows Exit ends the program without writing to the instrument.
            Assert.Empty(program.InstrumentLog)
        End Using
    End Sub

    <Fact>
    Public Sub InstrumentErrorIsShownClearedAndEndsTheProgram()
        Using program As New RunningProgram
            program.Click(RunningProgram.TraceDataField)
            ' The a reaches the instrument, fails its digit test and queues -104, so the program
            ' reads errors until it gets +0.
            RunningProgram.Xdotool("key ctrl+a type 1,a,0")
            program.Click(RunningProgram.ExecuteButton)
            Assert.NotEqual("", RunningProgram.WaitForWindow("^34950A Example Program$"))
            RunningProgram.Xdotool("key Return")
            Assert.True(program.Ended())
            Dim log() As String = program.InstrumentLog
            Assert.Equal(New String() {
                "-> SYSTem:ERRor?",
                "<- -104,""Data type error""",
                "-> SYSTem:ERRor?",
                "<- +0,""No error""",
                "-> *CLS",
                "-> *CLS"}, log.Skip(log.Length - 6))
        End Using
    End Sub

    <Fact>
    Public Sub FailedWriteShowsAnIOErrorAndEndsTheProgram()
        ' Set before the program starts so its process inherits it. That write and every later one
        ' then return VI_ERROR_IO.
        Environment.SetEnvironmentVariable(Mainframe34980A.UnplugSetting, "SYST:CPON 1")
        Try
            Using program As New RunningProgram
                program.Click(RunningProgram.ExecuteButton)
                ' One I/O Error for the failed command and one for the *CLS that End_Prog tries.
                Dim shown As String = "none"
                For Each failedWrite As String In {"SYST:CPON 1", "*CLS"}
                    Dim box As String = shown
                    ' Wait for a window other than the one just dismissed, so the same box is not
                    ' answered twice.
                    Do While box = shown
                        box = RunningProgram.WaitForWindow("^34950A Example Program$")
                    Loop
                    RunningProgram.Xdotool("key Return")
                    shown = box
                Next
                Assert.True(program.Ended())
                ' A failed write is never executed or logged, so the CTYPE reply stays last.
                Assert.Equal("<- STAND-IN,34950A,0,1.0", program.InstrumentLog.Last())
            End Using
        Finally
            Environment.SetEnvironmentVariable(Mainframe34980A.UnplugSetting, Nothing)
        End Try
    End Sub

End Class
