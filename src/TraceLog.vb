' Appends one timestamped, comma-separated line, followed by the exception text when one is given,
' to a daily Shift-JIS file in a Log folder under the application base directory, creating the
' folder if needed. Every exception inside is caught, so a logging failure never reaches the
' caller.
Imports System
Imports System.IO
Imports System.Text

Module TraceLog


    Sub WriteTraceLog(ByVal msg As String, Optional ByVal ex As System.Exception = Nothing)

        Try

            Dim logtime As DateTime = Now()
            Dim LogDir As String = ""
            Dim LogFile As String = ""

            'logディレクトリの設定
            LogDir = System.AppDomain.CurrentDomain.BaseDirectory & "Log"
            'ディレクトリが存在しないときは作成
            IO.Directory.CreateDirectory(LogDir)
            '                        AUTOイベントCD　　 日付                       
            If Define.G_Event <> "" Then
                ' With G_Event A1 on 5 March the name is ReadLog_A1_0305.log; only month and day
                ' are used, so the same date a year later appends to the same file.
                LogFile = LogDir & "\ReadLog_" & Define.G_Event & "_" & logtime.ToString("MMdd") & ".log"
            Else
                LogFile = LogDir & "\ReadLog" & logtime.ToString("MMdd") & ".log"
            End If

            Debug.Print(LogFile)

            Dim logData As String = logtime.ToString("yyyy/MM/dd HH:mm:ss") & "," & msg

            If Not ex Is Nothing Then
                logData = logData & vbCrLf & ex.ToString
            End If

            Dim sw As StreamWriter = Nothing

            Try

                sw = New StreamWriter(LogFile, True, Encoding.GetEncoding("Shift-JIS"))

                sw.WriteLine(logData)

            Catch ex2 As Exception

                Debug.Print("Log Error " & ex2.Message)

            Finally

                If Not sw Is Nothing Then
                    sw.Close()
                End If

            End Try

        Catch ex3 As Exception
            '未処理
        End Try

    End Sub

End Module
