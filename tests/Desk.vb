''' <summary>
''' Writes the files the program reads beside the exe and drives an F_Operation, answering its
''' modal dialogs from a timer.
''' </summary>
Module Desk

    Public ReadOnly Folder As String = Common.GetExeAppPath()
    Public ReadOnly Card As String = Environment.GetEnvironmentVariable("FELICA_CARD")
    Public Const MemberIdm As String = "0123456789ABCDEF"

    Sub WriteConfig(ByVal nonMemberMode As String)
        File.WriteAllText(Path.Combine(Folder, "Config.ini"),
            "[SYSTEM]" & vbLf & "SOUNDFILE1=member.wav" & vbLf & "SOUNDFILE2=nonmember.wav" & vbLf &
            "NON_MEMBER_MODE=" & nonMemberMode & vbLf & "NOM_MENBER_MESSAGE=未登録です|受付へ" & vbLf &
            "DEFAULT_EVENT=EV1" & vbLf)
    End Sub

    Sub WriteMembers()
        File.WriteAllText(Path.Combine(Folder, "code.csv"),
            MemberIdm & ",山田太郎,総務部" & vbCrLf & "1000,佐藤花子,営業部" & vbCrLf)
    End Sub

    Function LogFile(ByVal eventName As String) As String
        Dim name As String = If(eventName = "", "ReadLog", "ReadLog_" & eventName & "_") & Now.ToString("MMdd") & ".log"
        Return Path.Combine(Folder, "Log", name)
    End Function

    Function LogLines(ByVal eventName As String) As String()
        If Not File.Exists(LogFile(eventName)) Then Return New String() {}
        Return File.ReadAllLines(LogFile(eventName), System.Text.Encoding.GetEncoding("Shift-JIS"))
    End Function

    ''' <summary>Runs act; every modal dialog that opens meanwhile is handed to reply, or closed with OK.</summary>
    Sub Answering(ByVal act As Action, Optional ByVal reply As Action(Of Form) = Nothing)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                    If reply Is Nothing Then f.DialogResult = DialogResult.OK Else reply(f)
                Next
            End Sub
        timer.Start()
        Try
            act()
        Finally
            timer.Dispose()
        End Try
    End Sub

    ''' <summary>Shows a new main form with a fresh member list and settings, past the trial notice.</summary>
    Function Open(Optional ByVal nonMemberMode As String = "0") As F_Operation
        WriteConfig(nonMemberMode)
        WriteMembers()
        File.Delete(Card)
        G_SaveID = ""
        Dim form As New F_Operation()
        Answering(Sub() form.Show())
        Return form
    End Function

    ''' <summary>Types an ID by hand and presses 手動登録.</summary>
    Sub Enter(ByVal form As F_Operation, ByVal id As String, Optional ByVal reply As Action(Of Form) = Nothing)
        form.TextBox_ID.Text = id
        Answering(Sub() form.Button_Barcode.PerformClick(), reply)
    End Sub

    ''' <summary>Pumps messages until done holds or the time is up.</summary>
    Function Until(ByVal done As Func(Of Boolean), Optional ByVal ms As Integer = 3000) As Boolean
        Dim limit As Date = Now.AddMilliseconds(ms)
        While Not done() AndAlso Now < limit
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return done()
    End Function

End Module
