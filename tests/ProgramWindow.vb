<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program's window in the test's process, shown as the program shows it, with the stand-ins in
''' stubs/ as the VISA library and the instrument. Message boxes are closed as they open and their
''' text kept; what the instrument got is read from what it writes.
''' </summary>
Public Class ProgramWindow
    Implements IDisposable

    Public ReadOnly Form As New VISAExample
    Public ReadOnly Messages As New List(Of String)

    Public Sub New()
        Form.Show()
    End Sub

    Default Public ReadOnly Property Item(ByVal name As String) As Control
        Get
            Return Form.Controls.Find(name, True)(0)
        End Get
    End Property

    Public Sub Choose(ByVal name As String)
        CType(Item(name), RadioButton).Checked = True
    End Sub

    ''' <summary>Clicks Execute and returns the commands that the instrument got, in order.</summary>
    Public Function Execute() As String()
        Dim output As New IO.StringWriter
        Dim standardOutput As IO.TextWriter = Console.Out
        Dim timer As New Timer With {.Interval = 20}
        AddHandler timer.Tick, AddressOf CloseMessageBoxes
        Console.SetOut(output)
        timer.Start()
        Try
            CType(Item("RunProg"), Button).PerformClick()
        Finally
            timer.Dispose()
            Console.SetOut(standardOutput)
        End Try
        Return output.ToString().Split(ChrW(10)).Where(Function(line) line.StartsWith("-> ")).Select(Function(line) line.Substring(3).TrimEnd()).ToArray()
    End Function

    Private Sub CloseMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each box As Form In Application.OpenForms.OfType(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
            Messages.Add(CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
            box.Close()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
        Application.DoEvents()
    End Sub

End Class
