''' <summary>
''' Reads and writes single key values in INI files through the Win32 ANSI profile functions. GetIni
''' gives GetPrivateProfileStringA a 2048-space string as its buffer and trims the result at the
''' first null character; PutIni passes its arguments straight to WritePrivateProfileStringA.
''' </summary>
Module INICntrol

    'iniファイルからデータ取得
    Public Declare Function GetPrivateProfileString Lib "KERNEL32.DLL" _
    Alias "GetPrivateProfileStringA" (ByVal lpAppName As String, _
    ByVal lpKeyName As String, _
    ByVal lpDefault As String, _
    ByVal lpReturnedString As String, _
    ByVal nSize As Integer, _
    ByVal lpFileName As String) As Integer

    'iniファイルにデータ保存
    Public Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" Alias "WritePrivateProfileStringA" (ByVal lpAppName As String, _
                                                                                                        ByVal lpKeyName As String, _
                                                                                                        ByVal lpString As String, _
                                                                                                        ByVal lpFileName As String) As Integer


    Public Function GetIni(ByVal ApName As String, _
                     ByVal KeyName As String, _
                     ByVal Defaults As String, _
                     ByVal Filename As String) As String

        Dim ret As String = Space(2048)
        GetPrivateProfileString(ApName, KeyName, Defaults, ret, Len(ret), Filename) '設定値の取得
        ' The API null-terminates what it copies and cuts values that do not fit the buffer, so
        ' for a value abc InStr returns 4 and Left keeps the three characters before the null.
        Return Left(ret, InStr(ret, vbNullChar) - 1)

    End Function


    Public Sub PutIni(ByVal ApName As String, _
                      ByVal KeyName As String, _
                      ByVal Param As String, _
                      ByVal Filename As String)
        WritePrivateProfileString(ApName, KeyName, Param, Filename)  '設定の保存
    End Sub

End Module
