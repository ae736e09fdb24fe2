' Keeps a log of activities in a SQL Server CE database file, one row per entry with a timestamp
' key, an activity text and a memo, and shows it in a list view newest first. Load restores the
' window layout and sets firstrun, and the first Activated event then prepares the folder and
' database, archives old rows, and fills the combo box and list view. Every query method shares
' the fields cn, cmd and sql, and CompactDataBase replaces cn and cmd, so code must always reach
' them through the fields. The list text in yy/MM/dd HH:mm:ss form is turned back into the row key
' for update and delete by putting "20" in front of it.
Imports System.Data.SqlServerCe

Public Class frmMain

#Region "定数/変数定義"
    ''' <summary>
    ''' Holds the statement text most recently built; each database method overwrites it before use.
    ''' </summary>
    Private sql As String
    ''' <summary>
    ''' A single command shared by all queries; each method sets its own CommandText, and statements
    ''' with parameters clear Parameters first so values from an earlier statement are not carried
    ''' over.
    ''' </summary>
    Private cmd As SqlCeCommand
    Private cn As SqlCeConnection
    ''' <summary>
    ''' Set only in Load, so the setup in Activated runs once even though Activated fires each time
    ''' the window regains focus.
    ''' </summary>
    Private firstrun As Boolean
    ''' <summary>
    ''' Activity text remembered across combo box changes; it is restored into txtNewDoing when the
    ''' new-entry item (index 0) is selected again.
    ''' </summary>
    Private tmpDoing As String = ""
#End Region

#Region "SubMain"
    Public Shared Sub Main()
        ' Uses the form's default instance as the application's main window.
        Application.Run(frmMain)
    End Sub
#End Region

#Region "常時"
    Private Sub timSecond_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timSecond.Tick
        refreshLblDateTime()
    End Sub
    ''' <summary>
    ''' Shows only hours and minutes, so each timer tick simply rewrites the label from the current
    ''' time.
    ''' </summary>
    Private Sub refreshLblDateTime()
        lblTime.Text = Now.ToString("HH時mm分")
    End Sub
#End Region

