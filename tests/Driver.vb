Imports System.Text

''' <summary>
''' Starts frmMain as the program does, on a temporary data folder, answers its message boxes as
''' a user would, and reads the log where the user would find it.
''' </summary>
Friend Module Driver

    Public ReadOnly ShiftJis As Encoding = Encoding.GetEncoding("Shift-JIS")

    ''' <summary>How the next message boxes are answered, and the captions of those answered.</summary>
    Public Answer As DialogResult = DialogResult.OK
    Public ReadOnly Shown As New List(Of String)
    Private WithEvents Answerer As Timer
    ''' <summary>Exceptions that left the program's event handlers.</summary>
    Private ReadOnly Failures As New List(Of Exception)

    ''' <summary>Points the registry's "Path" at a new folder and gives the data folder below it.</summary>
    Public Function NewDataFolder() As String
        Dim root = Path.Combine(Path.GetTempPath(), "DoingLog.Tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(root)
        setRegData(REG_ENTRY_PATH, root)
        Return Path.Combine(root, "DoingLog")
    End Function

    ''' <summary>Shows the main window and waits for its first activation to fill the combo.</summary>
    Public Function Start() As frmMain
        Dim form = DoingLog.My.MyProject.Forms.frmMain
        Shown.Clear()
        Answer = DialogResult.OK
        Failures.Clear()
        RemoveHandler Application.ThreadException, AddressOf Failed
        AddHandler Application.ThreadException, AddressOf Failed
        Answerer = New Timer With {.Interval = 100}
        Answerer.Start()
        form.Show()
        WaitFor(Function() form.cmbDoing.Items.Count > 0 OrElse form.IsDisposed)
        Return form
    End Function

    Public Sub Finish(ByVal form As frmMain)
        If Not form.IsDisposed Then form.Close()
        Answerer.Dispose()
        Assert.Empty(Failures)
    End Sub

    Private Sub Failed(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        Failures.Add(e.Exception)
    End Sub

    Public Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim limit = Now.AddSeconds(20)
        Do Until condition()
            If Now > limit Then Throw New TimeoutException()
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Private Sub Answerer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Answerer.Tick
        For Each box As Form In New ArrayList(Application.OpenForms)
            If box.GetType().Name = "MessageBoxForm" Then
                Shown.Add(box.Text)
                box.DialogResult = Answer
            End If
        Next
    End Sub

    Private Function Execute(ByVal folder As String, ByVal sql As String, ByVal ParamArray values() As Object) As SqlCeCommand
        Dim cn As New SqlCeConnection("Data Source = " & folder & "\DoingLog.sdf")
        cn.Open()
        Dim cmd As New SqlCeCommand(sql, cn)
        For i As Integer = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return cmd
    End Function

    ''' <summary>Adds a row to the database as the program stores it.</summary>
    Public Sub AddRow(ByVal folder As String, ByVal time As DateTime, ByVal doing As String, Optional ByVal memo As String = "")
        Execute(folder, "INSERT INTO DoingLogs (DateTime, Doing, Memo) VALUES (@p0, @p1, @p2)",
                time.ToString("yyyy/MM/dd HH:mm:ss"), doing, memo).ExecuteNonQuery()
    End Sub

    ''' <summary>Every row, oldest first, as "yy/MM/dd HH:mm:ss|Doing|Memo".</summary>
    Public Function Rows(ByVal folder As String) As List(Of String)
        Dim reader = Execute(folder, "SELECT * FROM DoingLogs ORDER BY DateTime").ExecuteReader()
        Rows = New List(Of String)
        Do While reader.Read
            Rows.Add(Stamp(DateTime.Parse(reader("DateTime"))) & "|" & reader("Doing").ToString & "|" & reader("Memo").ToString)
        Loop
    End Function

    ''' <summary>The list's rows, top first, in the same form as Rows.</summary>
    Public Function Listed(ByVal form As frmMain) As List(Of String)
        Listed = New List(Of String)
        For Each item As ListViewItem In form.lvwDoingLog.Items
            Listed.Add(item.Text & "|" & item.SubItems(1).Text & "|" & item.SubItems(2).Text)
        Next
    End Function

    Public Function Stamp(ByVal time As DateTime) As String
        Return time.ToString("yy/MM/dd HH:mm:ss")
    End Function

End Module
