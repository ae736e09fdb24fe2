' Reads and writes per-user settings under one HKEY_CURRENT_USER subkey, creating the subkey on
' first use. A missing value makes getRegData return the caller's default and store it at once
' through setRegData.
Imports Microsoft.Win32

Module mdlRegistry

    ''' <summary>
    ''' レジストリよりデータを取得する
    ''' </summary>
    Public Function getRegData(ByVal entry As String, ByVal defaultvalue As Object) As Object

        Dim result As Object
        Dim objKey As RegistryKey

        objKey = Registry.CurrentUser
        objKey = objKey.OpenSubKey(REG_SUBKEY, True)

        ' A missing subkey is created, closed and reopened writable, so the code below always has
        ' a key to use.
        If objKey Is Nothing Then

            objKey = Registry.CurrentUser
            objKey = objKey.CreateSubKey(REG_SUBKEY)
            objKey.Close()

            objKey = Registry.CurrentUser
            objKey = objKey.OpenSubKey(REG_SUBKEY, True)

        End If

        result = objKey.GetValue(entry)
        ' For example, a first getRegData(REG_ENTRY_TOP, 100) finds no value, returns 100 and
        ' stores it as a DWord.
        If result Is Nothing Then
            result = defaultvalue
            setRegData(entry, result)
        End If
        objKey.Close()
        getRegData = result

    End Function

    ''' <summary>
    ''' レジストリにデータを格納する
    ''' </summary>
    Public Sub setRegData(ByVal entry As String, ByVal value As Object)

        Dim objKey As RegistryKey
        objKey = Registry.CurrentUser
        objKey = objKey.OpenSubKey(REG_SUBKEY, True)

        If objKey Is Nothing Then
            objKey = Registry.CurrentUser
            objKey = objKey.CreateSubKey(REG_SUBKEY)
            objKey.Close()

            objKey = Registry.CurrentUser
            objKey = objKey.OpenSubKey(REG_SUBKEY, True)
        End If

        ' Path is stored as a string and the seven layout entries as DWords; any other entry name
        ' matches no case and nothing is written.
        Select Case entry
            Case REG_ENTRY_PATH
                objKey.SetValue(entry, value, RegistryValueKind.String)
            Case REG_ENTRY_TOP, REG_ENTRY_LEFT, REG_ENTRY_WIDTH, REG_ENTRY_HEIGHT, _
                REG_ENTRY_DATETIME_WIDTH, REG_ENTRY_DOING_WIDTH, REG_ENTRY_MEMO_WIDTH
                objKey.SetValue(entry, value, RegistryValueKind.DWord)
        End Select

        objKey.Close()

    End Sub

End Module
