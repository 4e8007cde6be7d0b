' Stand-in for the instrument: a 34980A mainframe with a 34950A digital I/O module in slot 1 and
' its other slots empty. It is no real device and no simulation of one; visa32 (stubs/visa32.vb)
' reaches it in this process. It answers the queries the program sends, queues a data type error
' for a trace value that is no whole number, accepts every other command until its cable is
' pulled (STANDIN_UNPLUG_AT), and writes each command it gets ("-> ") and each reply it gives ("<- ")
' to standard output, a line each.
Public Class Mainframe34980A

    Public Shared ReadOnly Device As New Mainframe34980A
    Public Const SerialNumber As String = "SN00000001"
    ''' <summary>Names the model that *IDN? gives in place of 34980A.</summary>
    Public Const ModelSetting As String = "STANDIN_MODEL"
    ''' <summary>Names the command at which the cable comes out: that write and every later one fail.</summary>
    Public Const UnplugSetting As String = "STANDIN_UNPLUG_AT"

    Private ReadOnly errors As New Queue(Of String)
    Private output As String = ""
    Private unplugged As Boolean = False

    ''' <summary>
    ''' It stands at GPIB0::9, at USB0::2391::1287::serial::0 and at TCPIP0::host::inst0 where the
    ''' host is this machine. The parts come upper-cased, with numbers in decimal.
    ''' </summary>
    Public Function StandsAt(ByVal parts() As String) As Boolean
        Dim resource As String = String.Join("::", parts)
        Select Case parts(0)
            Case "GPIB0"
                Return resource = "GPIB0::9::INSTR"
            Case "USB0"
                Return resource = "USB0::2391::1287::" & SerialNumber & "::0::INSTR"
            Case "TCPIP0"
                Dim address As Net.IPAddress = Nothing
                Return parts(2) = "INST0" AndAlso (parts(1) = "LOCALHOST" OrElse parts(1) = UCase(Net.Dns.GetHostName()) OrElse _
                    (Net.IPAddress.TryParse(parts(1), address) AndAlso Net.IPAddress.IsLoopback(address)))
        End Select
        Return False
    End Function

    ''' <summary>Takes the text that the program writes: one command a line. False once the cable is out.</summary>
    Public Function Write(ByVal text As String) As Boolean
        For Each command As String In text.Split(ChrW(10))
            command = command.Trim()
            If command <> "" Then
                unplugged = unplugged OrElse command = Environment.GetEnvironmentVariable(UnplugSetting)
                If unplugged Then Return False
                Execute(command)
            End If
        Next
        Return True
    End Function

    ''' <summary>The oldest reply up to and with its line feed, at most count characters, or Nothing.</summary>
    Public Function Read(ByVal count As Integer) As String
        If output = "" Then Return Nothing
        Dim length As Integer = Math.Min(count, output.IndexOf(ChrW(10)) + 1)
        Read = output.Substring(0, length)
        output = output.Remove(0, length)
    End Function

    Private Sub Reply(ByVal text As String)
        Console.WriteLine("<- " & text)
        output &= text & ChrW(10)
    End Sub

    Private Sub Execute(ByVal command As String)
        Console.WriteLine("-> " & command)
        Dim words() As String = command.Split(New Char() {" "c}, 2)
        Dim argument As String = If(words.Length > 1, words(1).Trim(), "")
        Select Case UCase(words(0))
            Case "*IDN?"
                Reply("STAND-IN," & If(Environment.GetEnvironmentVariable(ModelSetting), "34980A") & "," & SerialNumber & ",1.0")
            Case "SYSTEM:CTYPE?"
                Reply(If(argument = "1", "STAND-IN,34950A,0,1.0", "0,0,0,0"))
            Case "*OPC?"
                Reply("1")
            Case "SYSTEM:ERROR?"
                Reply(If(errors.Count > 0, errors.Dequeue(), "+0,""No error"""))
            Case "*CLS"
                errors.Clear()
            Case "TRACE:DATA:DIGITAL:BYTE", "TRACE:DATA:DIGITAL:WORD", "TRACE:DATA:DIGITAL:LWORD"
                ' (@channel), name, values: the values follow the second comma after the channel.
                Dim values() As String = argument.Substring(argument.IndexOf(")") + 1).Split(","c)
                If values.Skip(2).Any(Function(v) Not System.Text.RegularExpressions.Regex.IsMatch(v.Trim(), "^\d+$")) Then
                    errors.Enqueue("-104,""Data type error""")
                End If
        End Select
    End Sub

End Class
