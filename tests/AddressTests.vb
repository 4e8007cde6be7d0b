''' <summary>
''' Checks that Execute stops early when the address reaches no instrument, reaches another model,
''' or names an empty slot. In each case it sends only the queries that find this out, shows one
''' message and puts the field back.
''' </summary>
Public Class AddressTests

    <Theory>
    <InlineData("GPIBType", "gpibaddr", "GPIB0::8", "GPIB0::9")>
    <InlineData("USBType", "usbaddr", "USB0::2391::1287::SN00000002", "USB0::2391::1287::<sn>")>
    <InlineData("LANType", "lanaddr", "TCPIP0::otherhost", "TCPIP0::<IP>")>
    Public Sub NoInstrumentAtTheAddress(ByVal ioType As String, ByVal field As String, ByVal address As String, ByVal reset As String)
        Using window As New ProgramWindow
            window.Choose(ioType)
            window(field).Text = address
            ' Each open fails, so nothing is sent. The GPIB address is 8, not 9, the serial
            ' differs, and otherhost is neither localhost, this machine nor a loopback address.
            Assert.Empty(window.Execute())
            Assert.Equal({"Unable to Open port; check address"}, window.Messages)
            Assert.Equal(reset, window(field).Text)
        End Using
    End Sub

    <Fact>
    Public Sub AnotherModelAtTheAddress()
        Environment.SetEnvironmentVariable(Mainframe34980A.ModelSetting, "34970A")
        Try
            Using window As New ProgramWindow
                window("gpibaddr").Text = "gpib0::9"
                Assert.Equal({"*IDN?"}, window.Execute())
                Assert.Equal({"Incorrect instrument addressed; use the correct address."}, window.Messages)
                Assert.Equal("GPIB0::9", window("gpibaddr").Text)
            End Using
        Finally
            Environment.SetEnvironmentVariable(Mainframe34980A.ModelSetting, Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub NoModuleInTheSlot()
        Using window As New ProgramWindow
            window("ChanNum").Text = "3102"
            ' The slot comes from the channel's first digit, here 3. SYSTEM:CTYPE? for any slot
            ' but 1 answers 0,0,0,0.
            Assert.Equal({"*IDN?", "SYSTem:CTYPe? 3"}, window.Execute())
            Assert.Equal({"Incorrect module in slot 3; select the correct slot."}, window.Messages)
            Assert.Equal("1102", window("ChanNum").Text)
        End Using
    End Sub

End Class
