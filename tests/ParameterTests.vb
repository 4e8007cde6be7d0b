''' <summary>
''' Covers the program's own checks of the entries. A rejected entry sends no command, shows one
''' message and resets the field, while accepted options each change their command and a trailing
''' comma gains a value.
''' </summary>
Public Class ParameterTests

    ''' <summary>
    ''' Each trace limit is one past the width's maximum: 256 past 255, 65536 past 65535, 4294967296
    ''' past 4294967295. A rejected trace keeps its text, and a rejected channel resets with its
    ''' slot digit kept.
    ''' </summary>
    <Theory>
    <InlineData("ByteSize", "HighLevel", "1.5", "Incorrect High Level value", "5")>
    <InlineData("ByteSize", "HandRate", "20e6", "Incorrect handshake rate", "1e6")>
    <InlineData("ByteSize", "TraceCycles", "inf", "Incorrect number of cycles", "INF")>
    <InlineData("ByteSize", "ChanNum", "2105", "s101, s102, s103, s104, s201", "2101")>
    <InlineData("WordSize", "ChanNum", "1102", "s101, s103, s201, or s203", "1101")>
    <InlineData("LWordSize", "ChanNum", "1103", "s101or s201", "1101")>
    <InlineData("ByteSize", "TraceData", "1,-2", "negative", "1,-2")>
    <InlineData("ByteSize", "TraceData", "1,2.5", "floating-point", "1,2.5")>
    <InlineData("ByteSize", "TraceData", "256,1", "incorrect value (256)", "256,1")>
    <InlineData("WordSize", "TraceData", "1,65536", "incorrect value (65536)", "1,65536")>
    <InlineData("LWordSize", "TraceData", "4294967296", "incorrect value (4294967296)", "4294967296")>
    Public Sub RejectedEntriesSendNothing(ByVal size As String, ByVal field As String, ByVal entry As String, ByVal message As String, ByVal reset As String)
        Using window As New ProgramWindow
            window.Choose(size)
            window(field).Text = entry
            Assert.Empty(window.Execute())
            ' Only a fragment of the message is compared, and Single fails if a second box opened.
            Assert.Contains(message, Assert.Single(window.Messages))
            Assert.Equal(reset, window(field).Text)
        End Using
    End Sub

    <Fact>
    Public Sub OptionsGoOutAndATrailingCommaGetsAFinalZero()
        Using window As New ProgramWindow
            window.Choose("ExternalClock")
            window.Choose("PolInv")
            window.Choose("OpenCol")
            window.Choose("LWordSize")
            ' The trailing comma is expected to become a final 0, giving 4294967295,0,0.
            ' 4294967295 is the largest LWORD value and passes both the program's check and the
            ' instrument's digit test.
            window("TraceData").Text = "4294967295,0,"
            Dim commands() As String = window.Execute()
            Assert.Contains("CONFigure:DIGital:HANDshake:SYNChronous:STRobe:SOURce EXTernal, (@1101)", commands)
            Assert.Contains("SOURce:DIGital:DRIVe OCOLlector, (@1101)", commands)
            Assert.Contains("CONFigure:DIGital:POLarity INVerted, (@1101)", commands)
            Assert.Contains("SOURce:DIGital:MEMory:NCYCles INF, (@1101)", commands)
            Assert.Contains("TRACe:DATA:DIGital:LWORD (@1101), trace_name, 4294967295,0,0", commands)
            Assert.Contains("You must provide a clock signal", window.Messages.First())
            Assert.Equal("Trace Downloaded and excuted!", window.Messages.Last())
        End Using
    End Sub

End Class
