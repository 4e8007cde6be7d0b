Public Class ProcessTests

    <Fact>
    Public Sub StartShowsTheWindowAndExitEndsIt()
        Using program As New RunningProgram
            Assert.NotEqual("", program.Window)
            program.Click(RunningProgram.ExitButton)
            Assert.True(program.Ended())
            Assert.Empty(program.InstrumentLog)
        End Using
    End Sub

    <Fact>
    Public Sub InstrumentErrorIsShownClearedAndEndsTheProgram()
        Using program As New RunningProgram
            program.Click(RunningProgram.TraceDataField)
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

End Class
