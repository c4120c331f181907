''' <summary>
''' Checks the shared helpers against files written beside the exe: settings loaded into the G_
''' globals, the member list in code.csv, the license check and the trace log. Each test writes the
''' files it needs first, since all tests share Folder and the globals.
''' </summary>
Public Class CommonTests

    <Fact>
    Sub SettingsComeFromConfigIni()
        WriteConfig("1")
        Dim form As New F_Operation()
        form.InitialDataGet()
        Assert.Equal("member.wav", G_Sound)
        Assert.Equal("nonmember.wav", G_Sound2)
        Assert.Equal("1", G_NON_MEMBER_MODE)
        Assert.Equal("未登録です" & vbNewLine & "受付へ", G_NOM_MENBER_MESSAGE)
        Assert.Equal("EV1", G_Event)

        ' Without DEFAULT_EVENT, reloading must empty G_Event rather than keep EV1.
        File.WriteAllText(Path.Combine(Folder, "Config.ini"), "[SYSTEM]" & vbLf & "SOUNDFILE1=member.wav" & vbLf)
        form.InitialDataGet()
        Assert.Equal("", G_Event)
        form.Dispose()
    End Sub

    <Fact>
    Sub MemberListIsReadAndSearched()
        WriteMembers()
        Assert.True(Common.GetMember())
        ' "1000" is the second row WriteMembers writes, so SearchMember returns 2 while
        ' G_MemberArray holds it at index 1; an unknown ID gives 0.
        Assert.Equal(2, Common.SearchMember("1000"))
        Assert.Equal("佐藤花子", G_MemberArray(1).Name)
        Assert.Equal(0, Common.SearchMember("9999"))

        ' A row with only two fields makes GetMember fail.
        File.WriteAllText(Path.Combine(Folder, "code.csv"), "1000,佐藤花子" & vbCrLf)
        Assert.False(Common.GetMember())
    End Sub

    <Fact>
    Sub WithoutTheKeyTheProgramIsOnTrial()
        File.Delete(Path.Combine(Folder, "License.txt"))
        Assert.True(Common.CheckLicense() < 0)
        Assert.False(G_License)

        File.WriteAllText(Path.Combine(Folder, "License.txt"), "NOT-A-KEY" & vbCrLf)
        Assert.Equal(-1, Common.CheckLicense())
        Assert.False(G_License)
    End Sub

    <Fact>
    Sub LogIsNamedByEventAndDayInShiftJis()
        For Each eventName As String In {"EV1", ""}
            G_Event = eventName
            File.Delete(LogFile(eventName))
            TraceLog.WriteTraceLog("1000,佐藤花子様,営業部")
            Dim bytes As Byte() = File.ReadAllBytes(LogFile(eventName))
            ' Decoding as Shift-JIS must give the line, while a UTF-8 decode must not contain the
            ' name.
            Assert.EndsWith(",1000,佐藤花子様,営業部", System.Text.Encoding.GetEncoding("Shift-JIS").GetString(bytes).TrimEnd())
            Assert.DoesNotContain("佐藤花子様", System.Text.Encoding.UTF8.GetString(bytes))
        Next
    End Sub

End Class
