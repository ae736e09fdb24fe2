Imports System.Drawing

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>One test a job of the main window, then the branches those jobs rest on.</summary>
Public Class JobTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own root folder and
    ''' registry "Path". The returned data folder below that root does not exist yet, which leaves
    ''' the program's first start to create it.
    ''' </summary>
    Private ReadOnly Folder As String = NewDataFolder()
    ''' <summary>
    ''' Now is cut to whole seconds by formatting and parsing, so Stamp of a seeded time matches the
    ''' text the database gives back. Going five minutes back keeps seeded rows older than any row
    ''' registered during the test.
    ''' </summary>
    Private ReadOnly Recent As DateTime = DateTime.Parse(Now.ToString("yyyy/MM/dd HH:mm:ss")).AddMinutes(-5)
    Private Form As frmMain

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Finish closes a window still open, stops the answering timer and fails the test if any
        ' exception escaped the program's handlers.
        If Form IsNot Nothing Then Finish(Form)
    End Sub

    ''' <summary>Creates the database with the program, then adds rows to it.</summary>
    Private Sub Seed(ByVal ParamArray doings() As String)
        ' A first start and finish lets the program create the data folder and an empty database
        ' before rows are written to it directly.
        Finish(Start())
        For i As Integer = 0 To doings.Length - 1
            ' Rows are one second apart in argument order, so the last argument is newest and sits
            ' at the top of the list. For example, Seed("a", "b") gives a at Recent with memo0 and
            ' b at Recent+1s with memo1.
            AddRow(Folder, Recent.AddSeconds(i), doings(i), "memo" & i)
        Next
    End Sub

    <Fact>
    Public Sub StartRestoresBoundsAndColumnWidthsAndShowsTheClock()
        setRegData(REG_ENTRY_WIDTH, 300)
        setRegData(REG_ENTRY_HEIGHT, 420)
        setRegData(REG_ENTRY_DATETIME_WIDTH, 111)
        setRegData(REG_ENTRY_DOING_WIDTH, 122)
        setRegData(REG_ENTRY_MEMO_WIDTH, 133)
        Form = Start()
        Assert.Equal(New Size(300, 420), Form.Size)
        Assert.Equal({111, 122, 133}, From c As ColumnHeader In Form.lvwDoingLog.Columns Select c.Width)
        ' The clock label holds a two-digit hour and minute, each followed by a fixed character.
        Assert.Matches("^\d\d時\d\d分$", Form.lblTime.Text)
    End Sub

    <Fact>
    Public Sub FirstActivationCreatesTheDatabaseAndFillsComboAndList()
        Form = Start()
        ' With no database, exactly one box is shown, under the creation caption.
        Assert.Equal({"新規DB作成"}, Shown)
        Assert.True(File.Exists(Folder & "/DoingLog.sdf"))
        Assert.Equal({"(↓新規内容)"}, Form.cmbDoing.Items.Cast(Of String))
        Assert.Empty(Form.lvwDoingLog.Items)
        ' Text export stays disabled while the log has no rows.
        Assert.False(Form.mnuTxtout.Enabled)
        Finish(Form)

        AddRow(Folder, Recent, "a")
        AddRow(Folder, Recent.AddSeconds(1), "b")
        AddRow(Folder, Recent.AddSeconds(2), "b")
        Form = Start()
        Assert.Empty(Shown)
        ' After the new-entry item, b, with two rows, comes before a, with one, and becomes the
        ' combo's text.
        Assert.Equal({"(↓新規内容)", "b", "a"}, Form.cmbDoing.Items.Cast(Of String))
        Assert.Equal("b", Form.cmbDoing.Text)
        ' The list runs newest first.
        Assert.Equal({Stamp(Recent.AddSeconds(2)), Stamp(Recent.AddSeconds(1)), Stamp(Recent)},
                     From item As ListViewItem In Form.lvwDoingLog.Items Select item.Text)
        Assert.True(Form.mnuTxtout.Enabled)
    End Sub

    <Fact>
    Public Sub AFolderOrDatabaseThatCannotBeUsedIsReportedAndTheProgramEnds()
        ' A plain file takes the data folder's name, so the folder cannot be created. The program
        ' reports this and closes itself, which is why the test waits for disposal rather than for
        ' the combo.
        File.WriteAllText(Folder, "")
        Form = Start()
        WaitFor(Function() Form.IsDisposed)
        Assert.Equal({"フォルダ作成不能"}, Shown)
        Assert.True(File.Exists(Folder))
        Finish(Form)

        ' A database file that is there but is not a database is kept, not created anew.
        Dim other = NewDataFolder()
        ' Here the data folder is made beforehand, so the program finds the folder and goes
        ' straight to the database file.
        Directory.CreateDirectory(other)
        File.WriteAllText(other & "/DoingLog.sdf", "not a database")
        Form = Start()
        WaitFor(Function() Form.IsDisposed)
        Assert.Equal({"DB接続不能"}, Shown)
        Assert.Equal("not a database", File.ReadAllText(other & "/DoingLog.sdf"))
    End Sub

    <Fact>
    Public Sub MonthlyArchiveMovesOldRowsToTheArchiveFileUnderOneHeader()
        Dim old = Now.AddMonths(-3)
        Seed("now")
        ' These two rows are inserted newer first, to show that the archive is written oldest
        ' first.
        AddRow(Folder, old.AddSeconds(1), "古い", "メモ")
        AddRow(Folder, old, "older")
        Form = Start()
        Assert.Equal({"過去ログアーカイブ"}, Shown)
        ' Only the seeded row is left, both in the database and in the list.
        Assert.Equal({Stamp(Recent) & "|now|memo0"}, Rows(Folder))
        Assert.Equal({Stamp(Recent) & "|now|memo0"}, Listed(Form))
        Finish(Form)

        ' The second start appends to the archive. The header appears once, rows are oldest first,
        ' and an empty memo leaves a trailing tab.
        AddRow(Folder, old.AddSeconds(2), "oldest")
        Form = Start()
        Assert.Equal({"日付" & vbTab & "内容" & vbTab & "メモ",
                      Stamp(old) & vbTab & "older" & vbTab,
                      Stamp(old.AddSeconds(1)) & vbTab & "古い" & vbTab & "メモ",
                      Stamp(old.AddSeconds(2)) & vbTab & "oldest" & vbTab},
                     File.ReadAllLines(Folder & "/DoingLog_archive.txt", ShiftJis))
    End Sub

    <Fact>
    Public Sub MonthlyArchiveWithNoOldRowsLeavesTheArchiveFileAlone()
        Seed("now")
        ' Midnight on the first of last month is not archived, so no box is shown and the existing
        ' archive text stays as it was.
        AddRow(Folder, DateTime.Parse(Now.AddMonths(-1).ToString("yyyy/MM/01 00:00:00")), "last month")
        File.WriteAllText(Folder & "/DoingLog_archive.txt", "kept")
        Form = Start()
        Assert.Empty(Shown)
        Assert.Equal(2, Rows(Folder).Count)
        Assert.Equal("kept", File.ReadAllText(Folder & "/DoingLog_archive.txt"))
    End Sub

    <Fact>
    Public Sub RegisterAddsTheNewEntryWithItsMemoAtTheTopOfTheList()
        Form = Start()
        Form.txtNewDoing.Text = "読書"
        Form.txtMemo.Text = "p.1" & vbCrLf & "p.2"
        Form.btnNewReg.PerformClick()
        ' Substring(18) drops the 17-character stamp and its "|", leaving entry and memo. The
        ' memo's line break is removed before storing.
        Assert.Equal("読書|p.1p.2", Listed(Form)(0).Substring(18))
        Assert.Equal({Listed(Form)(0)}, Rows(Folder))
        ' Registering clears the memo and adds the entry to the combo.
        Assert.Equal("", Form.txtMemo.Text)
        Assert.Equal({"(↓新規内容)", "読書"}, Form.cmbDoing.Items.Cast(Of String))

        ' The menu item registers as the button does; the memo is now empty.
        Form.mnuNewReg.PerformClick()
        Assert.Equal({"読書|p.1p.2", "読書|"}, From row In Rows(Folder) Select row.Substring(18))
    End Sub

    <Fact>
    Public Sub RegisterBranches()
        ' Seconds already taken move the new row on, one second at a time.
        Seed("coding")
        ' Six rows fill the seconds from taken to taken+5, so a registration made within them
        ' moves on to taken+6. Rows(...).Last confirms that it is the newest row stored.
        Dim taken = DateTime.Parse(Now.ToString("yyyy/MM/dd HH:mm:ss"))
        For i As Integer = 0 To 5
            AddRow(Folder, taken.AddSeconds(i), "taken")
        Next
        Form = Start()
        Form.cmbDoing.SelectedItem = "coding"
        Form.btnNewReg.PerformClick()
        Assert.Equal(Stamp(taken.AddSeconds(6)) & "|coding|", Listed(Form)(0))
        Assert.Equal(Listed(Form)(0), Rows(Folder).Last)

        ' The new-entry item with no text is refused.
        Form.cmbDoing.SelectedIndex = 0
        Form.txtNewDoing.Text = ""
        Form.btnNewReg.PerformClick()
        Assert.Equal({"内容未入力"}, Shown)
        ' One seeded row, six taken and one registered make 8; the refused attempt adds none.
        Assert.Equal(8, Rows(Folder).Count)

        ' An entry typed anew that is already in the log is counted with it in the combo.
        Form.txtNewDoing.Text = "coding"
        Form.btnNewReg.PerformClick()
        ' taken, with six rows, stays above coding, with three, though coding is newest. The
        ' retyped entry appears only once.
        Assert.Equal({"(↓新規内容)", "taken", "coding"}, Form.cmbDoing.Items.Cast(Of String))
        Assert.Equal(3, Rows(Folder).Where(Function(row) row.Contains("|coding|")).Count)
    End Sub

    <Fact>
    Public Sub SelectingRowsFillsTheInputsFromTheFirstAndEnablesCorrectAndDelete()
        Seed("a", "b")
        Form = Start()
        ' Correcting needs a selection.
        Assert.False(Form.mnuUpdate.Enabled)
        ' Items(1) is a, because the list is newest first.
        Form.lvwDoingLog.Items(1).Selected = True
        Assert.Equal("a", Form.cmbDoing.Text)
        Assert.Equal("memo0", Form.txtMemo.Text)
        Assert.True(Form.mnuUpdate.Enabled)
        Assert.True(Form.mnuDelete.Enabled)
    End Sub

    <Fact>
    Public Sub CorrectGivesEverySelectedRowTheEntryAndMemoAfterConfirmation()
        Seed("a", "b", "c")
        Form = Start()
        Form.lvwDoingLog.Items(0).Selected = True
        ' Items(0) is c and Items(2) is a. With index 0 chosen in the combo, txtNewDoing's text is
        ' the entry that is given.
        Form.lvwDoingLog.Items(2).Selected = True
        Form.cmbDoing.SelectedIndex = 0
        Form.txtNewDoing.Text = "fixed"
        Form.txtMemo.Text = "m"
        Form.mnuUpdate.PerformClick()
        Assert.Equal({"訂正確認"}, Shown)
        ' b keeps its entry and memo, and every row keeps its time.
        Dim expected = {Stamp(Recent) & "|fixed|m", Stamp(Recent.AddSeconds(1)) & "|b|memo1", Stamp(Recent.AddSeconds(2)) & "|fixed|m"}
        Assert.Equal(expected, Rows(Folder))
        Assert.Equal(expected.Reverse(), Listed(Form))
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedRowAfterConfirmation()
        Seed("a", "b")
        Form = Start()
        Form.lvwDoingLog.Items(0).Selected = True
        ' Items(0) is the newest row, b.
        Form.mnuDelete.PerformClick()
        Assert.Equal({"削除確認"}, Shown)
        Assert.Equal({Stamp(Recent) & "|a|memo0"}, Rows(Folder))
        Assert.Equal(Rows(Folder), Listed(Form))
    End Sub

    <Fact>
    Public Sub DeleteOfSeveralRowsIsKeptOnCancelAndDoneOnOK()
        Seed("a", "b", "c", "d")
        Form = Start()
        Form.lvwDoingLog.Items(0).Selected = True
        Form.lvwDoingLog.Items(2).Selected = True
        ' Cancel leaves every row in place; both attempts show the same confirmation caption.
        Answer = DialogResult.Cancel
        Form.mnuDelete.PerformClick()
        Assert.Equal(4, Rows(Folder).Count)
        Assert.Equal(4, Form.lvwDoingLog.Items.Count)

        Answer = DialogResult.OK
        Form.mnuDelete.PerformClick()
        Assert.Equal({"削除確認", "削除確認"}, Shown)
        ' d (Items(0)) and b (Items(2)) are removed.
        Dim expected = {Stamp(Recent) & "|a|memo0", Stamp(Recent.AddSeconds(2)) & "|c|memo2"}
        Assert.Equal(expected, Rows(Folder))
        Assert.Equal(expected.Reverse(), Listed(Form))
    End Sub

    <Fact>
    Public Sub TextExportWritesEveryRowOldestFirst()
        Seed("b", "あ")
        Form = Start()
        ' The export replaces an existing file rather than appending to it.
        File.WriteAllText(Folder & "/DoingLog.txt", "replaced")
        Form.mnuTxtout.PerformClick()
        Assert.Equal({"テキスト出力"}, Shown)
        ' The export is read as Shift-JIS, with the header first and rows oldest first.
        Assert.Equal({"日付" & vbTab & "内容" & vbTab & "メモ",
                      Stamp(Recent) & vbTab & "b" & vbTab & "memo0",
                      Stamp(Recent.AddSeconds(1)) & vbTab & "あ" & vbTab & "memo1"},
                     File.ReadAllLines(Folder & "/DoingLog.txt", ShiftJis))
    End Sub

    <Fact>
    Public Sub TextExportWithNoRowsWritesNothing()
        Seed("a")
        Form = Start()
        Form.lvwDoingLog.Items(0).Selected = True
        Form.mnuDelete.PerformClick()
        Form.mnuTxtout.PerformClick()
        Assert.Equal({"削除確認", "テキスト出力"}, Shown)
        ' With the only row deleted, the export still shows its box but writes no file.
        Assert.False(File.Exists(Folder & "/DoingLog.txt"))
    End Sub

    <Fact>
    Public Sub CompactRewritesTheDatabaseAndLoggingGoesOn()
        Seed("a")
        Form = Start()
        Form.mnuCompact.PerformClick()
        ' Compacting leaves no temporary copy behind, and registering afterwards works on the
        ' compacted database.
        Assert.False(File.Exists(Folder & "/DoingLog.sdf.tmp"))
        Form.txtMemo.Text = "after"
        Form.btnNewReg.PerformClick()
        Assert.Equal({"a|memo0", "a|after"}, From row In Rows(Folder) Select row.Substring(18))
    End Sub

    <Fact>
    Public Sub AboutTakesTheMainWindowsPlaceAndGivesItBack()
        Form = Start()
        Form.Size = New Size(310, 430)
        Dim seen As String = Nothing
        ' PerformClick blocks while About is shown modally; this timer still ticks through the
        ' modal message loop and acts from inside it.
        Dim watcher As New Timer With {.Interval = 100}
        AddHandler watcher.Tick,
            Sub()
                Dim about = Application.OpenForms.OfType(Of frmAbout).FirstOrDefault
                ' It waits until About is visible and the main window is hidden.
                If about Is Nothing OrElse Not about.Visible OrElse Form.Visible Then Exit Sub
                watcher.Stop()
                seen = about.Size.ToString & " " & about.lblProductName.Text & " " & about.lblCompany.Text
                about.Size = New Size(320, 440)
                about.OkButton.PerformClick()
            End Sub
        watcher.Start()
        Form.mnuAbout.PerformClick()
        watcher.Dispose()
        ' About opened at the main window's size, and its labels carry the product name and
        ' version.
        Assert.Equal(New Size(310, 430).ToString & " DoingLog version 1.2.0.0 2007  melsatec-soft", seen)
        Assert.True(Form.Visible)
        ' The main window is shown again at the size About had when it closed.
        Assert.Equal(New Size(320, 440), Form.Size)
    End Sub

    <Fact>
    Public Sub ExitSavesBoundsAndColumnWidths()
        Form = Start()
        Form.Bounds = New Rectangle(20, 30, 340, 450)
        Form.lvwDoingLog.Columns(1).Width = 77
        Form.mnuExit.PerformClick()
        Assert.True(Form.IsDisposed)
        ' Left and Top are compared with the form's own values, since the window manager may move
        ' the window. Here -1 is only returned for an entry that is missing.
        Assert.Equal({Form.Left, Form.Top, 340, 450, 77},
                     From entry In {REG_ENTRY_LEFT, REG_ENTRY_TOP, REG_ENTRY_WIDTH, REG_ENTRY_HEIGHT, REG_ENTRY_DOING_WIDTH}
                     Select CInt(getRegData(entry, -1)))
    End Sub

End Class
