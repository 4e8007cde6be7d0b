''' <summary>
''' Runs Execute with settings that pass every check and asserts on the commands the instrument
''' gets. For the defaults it checks the whole sequence; for other I/O types, widths and channels it
''' checks the commands that carry the resource, bank and channel.
''' </summary>
Public Class ExecuteTests

    <Fact>
    Public Sub DefaultsOverGpibDownloadAndStartTheTrace()
        Using window As New ProgramWindow
            ' The trace values 1,0,1,0,1,0,1,0 are all whole numbers, so nothing is queued and the
            ' closing SYSTem:ERRor? gets +0. The *OPC? before START is answered with 1.
            Assert.Equal(New String() {
                "*IDN?",
                "SYSTem:CTYPe? 1",
                "SYST:CPON 1",
                "CONFigure:DIGital:DIRection OUTPut, (@1101,1101)",
                "CONFigure:DIGital:HANDshake:SYNChronous:STRobe:SOURce INTernal, (@1101)",
                "SOURce:DIGital:DRIVe ACTive, (@1101)",
                "SOURce:DIGital:LEVel 5, (@1101)",
                "CONFigure:DIGital:POLarity NORMal, (@1101)",
                "CONFigure:DIGital:WIDTh BYTE, (@1101)",
                "CONFigure:DIGital:HANDshake:RATE 1e3, (@1101)",
                "SOURce:DIGital:MEMory:NCYCles INF, (@1101)",
                "TRACe:DATA:DIGital:BYTE (@1101), trace_name, 1,0,1,0,1,0,1,0",
                "SOURce:DIGital:MEMory:TRACe trace_name, (@1101)",
                "SOURce:DIGital:MEMory:ENABle ON, (@1101)",
                "*OPC?",
                "SOURce:DIGital:MEMory:START (@1101)",
                "SYSTem:ERRor?"}, window.Execute())
            Assert.Equal({"Trace Downloaded and excuted!"}, window.Messages)
        End Using
    End Sub

    <Theory>
    <InlineData("USBType", "usbaddr", "usb0::0x0957::1287::sn00000001")>
    <InlineData("LANType", "lanaddr", "TCPIP0::localhost")>
    Public Sub UsbAndLanOpenTheirResources(ByVal ioType As String, ByVal field As String, ByVal address As String)
        Using window As New ProgramWindow
            window.Choose(ioType)
            ' viOpen upper-cases the text and reads 0x0957 as hex, 9*256+5*16+7 = 2391, so the USB
            ' address matches. LOCALHOST matches the TCPIP check.
            window(field).Text = address
            Dim commands() As String = window.Execute()
            Assert.Equal("*IDN?", commands.First())
            Assert.Equal("SYSTem:ERRor?", commands.Last())
            Assert.Equal({"Trace Downloaded and excuted!"}, window.Messages)
        End Using
    End Sub

    <Theory>
    <InlineData("ByteSize", "BYTE", "1104", "1101")>
    <InlineData("ByteSize", "BYTE", "1202", "1201")>
    <InlineData("WordSize", "WORD", "1103", "1101")>
    <InlineData("WordSize", "WORD", "1203", "1201")>
    <InlineData("LWordSize", "LWORD", "1201", "1201")>
    Public Sub EachWidthMapsTheChannelToItsBank(ByVal size As String, ByVal width As String, ByVal channel As String, ByVal bank As String)
        Using window As New ProgramWindow
            window.Choose(size)
            window("ChanNum").Text = channel
            Dim commands() As String = window.Execute()
            ' The direction command names the bank, then the channel. Width and START name only
            ' the bank, and the trace data goes to the channel. For BYTE, 1104 falls in bank 1101
            ' and 1202 in bank 1201.
            Assert.Contains("CONFigure:DIGital:DIRection OUTPut, (@" & bank & "," & channel & ")", commands)
            Assert.Contains("CONFigure:DIGital:WIDTh " & width & ", (@" & bank & ")", commands)
            Assert.Contains("TRACe:DATA:DIGital:" & width & " (@" & channel & "), trace_name, 1,0,1,0,1,0,1,0", commands)
            Assert.Contains("SOURce:DIGital:MEMory:START (@" & bank & ")", commands)
        End Using
    End Sub

    <Fact>
    Public Sub ChangingTheIOTypeOpensTheNewResource()
        Using window As New ProgramWindow
            ' The first run opens GPIB0::9. The GPIB address is then changed to one where nothing
            ' answers before USB is chosen, and the second run is expected to begin again at *IDN?
            ' and succeed.
            window.Execute()
            window("gpibaddr").Text = "GPIB0::8"
            window.Choose("USBType")
            window("usbaddr").Text = "USB0::2391::1287::" & Mainframe34980A.SerialNumber
            Assert.Equal("*IDN?", window.Execute().First())
            Assert.Equal("Trace Downloaded and excuted!", window.Messages.Last())
        End Using
    End Sub

End Class
