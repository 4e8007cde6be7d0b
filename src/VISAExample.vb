''' <summary>
''' A Windows Forms program that reads digital-output settings and comma-separated trace data from
''' the form, validates them, and sends them over a VISA session as SCPI commands so that one bank
''' of a digital module plays the trace. Clicking Run goes to RunProgram. It calls Parameters to
''' fill the shared string fields, calls OpenPort if no session is marked connected, and then runs a
''' fixed sequence of SendCmd and GetData calls ending in Check_Error. The connected flag, the
''' session handles vi and videfaultRM, and errorStatus are shared by the methods. I/O failures and
''' exceptions end the process through End_Prog or the End statement, so those paths do not return
''' to the caller.
''' </summary>
Public Class VISAExample

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Session handles filled by viOpenDefaultRM and viOpen; both stay 0 until OpenPort opens them.
    ''' </summary>
    Private videfaultRM As Integer = Nothing
    Private vi As Integer = Nothing
    ''' <summary>
    ''' Status of the latest VISA call; callers that check it treat a negative value as failure.
    ''' </summary>
    Private errorStatus As Integer
    ''' <summary>
    ''' Set True only after OpenPort has opened the instrument and checked its identity; cleared by
    ''' End_Prog, by the interface option handlers and by a wrong-module reply in RunProgram.
    ''' </summary>
    Private connected As Boolean = Nothing
    Private ReturnedData As String
    ''' <summary>
    ''' Settings held as SCPI argument text, filled by Parameters and spliced into command strings
    ''' by RunProgram, so Parameters must succeed before each run uses them.
    ''' </summary>
    Private ClockSource As String
    Private Drive As String
    Private ChanWidth As String
    Private LogicPol As String
    Private LogicLevel As String
    Private Rate As String
    Private NCycles As String
    ''' <summary>
    ''' ChNum is the channel entry without its leading slot digit and SlotNum is that digit; for an
    ''' entry of 1102, SlotNum is 1 and ChNum is 102.
    ''' </summary>
    Private ChNum As String
    Private DataValue As String
    ''' <summary>
    ''' First channel of the bank that holds ChNum, either 101 or 201, used in the bank-wide
    ''' settings.
    ''' </summary>
    Private BankNum As String
    Private SlotNum As String


    Private Sub VISAExample_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub RunProgram()

        Try
            ' Parameters has already shown its message when it returns False, so the run stops
            ' before any session is opened.
            If Parameters() = False Then Exit Sub

            ' An open session is reused across runs for as long as connected stays True.
            If connected = False Then
                If OpenPort() = False Then Exit Sub
            End If

            ' Asks for the module type in the slot; the reply must contain the expected model text
            ' before anything is configured.
            SendCmd("SYSTem:CTYPe? " & SlotNum)
            ReturnedData = GetData()
            If (InStr(ReturnedData, "34950A") = 0) Then
                MsgBox("Incorrect module in slot " & SlotNum & _
                      "; select the correct slot.", MsgBoxStyle.Critical, "34950A Example Program")
                connected = False
                ' Rewrites the entry to slot 1 and keeps the channel part, so 3102 becomes 1102.
                ChanNum.Text = "1" & ChNum
                Exit Sub
            End If

            SendCmd("SYST:CPON " & SlotNum)

            ' Each channel list is the slot digit followed by a channel, so slot 1 and bank 101
            ' give (@1101); bank-wide settings use BankNum and per-channel settings use ChNum.
            SendCmd("CONFigure:DIGital:DIRection OUTPut, (@" & SlotNum & BankNum & "," & SlotNum & ChNum & ")")
            SendCmd("CONFigure:DIGital:HANDshake:SYNChronous:STRobe:SOURce " & ClockSource & ", (@" & SlotNum & BankNum & ")")
            SendCmd("SOURce:DIGital:DRIVe " & Drive & ", (@" & SlotNum & ChNum & ")")
            SendCmd("SOURce:DIGital:LEVel " & LogicLevel & ", (@" & SlotNum & ChNum & ")")
            SendCmd("CONFigure:DIGital:POLarity " & LogicPol & ", (@" & SlotNum & ChNum & ")")
            SendCmd("CONFigure:DIGital:WIDTh " & ChanWidth & ", (@" & SlotNum & BankNum & ")")
            SendCmd("CONFigure:DIGital:HANDshake:RATE " & Rate & ", (@" & SlotNum & BankNum & ")")
            SendCmd("SOURce:DIGital:MEMory:NCYCles " & NCycles & ", (@" & SlotNum & BankNum & ")")
            ' The trace is stored under the name trace_name, with the chosen width as the keyword
            ' suffix; the next command selects it by that same name, so the two must match.
            SendCmd("TRACe:DATA:DIGital:" & ChanWidth & " (@" & SlotNum & ChNum & "), trace_name, " & DataValue)
            SendCmd("SOURce:DIGital:MEMory:TRACe trace_name, (@" & SlotNum & BankNum & ")")
            SendCmd("SOURce:DIGital:MEMory:ENABle ON, (@" & SlotNum & BankNum & ")")
            ' *OPC? returns only when the preceding commands are complete, and reading its reply
            ' holds back the start command until setup has finished.
            SendCmd("*OPC?")
            ReturnedData = GetData()
            SendCmd("SOURce:DIGital:MEMory:START (@" & SlotNum & BankNum & ")")

            EndProg.Focus()
            ' Check_Error ends the program if any error is queued, so the success message below
            ' appears only when the error queue was empty.
            Check_Error("Main")

            MsgBox("Trace Downloaded and excuted!", _
                   MsgBoxStyle.Exclamation, "34950A Example Program")

        Catch exc As Exception
            ' An unexpected exception shows its details, closes an open session and ends the
            ' application.
            MsgBox(exc.ToString)
            If connected = True Then
                End_Prog()
            End If
            End

        End Try

    End Sub

    ''' <summary>
    ''' Copies the form controls into the shared fields as SCPI text and validates them; on bad
    ''' input it shows a message, resets the control to a default and returns False, and it returns
    ''' True when the run may go ahead.
    ''' </summary>
    Public Function Parameters() As Boolean

        Dim testString As String
        Dim Max_Value As Long
        Dim commaPlace As Integer
        Dim TestValue As String

        Try
            If InternalClock.Checked = True Then
                ClockSource = "INTernal"
            Else
                ' The reminder does not stop the run; external clock stays selected.
                MsgBox("You must provide a clock signal for the External Clock operation!", _
                       MsgBoxStyle.Information, "34950A Example Program")
                ClockSource = "EXTernal"
            End If

            If PolNorm.Checked = True Then
                LogicPol = "NORMal"
            Else
                LogicPol = "INVerted"
            End If

            If Active.Checked = True Then
                Drive = "ACTive"
            Else
                Drive = "OCOLlector"
            End If

            ' Width falls through to LWORD when neither byte nor word is selected.
            If ByteSize.Checked = True Then
                ChanWidth = "BYTE"
            Else
                If WordSize.Checked = True Then
                    ChanWidth = "WORD"
                Else
                    ChanWidth = "LWORD"
                End If
            End If

            LogicLevel = HighLevel.Text
            ' Val reads the leading number and gives 0 for text that is not numeric, so such input
            ' fails the 1.66 minimum.
            If Val(LogicLevel) < 1.66 Or Val(LogicLevel) > 5 Then
                MsgBox("Incorrect High Level value entered; use a value between 1.66 and 5.", _
                        MsgBoxStyle.Critical, "34950A Example Program")
                HighLevel.Text = "5"
                Parameters = False
                Exit Function
            End If

            Rate = HandRate.Text
            ' Val accepts exponent notation, so 1e6 passes as 1000000.
            If Val(Rate) < 10 Or Val(Rate) > 10000000 Then
                MsgBox("Incorrect handshake rate value entered; use a value between 10 (10 Hz) and 10e6 (10 MHz).", _
                        MsgBoxStyle.Critical, "34950A Example Program")
                HandRate.Text = "1e6"
                Parameters = False
                Exit Function
            End If

            NCycles = TraceCycles.Text
            ' Val of INF is 0, so it enters this branch; only that exact uppercase spelling is
            ' then accepted in place of a count from 1 to 255.
            If Val(NCycles) < 1 Or Val(NCycles) > 255 Then
                If NCycles <> "INF" Then
                    MsgBox("Incorrect number of cycles entered; use a value between 1 and 255 or INF (for continous).", _
                            MsgBoxStyle.Critical, "34950A Example Program")
                    TraceCycles.Text = "INF"
                    Parameters = False
                    Exit Function
                End If
            End If

            ' Both Remove calls throw on an empty entry, and the Catch then ends the program.
            ChNum = ChanNum.Text.Remove(0, 1)
            SlotNum = ChanNum.Text.Remove(1, (Len(ChanNum.Text) - 1))
            ' Byte width accepts channels 101 to 104 and 201 to 204, and each one maps to the
            ' first channel of its bank.
            If ByteSize.Checked = True Then
                If (ChNum = "101" Or ChNum = "102" Or ChNum = "103" Or ChNum = "104" Or _
                    ChNum = "201" Or ChNum = "202" Or ChNum = "203" Or ChNum = "204") Then
                    Select Case ChNum
                        Case "101", "102", "103", "104"
                            BankNum = "101"
                        Case "201", "202", "203", "204"
                            BankNum = "201"
                    End Select
                Else
                    MsgBox("Incorrect channel selected; use channel: s101, s102, s103, s104, s201, s202, s203, or s204 (s = slot number).", _
                           MsgBoxStyle.Critical, "34950A Example Program")
                    ' Resets the entry to channel 101 in the same slot, so slot 2 gives 2101.
                    ChanNum.Text = SlotNum + "101"
                    Parameters = False
                    Exit Function
                End If
            End If


            ' Word width accepts only 101, 103, 201 and 203.
            If WordSize.Checked = True Then
                If ChNum = "101" Or ChNum = "103" Or ChNum = "201" Or ChNum = "203" Then
                    Select Case ChNum
                        Case "101", "103"
                            BankNum = "101"
                        Case "201", "203"
                            BankNum = "201"
                    End Select
                Else
                    MsgBox("Incorrect channel selected; use channel: s101, s103, s201, or s203 (s = slot number).", _
                            MsgBoxStyle.Critical, "34950A Example Program")
                    ChanNum.Text = SlotNum + "101"
                    Parameters = False
                    Exit Function
                End If
            End If

            ' Long-word width accepts only 101 or 201, so BankNum always equals ChNum here.
            If LWordSize.Checked = True Then
                If ChNum = "101" Or ChNum = "201" Then
                    If ChNum = "101" Then
                        BankNum = "101"
                    Else
                        BankNum = "201"
                    End If
                Else
                    MsgBox("Incorrect channel selected; use channel: s101or s201 (s = slot number).", _
                            MsgBoxStyle.Critical, "34950A Example Program")
                    ChanNum.Text = SlotNum + "101"
                    Parameters = False
                    Exit Function
                End If
            End If

            DataValue = TraceData.Text
            ' Rejecting any minus sign or decimal point keeps each value a nonnegative integer
            ' before the range check.
            If InStr(DataValue, "-") <> 0 Then
                MsgBox("Trace Data includes a negative (-) number; negative values are not allowed.", _
                        MsgBoxStyle.Critical, "34950A Example Program")
                Parameters = False
                Exit Function
            End If
            If InStr(DataValue, ".") <> 0 Then
                MsgBox("Trace Data includes a floating-point number; use only integers.", _
                        MsgBoxStyle.Critical, "34950A Example Program")
                Parameters = False
                Exit Function
            End If

            ' A trailing comma gets a 0 appended, so 5,6, becomes 5,6,0 and the last field is not
            ' empty.
            If DataValue.Remove(0, DataValue.Length - 1) = "," Then
                DataValue = DataValue & "0"
            End If

            testString = DataValue
            ' Each limit is the largest unsigned value for 8, 16 or 32 bits; the 32-bit limit
            ' exceeds Integer, which is why Max_Value is a Long.
            If (ByteSize.Checked = True) Then
                Max_Value = 255
            Else
                If (WordSize.Checked = True) Then
                    Max_Value = 65535
                Else
                    Max_Value = 4294967295
                End If
            End If

            ' Checks each value ahead of a comma, then strips that value together with its comma.
            ' For 10,300 at byte width, 10 passes and testString becomes 300; the check after the
            ' loop then rejects 300.
            While InStr(testString, ",") <> 0
                commaPlace = InStr(testString, ",")
                TestValue = Mid(testString, 1, commaPlace - 1)
                If Val(TestValue) > Max_Value Then
                    MsgBox("Trace Data includes an incorrect value (" & TestValue & _
                           "); enter the correct data values.", _
                          MsgBoxStyle.Critical, "34950A Example Program")
                    Parameters = False
                    Exit Function
                Else
                    testString = testString.Remove(0, commaPlace)
                End If
            End While

            ' The last value has no comma after it, so it is checked here.
            If Val(testString) > Max_Value Then
                MsgBox("Trace Data includes an incorrect value (" & testString & _
                            "); enter the correct data values.", _
                            MsgBoxStyle.Critical, "34950A Example Program")
                Parameters = False
                Exit Function
            End If
            Parameters = True

        Catch exc As Exception
            MsgBox(exc.ToString)
            End
        End Try
    End Function

    ''' <summary>
    ''' Opens a new VISA session to the address built from the chosen interface, sets a timeout, and
    ''' checks the *IDN? reply; connected is set and True returned only when both the open and the
    ''' check succeed.
    ''' </summary>
    Public Function OpenPort() As Boolean

        Dim address_string As String

        Try
            ' Any session already open is closed before a new one replaces the handle.
            If connected = True Then
                errorStatus = visa32.viClose(vi)
            End If

            ' Closing the previous resource manager also closes a session left open from it.
            errorStatus = visa32.viClose(videfaultRM)
            ' A fresh default resource manager is opened before viOpen, and its handle goes into
            ' videfaultRM.
            errorStatus = visa32.viOpenDefaultRM(videfaultRM)

            ' The following is for a GPIB interface
            If GPIBType.Checked = True Then
                ' GPIB and USB text is uppercased and LAN text is used as typed, and each gets its
                ' interface's resource suffix; GPIB0::9 becomes GPIB0::9::INSTR.
                address_string = gpibaddr.Text.ToUpper + "::INSTR"
            End If

            ' The following is for a USB interface
            If USBType.Checked = True Then
                address_string = usbaddr.Text.ToUpper + "::0::INSTR"
            End If

            ' The following is for a LAN interface
            If LANType.Checked = True Then
                address_string = lanaddr.Text + "::inst0::INSTR"
            End If

            errorStatus = visa32.viOpen(videfaultRM, address_string, 0, 0, vi)

            If errorStatus < 0 Then
                MsgBox("Unable to Open port; check address", _
                       MsgBoxStyle.Critical, "34950A Example Program")

                ' The address box for the selected interface is reset to a template that the user
                ' edits.
                If GPIBType.Checked = True Then
                    gpibaddr.Text = "GPIB0::9"
                    gpibaddr.Refresh()
                End If
                If USBType.Checked = True Then
                    usbaddr.Text = "USB0::2391::1287::<sn>"
                    usbaddr.Refresh()
                End If
                If LANType.Checked = True Then
                    lanaddr.Text = "TCPIP0::<IP>"
                    lanaddr.Refresh()
                End If

                connected = False
                OpenPort = False
                Exit Function
            End If

            ' The timeout is in milliseconds, so a read with no reply fails after 2 seconds, and
            ' GetData then ends the program.
            errorStatus = visa32.viSetAttribute(vi, visa32.VI_ATTR_TMO_VALUE, 2000)

            ' Send an *IDN? string to the instrument.
            SendCmd("*IDN?")

            ' Get the result of the the *IDN? from the instrument.
            ReturnedData = GetData()
            ' Verify correct model is selected

            If InStr(ReturnedData, "34980A") = 0 Then
                ' The reply lacks the expected model text, so the session is left unconnected and
                ' the address boxes are reset as above.
                MsgBox("Incorrect instrument addressed; use " & _
                       "the correct address.", MsgBoxStyle.Critical, _
                       "34950A Example Program")
                If GPIBType.Checked = True Then
                    gpibaddr.Text = "GPIB0::9"
                    gpibaddr.Refresh()
                End If
                If USBType.Checked = True Then
                    usbaddr.Text = "USB0::2391::1287::<sn>"
                    usbaddr.Refresh()
                End If
                If LANType.Checked = True Then
                    lanaddr.Text = "TCPIP0::<IP>"
                    lanaddr.Refresh()
                End If
                connected = False
                OpenPort = False
                Exit Function
            End If

            connected = True
            OpenPort = True
        Catch exc As Exception
            MsgBox(exc.ToString)
            If connected = True Then
                End_Prog()
            End If
            End
        End Try

    End Function

    ''' <summary>
    ''' Writes one command with a line feed terminator; a negative status shows an error and ends
    ''' the program through End_Prog, so a failed write never returns.
    ''' </summary>
    Private Sub SendCmd(ByVal SCPICmd As String)
        Try
            errorStatus = visa32.viPrintf(vi, SCPICmd & vbLf)
            If errorStatus < 0 Then
                MsgBox("I/O Error", MsgBoxStyle.Critical, "34950A Example Program")
                End_Prog()
            End If
        Catch exc As Exception
            MsgBox(exc.ToString)
            If connected = True Then
                End_Prog()
            End If
            End
        End Try
    End Sub

    ''' <summary>
    ''' Reads one response of up to 2048 characters and returns the text before the first line feed,
    ''' so a reply of 1 followed by a line feed returns 1.
    ''' </summary>
    Public Function GetData() As String
        Dim buf As New System.Text.StringBuilder(2048)
        Dim data As String
        Try
            errorStatus = visa32.viScanf(vi, "%2048t", buf)
            If (errorStatus < 0) Then
                MsgBox("I/O Error", MsgBoxStyle.Critical, "34950A Example Program")
                End_Prog()
            End If

            data = buf.ToString
            If InStr(data, vbLf) <> 0 Then
                ' InStr is 1-based and Remove is 0-based, so one is subtracted to cut from the
                ' line feed to the end.
                data = data.Remove(InStr(data, vbLf) - 1, Len(data) - InStr(data, vbLf) + 1)
            End If

            GetData = data
        Catch exc As Exception
            MsgBox(exc.ToString)
            If connected = True Then
                End_Prog()
            End If
            End
        End Try
    End Function

    ''' <summary>
    ''' Queries SYSTem:ERRor? repeatedly and shows each entry labelled with msg until the reply
    ''' starts with 0; Val takes the leading error number from the reply.
    ''' </summary>
    Public Sub Check_Error(ByVal msg As String)
        Dim error_number As Integer
        Dim error_message As String
        Dim errors_found As Integer
        Dim error_text As String
        Try

            SendCmd("SYSTem:ERRor?")
            error_message = GetData()
            error_number = Val(error_message)

            errors_found = 0
            ' Each query removes one entry from the queue, so the loop ends once the queue is
            ' empty.
            Do Until error_number = 0
                errors_found = 1
                error_text = "Error in: " & msg & vbLf
                error_text = error_text & "Error Number: " & Str(error_number) & vbLf & "Error Message: " & error_message
                MsgBox(error_text, _
                       MsgBoxStyle.Information, "34950A Example Program")
                SendCmd("SYSTem:ERRor?")
                error_message = GetData()
                error_number = Val(error_message)
            Loop

            ' If any error was reported, status is cleared and the program ends instead of
            ' returning.
            If errors_found <> 0 Then
                SendCmd("*CLS")
                End_Prog()
            End If
        Catch exc As Exception
            MsgBox(exc.ToString)
            If connected = True Then
                End_Prog()
            End If
            End
        End Try
    End Sub

    ''' <summary>
    ''' Always ends the process; when a session is connected, it first clears instrument status and
    ''' closes both VISA handles.
    ''' </summary>
    Public Sub End_Prog()
        If connected = True Then
            ' Cleared first, so that a write failing here ends the program instead of coming back.
            connected = False
            SendCmd("*CLS")
            errorStatus = visa32.viClose(vi)
            errorStatus = visa32.viClose(videfaultRM)
        End If
        End
    End Sub

    Private Sub RunProg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RunProg.Click
        RunProgram()
    End Sub

    Private Sub EndProg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndProg.Click
        End_Prog()
    End Sub

    ''' <summary>
    ''' Changing the interface closes an open session and marks it unconnected, so the next run
    ''' reopens with the new address; the USB and LAN handlers below work the same way.
    ''' </summary>
    Private Sub GPIBType_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GPIBType.CheckedChanged
        If connected Then errorStatus = visa32.viClose(vi)
        connected = False
    End Sub

    Private Sub USBType_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles USBType.CheckedChanged
        If connected Then errorStatus = visa32.viClose(vi)
        connected = False
    End Sub

    Private Sub LANType_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LANType.CheckedChanged
        If connected Then errorStatus = visa32.viClose(vi)
        connected = False
    End Sub
End Class
