''' <summary>
''' Holds shared constants: placeholder text for a new entry, data file names, the registry subkey
''' and value names used by mdlRegistry, grid column indexes and about-box text, plus one writable
''' root path.
''' </summary>
Module mdlCnst

    Public Const NEW_TXTDOING_STR As String = "新規内容を入力"

    ''' <summary>
    ''' Each file name begins with a backslash, so it can be appended directly to a folder path that
    ''' has no trailing separator.
    ''' </summary>
    Public Const DBFILENAME As String = "\DoingLog.sdf"
    Public Const ARCFILENAME As String = "\DoingLog_archive.txt"
    Public Const TXTFILENAME As String = "\DoingLog.txt"

    Public Const REG_SUBKEY As String = "Software\Melsatec-soft\DoingLog"
    Public Const REG_ENTRY_PATH As String = "Path"

    Public Const APP_SUBFOLDERNAME As String = "\DoingLog"
    ''' <summary>
    ''' Unlike the rest, this is a variable; nothing here assigns it, so it is Nothing until
    ''' assigned.
    ''' </summary>
    Public APP_ROOT_PATH As String

    Public Const REG_ENTRY_TOP As String = "Top"
    Public Const REG_ENTRY_LEFT As String = "Left"
    Public Const REG_ENTRY_WIDTH As String = "Width"
    Public Const REG_ENTRY_HEIGHT As String = "Height"
    Public Const REG_ENTRY_DATETIME_WIDTH As String = "DateTime_Width"
    Public Const REG_ENTRY_DOING_WIDTH As String = "Doing_Width"
    Public Const REG_ENTRY_MEMO_WIDTH As String = "Memo_Width"

    Public Const COLUMN_DATETIME As Integer = 0
    Public Const COLUMN_DOING As Integer = 1
    Public Const COLUMN_MEMO As Integer = 2

    Public Const ABOUT_PRODUCTNAME As String = "DoingLog version 1.2.0.0"
    Public Const ABOUT_COMPANY As String = "2007  melsatec-soft"

    Public Const MELSATEC_URL As String = "http://www.melsatec-soft.example/japan/"
    Public Const SUPPORT_URL As String = "http://www.melsatec-soft.example/japan/pubwiki.cgi?DoingLog"

End Module