#Region "起動/終了時"
    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If firstrun Then
            firstrun = False

            'ルートパスの設定
            APP_ROOT_PATH = getRegData(REG_ENTRY_PATH, System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)) & APP_SUBFOLDERNAME
            ' A file with the folder's name would make CreateDirectory fail, so that case is
            ' reported and the program ends.
            If System.IO.File.Exists(APP_ROOT_PATH) Then
                MessageBox.Show(APP_ROOT_PATH & "という名前のファイルがあります", "フォルダ作成不能", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Application.Exit()
                Exit Sub
            End If
            If Not System.IO.Directory.Exists(APP_ROOT_PATH) Then
                Try
                    System.IO.Directory.CreateDirectory(APP_ROOT_PATH)
                Catch ex As Exception
                    MessageBox.Show(APP_ROOT_PATH & "を作成できませんでした", "フォルダ作成不能", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    Application.Exit()
                    Exit Sub
                End Try
            End If

            ' A SqlCeException on opening means, when the database file does not exist, that a new
            ' one is to be created with its table; a file that is there but cannot be opened is
            ' reported and the program ends.
            Try
                'DB接続・コマンド作成
                cn = New SqlCeConnection("Data Source = " & APP_ROOT_PATH & DBFILENAME)
                cn.Open()
                cmd = New SqlCeCommand("", cn)
                cmd.CommandType = CommandType.Text
            Catch connerror As SqlCeException
                If System.IO.File.Exists(APP_ROOT_PATH & DBFILENAME) Then
                    MessageBox.Show(APP_ROOT_PATH & DBFILENAME & "を開けませんでした", "DB接続不能", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    Application.Exit()
                    Exit Sub
                End If
                'DB初期定義
                Dim sqlce = New SqlCeEngine("Data Source = " & APP_ROOT_PATH & DBFILENAME)
                sqlce.CreateDatabase()
                sqlce.Dispose()
                'DB接続・コマンド作成
                cn = New SqlCeConnection("Data Source = " & APP_ROOT_PATH & DBFILENAME)
                cn.Open()
                cmd = New SqlCeCommand("", cn)
                cmd.CommandType = CommandType.Text
                'テーブル作成
                sql = "CREATE TABLE DoingLogs (DateTime datetime Primary Key NOT NULL, Doing nvarchar(40) NOT NULL, Memo nvarchar(80))"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                MessageBox.Show("新規DB" & Chr(13) & Chr(10) & APP_ROOT_PATH & DBFILENAME & Chr(13) & Chr(10) & "を作成しました", "新規DB作成", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                ' Repaints the form after the message box.
                Me.Refresh()
            End Try

            ' ChangeMonthCheck runs first because it deletes rows and may compact the database,
            ' which replaces cn and cmd; the lists are filled after it so they show only the rows
            ' that remain.
            ChangeMonthCheck()
            MakeCmbDoing()
            MakeLvwDoingLog()

            mnuUpdate.Enabled = False
            mnuDelete.Enabled = False
            ' MakeCmbDoing selects index 1 only when the table has rows, so index 0 here means
            ' there is nothing to export.
            If cmbDoing.SelectedIndex = 0 Then
                mnuTxtout.Enabled = False
            Else
                mnuTxtout.Enabled = True
            End If

        End If
    End Sub
    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'ウィンドウの位置を記録
        setRegData(REG_ENTRY_TOP, Me.Top)
        setRegData(REG_ENTRY_LEFT, Me.Left)
        setRegData(REG_ENTRY_WIDTH, Me.Width)
        setRegData(REG_ENTRY_HEIGHT, Me.Height)
        'カラム幅情報記録
        setRegData(REG_ENTRY_DATETIME_WIDTH, lvwDoingLog.Columns(COLUMN_DATETIME).Width)
        setRegData(REG_ENTRY_DOING_WIDTH, lvwDoingLog.Columns(COLUMN_DOING).Width)
        setRegData(REG_ENTRY_MEMO_WIDTH, lvwDoingLog.Columns(COLUMN_MEMO).Width)

        'DBclose
        If cn IsNot Nothing Then cn.Close()
    End Sub
    ''' <summary>
    ''' Runs before the first Activated event and passes each current size and position as the
    ''' second argument to getRegData.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'current time
        refreshLblDateTime()

        'ウィンドウの位置を復元
        Top = getRegData(REG_ENTRY_TOP, Top)
        Left = getRegData(REG_ENTRY_LEFT, Left)
        Width = getRegData(REG_ENTRY_WIDTH, Width)
        Height = getRegData(REG_ENTRY_HEIGHT, Height)
        'カラム幅情報復旧
        lvwDoingLog.Columns(COLUMN_DATETIME).Width = getRegData(REG_ENTRY_DATETIME_WIDTH, lvwDoingLog.Columns(COLUMN_DATETIME).Width)
        lvwDoingLog.Columns(COLUMN_DOING).Width = getRegData(REG_ENTRY_DOING_WIDTH, lvwDoingLog.Columns(COLUMN_DOING).Width)
        lvwDoingLog.Columns(COLUMN_MEMO).Width = getRegData(REG_ENTRY_MEMO_WIDTH, lvwDoingLog.Columns(COLUMN_MEMO).Width)

        firstrun = True
    End Sub
#End Region

#Region "DB操作系のSub"
    ''' <summary>
    ''' Moves older rows from the table to the archive text file and then compacts the database.
    ''' </summary>
    Private Sub ChangeMonthCheck()
        Dim lastmonth As DateTime
        Dim reader As SqlCeDataReader
        Dim sw As System.IO.StreamWriter


        '前月までのものをアーカイブ用テキストに書き込み
        lastmonth = DateTime.Parse(Now.AddMonths(-1).ToString("yyyy/MM/01 00:00:00")).AddSeconds(-1)
        sql = "SELECT * FROM DoingLogs WHERE DateTime < '" & lastmonth.ToString("yyyy/MM/dd HH:mm:ss") & "' ORDER BY DateTime"
        cmd.CommandText = sql
        reader = cmd.ExecuteReader()
        ' The archive file is touched only when at least one row matches; the Do...Loop While form
        ' writes the row that this Read has already fetched.
        If reader.Read Then
            'ファイル存在チェック
            Dim fileexist = System.IO.File.Exists(APP_ROOT_PATH & ARCFILENAME)
            sw = New System.IO.StreamWriter(APP_ROOT_PATH & ARCFILENAME, True, System.Text.Encoding.GetEncoding("Shift-JIS"))
            If fileexist = False Then
                sw.WriteLine("日付" & Chr(9) & "内容" & Chr(9) & "メモ")
            End If
            'データをtxtに出力
            Dim archivecnt As Integer = 0
            Do
                sw.WriteLine(DateTime.Parse(reader("DateTime")).ToString("yy/MM/dd HH:mm:ss") & Chr(9) & reader("Doing").ToString & Chr(9) & reader("Memo").ToString)
                archivecnt += 1
            Loop While reader.Read
            sw.Close()

            '前月までのsqlデータを削除
            sql = "DELETE FROM DoingLogs WHERE DateTime < '" & lastmonth.ToString("yyyy/MM/dd HH:mm:ss") & "'"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Compaction closes and reopens the connection, so cmd afterwards is a new command
            ' object.
            CompactDataBase()
            MessageBox.Show(APP_ROOT_PATH & ARCFILENAME & " に" & Chr(13) & Chr(10) & _
                            archivecnt.ToString & "件のログを移行しました", "過去ログアーカイブ", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
        End If
        reader.Close()
    End Sub
    ''' <summary>
    ''' The list is filled newest first, which matches RegisterLog putting each new entry at index
    ''' 0.
    ''' </summary>
    Private Sub MakeLvwDoingLog()
        'リスト生成
        sql = "SELECT * FROM DoingLogs ORDER BY DateTime DESC"
        cmd.CommandText = sql
        Dim reader As SqlCeDataReader = cmd.ExecuteReader()
        lvwDoingLog.BeginUpdate()
        lvwDoingLog.Items.Clear()
        Do While reader.Read
            Dim lvw = New ListViewItem
            ' The two-digit-year text is what update and delete later turn back into the key.
            lvw.Text = DateTime.Parse(reader("DateTime")).ToString("yy/MM/dd HH:mm:ss")
            lvw.SubItems.Add(reader("Doing").ToString)
            lvw.SubItems.Add(reader("Memo").ToString)
            lvwDoingLog.Items.Add(lvw)
        Loop
        lvwDoingLog.EndUpdate()
        reader.Close()
    End Sub
    ''' <summary>
    ''' Index 0 is a fixed item that stands for entering a new activity; the rows after it are the
    ''' distinct activities, most used first and then by text.
    ''' </summary>
    Private Sub MakeCmbDoing()
        'リスト生成
        cmbDoing.Items.Clear()
        cmbDoing.Items.Add("(↓新規内容)")
        sql = "SELECT Doing, COUNT(*) as Cnt FROM DoingLogs GROUP BY Doing ORDER BY Cnt DESC, Doing"
        cmd.CommandText = sql
        Dim reader As SqlCeDataReader = cmd.ExecuteReader()
        cmbDoing.BeginUpdate()
        Dim cnt As Integer = 0
        Do While reader.Read
            cmbDoing.Items.Add(reader("Doing").ToString)
            cnt += 1
        Loop
        reader.Close()
        ' Setting SelectedIndex raises cmbDoing_SelectedIndexChanged; when rows exist, the most
        ' used activity is selected and copied into tmpDoing.
        If cnt > 0 Then
            cmbDoing.SelectedIndex = 1
        Else
            cmbDoing.SelectedIndex = 0
        End If
        cmbDoing.EndUpdate()
    End Sub

    Private Sub RegisterLog()
        Dim doing As String
        If cmbDoing.SelectedIndex = 0 Then
            doing = txtNewDoing.Text
        Else
            doing = cmbDoing.Text
        End If
        ' NEW_TXTDOING_STR is the text that txtNewDoing shows while disabled, so it counts as no
        ' input.
        If doing = "" Or doing = NEW_TXTDOING_STR Then
            MessageBox.Show("内容が入力されていません", "内容未入力", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' The key has one-second precision, since it is written with the yyyy/MM/dd HH:mm:ss
        ' format.
        Dim DateTimePK As DateTime = Now
        Dim lvw As ListViewItem
        Dim retrycnt As Integer = 0
' Retry target: the statement is built again with the current DateTimePK, while the activity and
' memo are passed as parameters.
W:
        'insert命令生成
        sql = "INSERT INTO DoingLogs (DateTime, Doing, Memo) VALUES ('" & _
                DateTimePK.ToString("yyyy/MM/dd HH:mm:ss") & "', "
        cmd.Parameters.Clear()
        If cmbDoing.SelectedIndex = 0 Then
            sql &= "@Doing, @Memo)"
            cmd.Parameters.AddWithValue("@Doing", txtNewDoing.Text)
            tmpDoing = txtNewDoing.Text
        Else
            sql &= "@Doing, @Memo)"
            cmd.Parameters.AddWithValue("@Doing", cmbDoing.Text)
            tmpDoing = cmbDoing.Text
        End If
        cmd.Parameters.AddWithValue("@Memo", txtMemo.Text)

        cmd.CommandText = sql
        ' Any error from ExecuteNonQuery jumps to E, which handles it as a duplicate key.
        On Error GoTo E
        Err.Clear()

        cmd.ExecuteNonQuery()

        On Error GoTo 0
        cmd.Parameters.Clear()
        lvw = New ListViewItem
        ' Uses DateTimePK rather than Now, so after a retry the list shows the time that was
        ' actually stored.
        lvw.Text = DateTimePK.ToString("yy/MM/dd HH:mm:ss")
        lvw.SubItems.Add(tmpDoing)
        lvw.SubItems.Add(txtMemo.Text)
        lvwDoingLog.Items.Insert(0, lvw)
        txtMemo.Text = ""
        ' The combo box is rebuilt so the use counts include the new row; this selects index 1
        ' again.
        MakeCmbDoing()
        mnuTxtout.Enabled = True
        Exit Sub
E:
        '重複キー制約に対する回避
        retrycnt += 1
        If retrycnt > 10 Then
            Err.Raise(513, , "データベースの書き込みリトライ回数を超過しました")
            Application.Exit()
            Exit Sub
        End If
        DateTimePK = DateTimePK.AddSeconds(1)
        ' Clears the error state and goes back to W with the time one second later.
        Resume W
    End Sub
#End Region

#Region "MenuEvent"
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Writes every row, oldest first, to TXTFILENAME; the file is overwritten and always starts
    ''' with a header line.
    ''' </summary>
    Private Sub mnuTxtout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTxtout.Click

        sql = "SELECT * FROM DoingLogs ORDER BY DateTime"
        cmd.CommandText = sql
        Dim reader As SqlCeDataReader = cmd.ExecuteReader()
        If reader.Read Then
            Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(APP_ROOT_PATH & TXTFILENAME, False, System.Text.Encoding.GetEncoding("Shift-JIS"))
            sw.WriteLine("日付" & Chr(9) & "内容" & Chr(9) & "メモ")
            Dim txtoutcnt As Integer = 0
            Do
                sw.WriteLine(DateTime.Parse(reader("DateTime")).ToString("yy/MM/dd HH:mm:ss") & Chr(9) & reader("Doing").ToString & Chr(9) & reader("Memo").ToString)
                txtoutcnt += 1
            Loop While reader.Read
            sw.Close()
            MessageBox.Show(APP_ROOT_PATH & TXTFILENAME & " に" & Chr(13) & Chr(10) & txtoutcnt.ToString & "件のログを出力しました", "テキスト出力", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
        Else
            MessageBox.Show("出力すべきログがありません", "テキスト出力", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
        End If
        reader.Close()

    End Sub
    ''' <summary>
    ''' A single selection shows its time and activity in the confirmation; more than one selection
    ''' gets a general warning.
    ''' </summary>
    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        If lvwDoingLog.SelectedIndices.Count = 1 Then
            If MessageBox.Show(lvwDoingLog.Items.Item(lvwDoingLog.SelectedIndices.Item(0)).Text & " の" & Chr(13) & Chr(10) & _
                               """" & lvwDoingLog.Items.Item(lvwDoingLog.SelectedIndices.Item(0)).SubItems(COLUMN_DOING).Text & """ を" & Chr(13) & Chr(10) & _
                               "削除してよろしいですか?", _
                               "削除確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Cancel Then
                Exit Sub
            End If
        Else
            If MessageBox.Show("選択された複数の内容を削除してよろしいですか?", _
                               "削除確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        lvwDoingLog.BeginUpdate()
        ' Each removal moves later list items up by one: with indices 2 and 5 selected, the second
        ' pass reads and removes index 5 - 1 = 4.
        Dim dltskew As Integer = 0
        Dim i As Integer
        For Each i In lvwDoingLog.SelectedIndices
            ' Putting "20" in front turns the list's yy/MM/dd HH:mm:ss text into a four-digit-year
            ' key, which is valid for years 2000 to 2099.
            sql = "DELETE FROM DoingLogs WHERE DateTime = '20" & lvwDoingLog.Items.Item(i - dltskew).Text & "'"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            lvwDoingLog.Items.RemoveAt(i - dltskew)
            dltskew += 1
        Next
        lvwDoingLog.EndUpdate()
        'cmbDoingに内容復帰
        MakeCmbDoing()
        tmpDoing = ""
        txtMemo.Text = ""

    End Sub
    Private Sub cmbDoing_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDoing.SelectedIndexChanged
        ' Index 0 enables free entry and restores the remembered text; any other index remembers
        ' the chosen activity and shows the placeholder text.
        If cmbDoing.SelectedIndex = 0 Then
            txtNewDoing.Enabled = True
            txtNewDoing.Text = tmpDoing
            txtNewDoing.Focus()
        Else
            tmpDoing = cmbDoing.Text
            txtNewDoing.Enabled = False
            txtNewDoing.Text = NEW_TXTDOING_STR
        End If
    End Sub
    Private Sub mnuNewReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewReg.Click
        RegisterLog()
    End Sub
    ''' <summary>
    ''' Applies the current activity and memo to every selected row, in both the database and the
    ''' list; only a multiple selection asks for confirmation.
    ''' </summary>
    Private Sub mnuUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUpdate.Click
        If lvwDoingLog.SelectedIndices.Count > 1 Then
            If MessageBox.Show("選択された複数の内容を訂正してよろしいですか?", _
                               "訂正確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = DialogResult.Cancel Then
                Exit Sub
            End If
        End If
        Dim tbuf As String
        lvwDoingLog.BeginUpdate()
        Dim i As Integer
        For Each i In lvwDoingLog.SelectedIndices
            sql = "UPDATE DoingLogs SET "
            cmd.Parameters.Clear()
            If cmbDoing.SelectedIndex = 0 Then
                sql &= "Doing = @Doing, " & _
                        "Memo = @Memo "
                cmd.Parameters.AddWithValue("@Doing", txtNewDoing.Text)
                lvwDoingLog.Items.Item(i).SubItems(COLUMN_DOING).Text = txtNewDoing.Text
            Else
                sql &= "Doing = @Doing, " & _
                        "Memo = @Memo "
                cmd.Parameters.AddWithValue("@Doing", cmbDoing.Text)
                lvwDoingLog.Items.Item(i).SubItems(COLUMN_DOING).Text = cmbDoing.Text
            End If
            cmd.Parameters.AddWithValue("@Memo", txtMemo.Text)
            lvwDoingLog.Items.Item(i).SubItems(COLUMN_MEMO).Text = txtMemo.Text
            ' The key comes from the list text, with "20" put in front as in delete.
            sql &= "WHERE DateTime = '20" & lvwDoingLog.Items.Item(i).Text & "'"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
        Next
        lvwDoingLog.EndUpdate()
        '一応全選択された訂正で
        If cmbDoing.SelectedIndex = 0 Then
            tbuf = txtNewDoing.Text
        Else
            tbuf = cmbDoing.Text
        End If
        MakeCmbDoing()
        tmpDoing = tbuf

    End Sub
    Private Sub lvwDoingLog_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwDoingLog.SelectedIndexChanged
        ' The first selected item fills the input controls, and tmpDoing keeps its activity for
        ' later switches to index 0.
        If lvwDoingLog.SelectedIndices.Count > 0 Then
            mnuUpdate.Enabled = True
            mnuDelete.Enabled = True
            cmbDoing.Text = lvwDoingLog.Items.Item(lvwDoingLog.SelectedIndices.Item(0)).SubItems(COLUMN_DOING).Text
            tmpDoing = lvwDoingLog.Items.Item(lvwDoingLog.SelectedIndices.Item(0)).SubItems(COLUMN_DOING).Text
            txtMemo.Text = lvwDoingLog.Items.Item(lvwDoingLog.SelectedIndices.Item(0)).SubItems(COLUMN_MEMO).Text
        Else
            mnuUpdate.Enabled = False
            mnuDelete.Enabled = False
            tmpDoing = ""
        End If
    End Sub
    Private Sub btnNewReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewReg.Click
        RegisterLog()
    End Sub
    Private Sub mnuCompact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCompact.Click
        CompactDataBase()
    End Sub
    ''' <summary>
    ''' The connection is closed first, so that the engine can read the file and the original can
    ''' then be deleted.
    ''' </summary>
    Private Sub CompactDataBase()
        'DB設定開放
        cn.Close()
        Dim tmpfilename As String
        Dim std As String
        std = APP_ROOT_PATH & DBFILENAME
        tmpfilename = APP_ROOT_PATH & DBFILENAME & ".tmp"
        Dim sqlce = New SqlCeEngine("Data Source = " & std)
        'DB最適化
        sqlce.Compact("Data Source = " & tmpfilename)
        sqlce.Dispose()
        'DB置き換え
        System.IO.File.Delete(std)
        System.IO.File.Move(tmpfilename, std)

        'DB接続・コマンド作成
        cn = New SqlCeConnection("Data Source = " & std)
        cn.Open()
        cmd = New SqlCeCommand("", cn)
        cmd.CommandType = CommandType.Text
    End Sub
    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        frmAbout.ShowDialog()
    End Sub
#End Region

#Region "TextBoxEvent"
    Private Sub txtNewDoing_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNewDoing.GotFocus
        ' Selecting all on focus lets typing replace the previous text.
        txtNewDoing.SelectAll()
    End Sub
    Private Sub txtNewDoing_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNewDoing.KeyPress
        ' Enter is swallowed so the single-line entry cannot take a line break from the keyboard.
        If e.KeyChar = Chr(13) Then e.Handled = True
    End Sub
    Private Sub txtNewDoing_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNewDoing.TextChanged
        ' Carriage returns and line feeds that arrive by other means, such as pasting, are
        ' removed.
        txtNewDoing.Text = txtNewDoing.Text.Replace(Chr(13), "")
        txtNewDoing.Text = txtNewDoing.Text.Replace(Chr(10), "")
    End Sub

    ''' <summary>
    ''' Same focus, key and text handling as txtNewDoing, applied to the memo.
    ''' </summary>
    Private Sub txtMemo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMemo.GotFocus
        txtMemo.SelectAll()
    End Sub
    Private Sub txtMemo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMemo.KeyPress
        If e.KeyChar = Chr(13) Then e.Handled = True
    End Sub
    Private Sub txtMemo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMemo.TextChanged
        txtMemo.Text = txtMemo.Text.Replace(Chr(13), "")
        txtMemo.Text = txtMemo.Text.Replace(Chr(10), "")
    End Sub
#End Region

End Class
