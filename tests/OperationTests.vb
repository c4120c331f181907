''' <summary>
''' Drives a shown F_Operation through Desk's helpers and checks the count in Label1, the names
''' shown in TextBox1 and the EV1 log. Card reads use the file named by FELICA_CARD, which Open
''' deletes, so a test writes the IdM there before it reads.
''' </summary>
Public Class OperationTests

    ''' <summary>
    ''' Records every text TextBox1 takes while act runs, so a name shown and then replaced is still
    ''' caught.
    ''' </summary>
    Private Function Shown(ByVal form As F_Operation, ByVal act As Action) As List(Of String)
        Dim names As New List(Of String)
        AddHandler form.TextBox1.TextChanged, Sub() names.Add(form.TextBox1.Text)
        act()
        Return names
    End Function

    <Fact>
    Sub ProgramStartsAndStaysOpen()
        WriteConfig("0")
        ' WaitForExit returning False within five seconds means the program is still running; the
        ' test then kills it.
        Dim program As Process = Process.Start(New ProcessStartInfo("mono", "SafetyManagerLite.exe") With {.UseShellExecute = False, .WorkingDirectory = Folder})
        Assert.False(program.WaitForExit(5000))
        program.Kill()
    End Sub

    <Fact>
    Sub ManualRegistrationShowsLogsAndCountsOnce()
        Dim form As F_Operation = Open()
        File.Delete(LogFile("EV1"))
        Dim names As List(Of String) = Shown(form, Sub() Enter(form, "1000"))
        Assert.Contains("佐藤花子様", names)
        Assert.Equal("1", form.Label1.Text)
        Dim lines As String() = LogLines("EV1")
        Assert.Single(lines)
        Assert.Matches("^\d{4}/\d\d/\d\d \d\d:\d\d:\d\d,1000,佐藤花子様,営業部$", lines(0))

        ' Repeating the same ID and then an empty entry must leave both the count and the log
        ' unchanged.
        Enter(form, "1000")
        Enter(form, "")
        Assert.Equal("1", form.Label1.Text)
        Assert.Single(LogLines("EV1"))

        ' In mode "0" an unknown ID still counts and logs, with empty name and department fields.
        Enter(form, "9999")
        Assert.Equal("2", form.Label1.Text)
        Assert.EndsWith(",9999,,", LogLines("EV1").Last())
        form.Close()
    End Sub

    <Fact>
    Sub UnknownIdBringsUpTheNonMemberNotice()
        Dim form As F_Operation = Open("1")
        Dim message As String = Nothing
        Dim notice As Form = Nothing
        ' In mode "1" the reply reads the notice's text and presses its button; the notice must
        ' then be hidden and the count stay at 1.
        Enter(form, "9999",
              Sub(dialog)
                  notice = dialog
                  message = CType(dialog, NonMember).TextBox1.Text
                  CType(dialog, NonMember).Button1.PerformClick()
              End Sub)
        Assert.IsType(Of NonMember)(notice)
        Assert.Equal("未登録です" & vbNewLine & "受付へ", message)
        Assert.False(notice.Visible)
        Assert.Equal("1", form.Label1.Text)
        form.Close()
    End Sub

    <Fact>
    Sub ClearLetsTheSameIdCountAgain()
        Dim form As F_Operation = Open()
        Enter(form, "1000")
        ' Button3 clears the duplicate check, so the same ID counts a second time.
        form.Button3.PerformClick()
        Enter(form, "1000")
        Assert.Equal("2", form.Label1.Text)
        form.Close()
    End Sub

    <Fact>
    Sub CardOnTheReaderIsRegisteredUntilReadingStops()
        Dim form As F_Operation = Open()
        File.Delete(LogFile("EV1"))
        File.WriteAllText(Card, MemberIdm)
        Dim names As List(Of String) = Shown(form, Sub() form.Button_FelicaStart.PerformClick())
        Assert.False(form.Button_FelicaStart.Enabled)
        Assert.True(form.Button_FelicaStop.Enabled)
        ' Reading goes on while the test waits, so Until pumps messages until the count reaches 1
        ' or three seconds pass.
        Assert.True(Until(Function() form.Label1.Text = "1"))
        Assert.Contains("山田太郎様", names)
        Assert.EndsWith("," & MemberIdm & ",山田太郎様,総務部", LogLines("EV1").Single())

        form.Button_FelicaStop.PerformClick()
        Assert.True(form.Button_FelicaStart.Enabled)
        Assert.False(form.Button_FelicaStop.Enabled)
        form.Button3.PerformClick()
        ' Button3 clears the duplicate check while the card is still present, so any count above 1
        ' within a second would mean reading had not stopped.
        Assert.False(Until(Function() form.Label1.Text <> "1", 1000))
        form.Close()
    End Sub

    <Fact>
    Sub IdmReadFillsTheCardNumberWithoutCounting()
        Dim form As F_Operation = Open()
        File.WriteAllText(Card, MemberIdm)
        form.Button4.PerformClick()
        Assert.Equal(MemberIdm, form.TextBox_ID.Text)

        form.TextBox_ID.Text = ""
        form.FelicaIDmReadToolStripMenuItem.PerformClick()
        Assert.Equal(MemberIdm, form.TextBox_ID.Text)
        ' Reading the IdM fills TextBox_ID without counting it.
        Assert.Equal("0", form.Label1.Text)

        File.Delete(Card)
        ' With no card, Button4 empties TextBox_ID, which the menu read had just filled.
        form.Button4.PerformClick()
        Assert.Equal("", form.TextBox_ID.Text)
        form.Close()
    End Sub

    <Fact>
    Sub ExitAsksFirst()
        Dim form As F_Operation = Open()
        ' Cancelling the exit prompt keeps the form open; answering OK disposes it.
        Answering(Sub() form.Button2.PerformClick(), Sub(dialog) dialog.DialogResult = DialogResult.Cancel)
        Assert.True(form.Visible)
        Answering(Sub() form.Button2.PerformClick())
        Assert.True(form.IsDisposed)
    End Sub

End Class
