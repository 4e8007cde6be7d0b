' Stand-in for the VISA library's visa32.vb declarations, compiled into the program as that file
' would be. It is not VISA: it keeps its sessions in this process and reaches the one instrument
' there is, the Mainframe34980A stand-in beside it. Only the members the program calls are here.
Public Module visa32

    Private Const VI_SUCCESS As Integer = 0
    Public Const VI_ATTR_TMO_VALUE As Integer = &H3FFF001A
    Private Const VI_ERROR_INV_OBJECT As Integer = &HBFFF000E
    Private Const VI_ERROR_RSRC_NFOUND As Integer = &HBFFF0011
    Private Const VI_ERROR_INV_RSRC_NAME As Integer = &HBFFF0012
    Private Const VI_ERROR_TMO As Integer = &HBFFF0015
    Private Const VI_ERROR_NSUP_ATTR As Integer = &HBFFF001D
    Private Const VI_ERROR_IO As Integer = &HBFFF003E
    Private Const VI_ERROR_INV_FMT As Integer = &HBFFF003F

    ''' <summary>
    ''' A resource manager session has no Instrument; an instrument session names the resource
    ''' manager it was opened from.
    ''' </summary>
    Private Class Session
        Public Instrument As Mainframe34980A
        Public Manager As Integer
        Public Timeout As Integer = 2000
    End Class

    Private ReadOnly sessions As New Dictionary(Of Integer, Session)
    Private lastSession As Integer = 0

    Private Function NewSession(ByVal session As Session) As Integer
        lastSession += 1
        sessions(lastSession) = session
        Return lastSession
    End Function

    Public Function viOpenDefaultRM(ByRef sesn As Integer) As Integer
        sesn = NewSession(New Session)
        Return VI_SUCCESS
    End Function

    ''' <summary>
    ''' Parses GPIB[board]::address::INSTR, USB[board]::vendor::product::serial::interface::INSTR
    ''' and TCPIP[board]::host::inst0::INSTR in any case, numbers decimal or 0x hex, and opens
    ''' the instrument that stands there.
    ''' </summary>
    Public Function viOpen(ByVal sesn As Integer, ByVal viDesc As String, ByVal mode As Integer, _
                           ByVal timeout As Integer, ByRef vi As Integer) As Integer
        If Not sessions.ContainsKey(sesn) OrElse sessions(sesn).Instrument IsNot Nothing Then Return VI_ERROR_INV_OBJECT
        Dim parts() As String = UCase(viDesc).Split(New String() {"::"}, StringSplitOptions.None)
        Dim kind As System.Text.RegularExpressions.Match = _
            System.Text.RegularExpressions.Regex.Match(parts(0), "^(GPIB|USB|TCPIP)(\d*)$")
        If Not kind.Success OrElse parts(parts.Length - 1) <> "INSTR" Then Return VI_ERROR_INV_RSRC_NAME
        parts(0) = kind.Groups(1).Value & Val(kind.Groups(2).Value)
        Dim numbers() As Integer
        Select Case kind.Groups(1).Value
            Case "GPIB"
                If parts.Length <> 3 Then Return VI_ERROR_INV_RSRC_NAME
                numbers = New Integer() {1}
            Case "USB"
                If parts.Length <> 6 Then Return VI_ERROR_INV_RSRC_NAME
                numbers = New Integer() {1, 2, 4}
            Case Else
                If parts.Length <> 4 Then Return VI_ERROR_INV_RSRC_NAME
                numbers = New Integer() {}
        End Select
        For Each index As Integer In numbers
            Dim number As Integer
            If parts(index).StartsWith("0X") Then
                If Not Integer.TryParse(parts(index).Substring(2), Globalization.NumberStyles.AllowHexSpecifier, Nothing, number) Then Return VI_ERROR_INV_RSRC_NAME
            ElseIf Not Integer.TryParse(parts(index), Globalization.NumberStyles.None, Nothing, number) Then
                Return VI_ERROR_INV_RSRC_NAME
            End If
            parts(index) = CStr(number)
        Next
        If Not Mainframe34980A.Device.StandsAt(parts) Then Return VI_ERROR_RSRC_NFOUND
        vi = NewSession(New Session With {.Instrument = Mainframe34980A.Device, .Manager = sesn})
        Return VI_SUCCESS
    End Function

    ''' <summary>Closing a resource manager session closes the sessions opened from it.</summary>
    Public Function viClose(ByVal vi As Integer) As Integer
        If Not sessions.ContainsKey(vi) Then Return VI_ERROR_INV_OBJECT
        If sessions(vi).Instrument Is Nothing Then
            For Each child As Integer In sessions.Where(Function(s) s.Value.Manager = vi).Select(Function(s) s.Key).ToList()
                sessions.Remove(child)
            Next
        End If
        sessions.Remove(vi)
        Return VI_SUCCESS
    End Function

    Public Function viSetAttribute(ByVal vi As Integer, ByVal attrName As Integer, ByVal attrValue As Integer) As Integer
        If Not sessions.ContainsKey(vi) Then Return VI_ERROR_INV_OBJECT
        If attrName <> VI_ATTR_TMO_VALUE Then Return VI_ERROR_NSUP_ATTR
        sessions(vi).Timeout = attrValue
        Return VI_SUCCESS
    End Function

    Private Function OpenInstrument(ByVal vi As Integer) As Mainframe34980A
        If sessions.ContainsKey(vi) Then Return sessions(vi).Instrument
        Return Nothing
    End Function

    ''' <summary>The text is sent as it is; the program puts no conversions in it.</summary>
    Public Function viPrintf(ByVal vi As Integer, ByVal writeFmt As String) As Integer
        Dim instrument As Mainframe34980A = OpenInstrument(vi)
        If instrument Is Nothing Then Return VI_ERROR_INV_OBJECT
        If Not instrument.Write(writeFmt) Then Return VI_ERROR_IO
        Return VI_SUCCESS
    End Function

    ''' <summary>
    ''' Reads one reply with "%t" or "%[width]t": the text up to and with its line feed, cut at the
    ''' width; what the width cuts off is left for the next read. No reply is a timeout.
    ''' </summary>
    Public Function viScanf(ByVal vi As Integer, ByVal readFmt As String, ByVal arg As System.Text.StringBuilder) As Integer
        Dim instrument As Mainframe34980A = OpenInstrument(vi)
        If instrument Is Nothing Then Return VI_ERROR_INV_OBJECT
        Dim format As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(readFmt, "^%(\d*)t$")
        If Not format.Success Then Return VI_ERROR_INV_FMT
        Dim reply As String = instrument.Read(If(format.Groups(1).Value = "", Integer.MaxValue, CInt(format.Groups(1).Value)))
        If reply Is Nothing Then Return VI_ERROR_TMO
        arg.Length = 0
        arg.Append(reply)
        Return VI_SUCCESS
    End Function

End Module
