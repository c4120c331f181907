' Registers attendee IDs, read from typed or scanned barcode text or by polling a FeliCa card
' reader, against a loaded member list. Load reads Config.ini, checks the license and loads the
' members. Start opens the reader and runs Timer2, which polls every 300 ms. Both input paths drop
' a trailing check digit when G_CheckDigit is set, then call MainResist. MainResist shows the
' member's name, writes a trace line, plays a sound and counts reads in Label1. G_SaveID, shared
' with the Clear button, stops the same ID from being registered twice in a row.
Imports System
Imports System.IO
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Text.Encoding
Imports System.Diagnostics
Imports System.Threading

Public Class F_Operation


    '終了処理
    Private Sub F_Operation_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '停止
        Timer2.Stop()
        ' The timer stops before the reader closes, so no tick can poll a closed reader.
        Common.FeliCa_Close()
        Me.Button_FelicaStart.BackColor = Color.Orange
        Me.Button_FelicaStart.Enabled = True
    End Sub

    'F1〜x押下処理
    Private Sub F_Operation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
            Case Keys.F2
            Case Keys.F3
            Case Keys.F4
            Case Keys.F5
            Case Keys.F6
        End Select
    End Sub

    'メイン処理(フォーム読み込み)
    Private Sub F_Operation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '初期処理
        InitialDataGet()

        Me.TextBox_Event.Text = Define.G_Event
        ' Each tick polls the reader once, so a card is checked roughly three times a second while
        ' reading is on.
        Me.Timer2.Interval = 300

        'メイン
        Me.TextBox_ID.Text = ""
        Me.TextBox_ID.Focus()

        ' Label1 holds the read count as text; MainResist parses it and adds one on each
        ' registration.
        Me.Label1.Text = "0"

        ' Gives the member array indices 0 and 1 before GetMember runs.
        ReDim G_MemberArray(1)

        'VERSIONの表示
        Me.Text += " " + System.String.Format("バージョン {0}", My.Application.Info.Version.ToString)

        Try
            'ライセンスチェック
            If Common.CheckLicense() < 0 Then
                ' This is only a warning; the read limit itself is enforced in MainResist through
                ' G_License.
                MsgBox("試用中は連続読み込みは10回までに制限されます")
            Else
                '正規
                Me.Text += " Licensed"
            End If

            'メンバーリストの取得処理
            If Common.GetMember() = False Then
                MsgBox(G_Message002)
                ' Leaving here skips the button setup below, so Start and Stop stay in their
                ' designer state.
                Exit Sub
            End If

            If Common.CheckLicense() < 0 Then
            End If

            '初期処理
            Me.Button_FelicaStart.BackColor = Color.Orange
            Me.Button_FelicaStart.Enabled = True
            Me.Button_FelicaStop.BackColor = Color.Gray
            Me.Button_FelicaStop.Enabled = False

        Catch ex As Exception

        End Try
    End Sub

    'バーコード入力開始
    Private Sub Button_Barcode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Barcode.Click
        'Eventチェック
        If Me.TextBox_Event.Text <> "" Then
            ' The event name is taken from the text box on every barcode submit, so edits apply to
            ' the next registration.
            Define.G_Event = Me.TextBox_Event.Text
        Else
            Define.G_Event = ""
        End If

        ' Empty input only puts focus back; nothing is registered.
        If Me.TextBox_ID.Text = "" Then
            Me.TextBox_ID.Text = ""
            Me.TextBox_ID.Focus()
            Exit Sub
        End If
        Me.Button_Barcode.BackColor = Color.Gray
        Me.TextBox1.BackColor = Color.Yellow

        Dim mapScanID As String            '複合型スキャンID

        '末尾チェック
        If G_CheckDigit Then
            mapScanID = Me.TextBox_ID.Text.Substring(0, Len(Me.TextBox_ID.Text) - 1)
        Else
            mapScanID = Me.TextBox_ID.Text
        End If

        'メイン処理
        ' Polling pauses while the ID is registered, as on the card path, so no tick registers a
        ' card while a dialog pumps messages.
        Dim polling As Boolean = Me.Timer2.Enabled
        Me.Timer2.Stop()
        If False = MainResist(mapScanID) Then
            MsgBox(G_Message003)
        End If

        Me.Button_Barcode.BackColor = Color.Orange
        Me.TextBox_ID.Text = ""
        Me.TextBox_ID.Focus()
        ' The UI thread blocks for 700 ms so the name, painted by the Refresh in MainResist, stays
        ' visible before it is cleared.
        Thread.Sleep(700)
        Me.TextBox1.Text = ""
        Me.TextBox1.BackColor = Color.LightSkyBlue
        ' Polling restarts only if it was running before, so a barcode entry never starts card
        ' reading on its own.
        If polling Then Me.Timer2.Start()

    End Sub

    '読込み開始
    Private Sub Button_FelicaStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_FelicaStart.Click
        Me.TextBox_ID.Text = ""

        '開始
        Me.Button_FelicaStart.BackColor = Color.Gray
        Me.Button_FelicaStart.Enabled = False
        Me.Button_FelicaStop.BackColor = Color.Orange
        Me.Button_FelicaStop.Enabled = True

        Common.FeliCa_Open()
        ' The reader is opened before the timer starts, so the first tick polls an open reader.
        Me.Timer2.Start()
    End Sub

    '読込み停止
    Private Sub Button_FelicaStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_FelicaStop.Click
        '停止
        Timer2.Stop()
        Common.FeliCa_Close()
        Me.Button_FelicaStart.BackColor = Color.Orange
        Me.Button_FelicaStart.Enabled = True
        Me.Button_FelicaStop.BackColor = Color.Gray
        Me.Button_FelicaStop.Enabled = False
        Me.TextBox_ID.Text = ""
        Me.TextBox_ID.Focus()
    End Sub

    'FeliCaポーリング処理
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim mapScanID As String            '複合型スキャンID

        '進捗表示
        If Me.Label_Progress.ForeColor = Color.Red Then
            Me.Label_Progress.ForeColor = Color.LightSkyBlue
        Else
            Me.Label_Progress.ForeColor = Color.Red
        End If

        Me.Label5.Text = Date.Now()

        Dim ID As String
        ID = Common.FeliCa_Polling()

        'IDが取れていればメイン処理
        If ID <> "" Then
            Me.TextBox1.BackColor = Color.Yellow
            ' Polling and the reader stop before registering, so a MsgBox or the NonMember dialog,
            ' which pump messages, cannot start another tick or read.
            Me.Timer2.Stop()
            Common.FeliCa_Close()
            '正常の場合はフェリカID取得、エラーの場合はスキップ
            Me.TextBox_ID.Text = ID
            Console.Write("[" + ID + "]" & vbCrLf)
            '末尾チェック
            If G_CheckDigit Then
                ' A one-character ID becomes "", which MainResist accepts as success without
                ' registering anything.
                mapScanID = ID.Substring(0, Len(ID) - 1)
            Else
                mapScanID = ID
            End If

            'メイン処理
            If False = MainResist(mapScanID) Then
                MsgBox(G_Message003)
            End If


            Me.TextBox_ID.Text = ""
            Me.TextBox_ID.Focus()
            Thread.Sleep(700)
            Me.TextBox1.Text = ""
            Me.TextBox1.BackColor = Color.LightSkyBlue
            Me.Refresh()
            ' The timer restarts before the reader reopens, but no tick can run before this
            ' handler returns on the UI thread.
            Me.Timer2.Start()
            Common.FeliCa_Open()
        End If
    End Sub

    ''' <summary>
    ''' メイン処理(スキャンID取得後の登録処理)
    ''' </summary>
    ''' <param name="wID">スキャンID</param>
    ''' <returns>処理結果 true:正常 false:エラー</returns>
    ''' <remarks></remarks>
    Public Function MainResist(ByVal wID As String) As Boolean
        Dim rtn As Boolean              '処理戻り値

        rtn = True                      'True:正常/False:エラー

        ' Returns True without registering for an empty ID or for the ID registered last, so
        ' holding a card on the reader counts once. Button3 clears G_SaveID to allow it again.
        If wID = "" Or wID = G_SaveID Then
            Return rtn
        End If

        Dim userKG As String = ""      'ユーザー区分
        Dim index As Integer
        Dim isNonMember As Boolean      'メンバー外判定フラグ
        Dim sound As String             '音声ファイル
        Try

            '**************************
            ' Member検索 
            '**************************
            'フェリカ番号の場合、メンバー検索
            index = Common.SearchMember(wID)

            ' SearchMember is treated as 1-based, with 0 meaning no match. Index 3 reads
            ' G_MemberArray(2).
            If index = 0 Then
                isNonMember = True
                sound = G_Sound2
            Else
                isNonMember = False
                sound = G_Sound

                '名前表示
                Me.TextBox1.Text = G_MemberArray(index - 1).Name + "様"

                '部署名
                userKG = G_MemberArray(index - 1).Section

            End If

            ' TextBox_ID still holds the raw ID, check digit included. For a non-member, TextBox1
            ' is not set here, so the log gets its current text and an empty section.
            TraceLog.WriteTraceLog(Me.TextBox_ID.Text + "," + Me.TextBox1.Text + "," + userKG, Nothing)

            '**************************
            ' 音出す
            '**************************
            ShowSound(sound)

            Me.Label1.Text = Integer.Parse(Me.Label1.Text) + 1

            ' Without a license, the tenth registration shows the message and End stops the
            ' program at once.
            If G_License = False And Integer.Parse(Me.Label1.Text) >= 10 Then
                MsgBox("試用期間中の読み込み回数上限に達しました。終了します。")
                End
            End If

            ' The NonMember dialog appears only for an unknown ID when NON_MEMBER_MODE is "1".
            If G_NON_MEMBER_MODE = "1" And isNonMember = True Then
                Dim myNote As NonMember = New NonMember()
                myNote.ShowDialog()
                myNote.Dispose()
            End If

            ' Forces the name to paint now, because the caller blocks the UI thread right after.
            Me.TextBox1.Refresh()

            ' G_SaveID is updated only on success; after an exception the same ID can be tried
            ' again.
            G_SaveID = wID
            rtn = True
        Catch ex As Exception
            Debug.Print(ex.Message)
            rtn = False
        End Try

        Return rtn                      '処理戻り値
    End Function


    ''' <summary>
    ''' 音声ファイルを読み込み
    ''' </summary>
    ''' <param name="SoundFile">音声ファイル</param>
    ''' <returns>True:成功 False:失敗</returns>
    ''' <remarks>音声ファイルはConfig.iniファイルで指定</remarks>
    Public Function ShowSound(ByVal SoundFile As Object) As Boolean

        Dim rtn As Boolean              'true/False

        rtn = True
        '存在チェック
        If File.Exists(Common.GetExeAppPath() + "\" & SoundFile) = True Then
            Common.PlaySound(Common.GetExeAppPath() + "\" & SoundFile)
        End If

        Return rtn                      '処理戻り値
    End Function

    '終了ボタン
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            ' The form closes only on OK. Closing raises FormClosing, which stops polling and
            ' closes the reader.
            If MsgBox(G_Message001, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                Me.Close()
            Else
            End If
        Catch ex As Exception

        End Try

    End Sub

    'ヘルプボタン
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' G_HelpURL is resolved against the exe folder and opened by the shell.
        System.Diagnostics.Process.Start(Common.GetExeAppPath() + "\" + G_HelpURL)
        Me.TextBox_ID.Text = ""
        Me.TextBox_ID.Focus()
    End Sub

    'クリアボタン
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        G_SaveID = ""
        Me.TextBox_ID.Text = ""
        Me.TextBox_ID.Focus()
    End Sub

    'IDm
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click, FelicaIDmReadToolStripMenuItem.Click
        ' Reads one card's IDm: it ends continuous reading and resets the buttons, polls once,
        ' shows the ID without registering it, and closes the reader again.
        Timer2.Stop()
        Common.FeliCa_Close()
        Me.Button_FelicaStart.BackColor = Color.Orange
        Me.Button_FelicaStart.Enabled = True
        Me.Button_FelicaStop.BackColor = Color.Gray
        Me.Button_FelicaStop.Enabled = False
        Me.TextBox_ID.Text = ""
        Me.TextBox_ID.Focus()

        Common.FeliCa_Open()

        Dim ID As String
        ID = Common.FeliCa_Polling()

        '正常の場合はフェリカID取得、エラーの場合はスキップ
        Me.TextBox_ID.Text = ID

        Common.FeliCa_Close()
    End Sub

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub InitialDataGet()
        Dim IniFile As String   'ファイル名
        IniFile = Common.GetExeAppPath() + "\Config.ini"

        'Get INI
        Try
            G_Sound = INICntrol.GetIni("SYSTEM", "SOUNDFILE1", "", IniFile)
            G_Sound2 = INICntrol.GetIni("SYSTEM", "SOUNDFILE2", "", IniFile)
            G_NON_MEMBER_MODE = INICntrol.GetIni("SYSTEM", "NON_MEMBER_MODE", "", IniFile)
            ' A "|" in the INI value becomes a line break, so a multi-line message fits on one INI
            ' line.
            G_NOM_MENBER_MESSAGE = Replace(INICntrol.GetIni("SYSTEM", "NOM_MENBER_MESSAGE", "", IniFile), "|", vbNewLine)
            G_Event = INICntrol.GetIni("SYSTEM", "DEFAULT_EVENT", "", IniFile)

        Catch ex As Exception
            ' Keys read before the failure keep their new values; the rest keep their old ones.
            MsgBox(G_Message007)
        End Try
    End Sub

End Class
