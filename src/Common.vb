''' <summary>
''' Shared helpers for a card-reading program: a license check against a key file, loading a
''' comma-separated member list into the global array, member lookup, sound playback, and wrappers
''' around the Felica reader library. Both files are read from the directory of the entry assembly.
''' GetMember must run before SearchMember, because the lookup walks G_MemberArray as GetMember
''' sizes it. Reader calls go in order: FeliCa_Open, then any number of FeliCa_Polling calls, then
''' FeliCa_Close; each returns an empty string on success.
''' </summary>
Module Common
#Region "値"

    ''' <summary>
    ''' Holds the current player so PlaySound can stop and dispose the previous sound before
    ''' starting the next; it is Nothing when idle.
    ''' </summary>
    Dim player As System.Media.SoundPlayer = Nothing
#End Region

#Region "メソッド"

    ''' <summary>
    ''' License確認
    ''' </summary>
    ''' <returns>
    ''' 0　License不明
    ''' 1  License有効
    ''' -1 無効
    ''' </returns>
    ''' <remarks></remarks>
    Function CheckLicense() As Integer

        Dim objStackTrace As New System.Diagnostics.StackTrace(False)
        Dim strClassName As String = objStackTrace.GetFrame(0).GetMethod.ReflectedType.FullName
        Dim strMethodName As String = objStackTrace.GetFrame(0).GetMethod.Name

        Dim sr As System.IO.StreamReader
        Dim strArray() As String

        Try
            ' A missing file returns -1 without changing G_License, while an existing but empty
            ' file leaves the function at its default of 0 (unknown).
            If System.IO.File.Exists(GetExeAppPath() + "\License.txt") Then
                sr = New System.IO.StreamReader(GetExeAppPath() + "\License.txt", System.Text.Encoding.Default)
                Dim Data As String
                ' Each line overwrites the result, so only the last line decides: a file whose
                ' last line equals G_Key gives 1 even if earlier lines differ.
                While sr.Peek() >= 0
                    Data = sr.ReadLine()
                    If Data = G_Key Then
                        CheckLicense = 1
                        G_License = True
                    Else
                        CheckLicense = -1
                        G_License = False
                    End If
                End While
                sr.Close()
            Else
                Return -1
            End If

        Catch ex As Exception
            ' Any read error counts as invalid and clears G_License.
            CheckLicense = -1
            G_License = False
        End Try

    End Function

    ''' <summary>
    ''' 実行中のアプリケーションのパスを返す
    ''' </summary>
    ''' <returns>実行中のアプリケーションの存在するディレクトリ名</returns>
    ''' <remarks></remarks>
    Function GetExeAppPath() As String

        Dim objAsm As System.Reflection.Assembly = _
            System.Reflection.Assembly.GetEntryAssembly()

        ' GetEntryAssembly can be Nothing when the process was not started from a managed
        ' executable, and callers then get an empty directory.
        If objAsm Is Nothing Then
            Return ""
        Else
            Return System.IO.Path.GetDirectoryName(objAsm.Location)
        End If

    End Function

    ''' <summary>
    ''' メンバーコードファイル読み込み
    ''' </summary>
    ''' <returns>True: 読み込み成功  False: 読み込み失敗</returns>
    ''' <remarks></remarks>
    Function GetMember() As Boolean

        Dim sr As System.IO.StreamReader
        Dim strArray() As String
        Dim lCnt As Integer = 0

        Try
            If System.IO.File.Exists(GetExeAppPath() + "\" + G_CodeFile) Then
                sr = New System.IO.StreamReader(GetExeAppPath() + "\" + G_CodeFile, System.Text.Encoding.Default)
                Dim Data As String
                While sr.Peek() >= 0
                    ' Growing the array to lCnt+1 keeps one spare slot past the row written at
                    ' index lCnt (UBound-1). After three lines, UBound is 3, rows sit at 0..2 and
                    ' slot 3 stays empty, which is why SearchMember stops at UBound-1.
                    ReDim Preserve G_MemberArray(lCnt + 1)
                    Data = sr.ReadLine()
                    ' Blank lines still use a slot, left with Nothing fields; a line with fewer
                    ' than three fields raises an index error that goes to the Catch, which
                    ' returns False.
                    If Data <> "" Then
                        strArray = Split(Data, ",")
                        G_MemberArray(UBound(G_MemberArray) - 1).Personal_ID = strArray(0)
                        G_MemberArray(UBound(G_MemberArray) - 1).Name = strArray(1)
                        G_MemberArray(UBound(G_MemberArray) - 1).Section = strArray(2)
                    End If
                    lCnt = lCnt + 1
                End While
                sr.Close()
            End If
            ' A missing code file still reports success and leaves G_MemberArray as it was.
            Return True

        Catch ex As Exception
            If Not sr Is Nothing Then sr.Close()
            Return False
        End Try

    End Function

    ' サウンドを再生する
    Sub PlaySound(ByVal waveFile As String)
        ' すでに再生中なら最初に止める
        If Not player Is Nothing Then StopSound()

        ' SoundPlayer.Play plays asynchronously, so this returns at once; the instance is kept in
        ' player so StopSound can end it.
        player = New System.Media.SoundPlayer(waveFile)
        player.Play()
    End Sub

    ' サウンドを停止する
    Sub StopSound()
        If Not player Is Nothing Then
            player.Stop()
            player.Dispose()
            player = Nothing
        End If
    End Sub

    ''' <summary>
    ''' A linear search by exact string match on Personal_ID that returns a 1-based position: a hit
    ''' at index 0 returns 1, and 0 means not found. Because of the spare slot GetMember leaves, the
    ''' last array element is never compared.
    ''' </summary>
    Function SearchMember(wMemberCode As String) As Integer
        Dim lCnt As Integer
        Dim FoundFlag As Boolean
        FoundFlag = False

        For lCnt = 0 To UBound(G_MemberArray) - 1
            Debug.Print(lCnt & " " & G_MemberArray(lCnt).Personal_ID)
            If wMemberCode = G_MemberArray(lCnt).Personal_ID Then
                FoundFlag = True
                Exit For
            End If
        Next

        If FoundFlag = True Then
            SearchMember = lCnt + 1
        Else
            SearchMember = 0
        End If

    End Function

    ''' <summary>
    ''' Hides the VB IsNumeric inside this module; NumberStyles.Any with a Nothing provider uses the
    ''' current culture, so currency symbols, thousands separators and exponents all parse.
    ''' </summary>
    Public Function IsNumeric(ByVal stTarget As String) As Boolean
        Dim style As System.Globalization.NumberStyles
        Dim flt As Double
        style = System.Globalization.NumberStyles.Any
        Return Double.TryParse(stTarget, style, Nothing, flt)
    End Function

    ''' <summary>
    ''' Initializes the library, then opens a reader automatically; a 0 result from either call is
    ''' treated as failure. Returns "" on success, otherwise a message.
    ''' </summary>
    Function FeliCa_Open() As String
        Try
            If Felica.InitializeLibrary() = 0 Then
                FeliCa_Open = "FeliCaﾗｲﾌﾞﾗﾘの初期化に失敗しました(1)。"
                Exit Function
            End If

            If Felica.OpenReaderWriterAuto() = 0 Then
                FeliCa_Open = "FeliCaﾘｰﾀﾞｰのｵｰﾌﾟﾝに失敗しました。"
                Exit Function
            End If

        Catch ex As Exception
            FeliCa_Open = "FeliCaﾘｰﾀﾞｰのｵｰﾌﾟﾝに失敗しました(2)。"
            Exit Function
        End Try
        FeliCa_Open = ""
    End Function

    ''' <summary>
    ''' Reverses FeliCa_Open: closes the reader, then disposes the library. Exit Function on a 0
    ''' result skips FreeHandle, so FreeHandle runs only after both calls succeed or after an
    ''' exception.
    ''' </summary>
    Function FeliCa_Close() As String
        FeliCa_Close = ""
        Try
            If Felica.CloseReaderWriter() = 0 Then
                FeliCa_Close = "FeliCaﾘｰﾀﾞｰのｸﾛｰｽﾞに失敗しました。"
                Exit Function
            End If
            If Felica.DisposeLibrary() = 0 Then
                FeliCa_Close = "FeliCaﾗｲﾌﾞﾗﾘの終了に失敗しました。"
                Exit Function
            End If
        Catch ex As Exception
            FeliCa_Close = "FeliCaﾘｰﾀﾞｰのｸﾛｰｽﾞに失敗しました。"
        End Try

        Try
            Call Felica.FreeHandle()
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Appends each byte as two uppercase hex digits to strTitle; {&amp;H0A, &amp;HFF} with title
    ''' "" gives "0AFF". A length of 0 means the whole array, otherwise the first lngVectorLength
    ''' bytes. The ByRef length is rewritten to the last index, which changes the caller's variable.
    ''' </summary>
    Function PrintVector(ByRef strTitle As String, _
              ByRef bytVector() As Byte, _
              Optional ByRef lngVectorLength As Integer = 0) As String

        Dim insCount As Short
        PrintVector = strTitle
        If lngVectorLength = 0 Then
            lngVectorLength = UBound(bytVector)
        Else
            lngVectorLength = lngVectorLength - 1
        End If

        For insCount = LBound(bytVector) To lngVectorLength
            ' Hex pads nothing, so prefixing "0" and keeping the right two characters turns &H5
            ' into "05".
            PrintVector = PrintVector & VBStrings.Right("0" & Hex(bytVector(insCount)), 2)
        Next
    End Function

    ''' <summary>
    ''' Polls once for a card and returns its IDm as 16 hex characters, or "" when no card answers
    ''' or any error occurs.
    ''' </summary>
    Function FeliCa_Polling()
        FeliCa_Polling = ""
        Try
            Dim bytSystemCode(1) As Byte
            Dim bytCardNumber() As Byte
            Dim bytCardIdm(7) As Byte
            Dim bytCardPmm(7) As Byte
            Dim structPolling As StructurePolling
            Dim structCardInformation As StructureCardInformation

            bytSystemCode(0) = &HFF
            bytSystemCode(1) = &HFF

            ' The arrays are pinned so that their addresses, passed to the native call as 32-bit
            ' integers inside the structures, stay fixed while the library reads the system code
            ' and writes IDm and PMm.
            gchSystemCode = System.Runtime.InteropServices.GCHandle.Alloc(bytSystemCode, System.Runtime.InteropServices.GCHandleType.Pinned)
            structPolling.lngSystemCode = gchSystemCode.AddrOfPinnedObject().ToInt32()
            structPolling.bytTimeSlot = &H0

            ReDim bytCardNumber(0)

            gchCardIdm = System.Runtime.InteropServices.GCHandle.Alloc(bytCardIdm, System.Runtime.InteropServices.GCHandleType.Pinned)
            structCardInformation.lngCardIdm = gchCardIdm.AddrOfPinnedObject().ToInt32()

            gchCardPmm = System.Runtime.InteropServices.GCHandle.Alloc(bytCardPmm, System.Runtime.InteropServices.GCHandleType.Pinned)
            structCardInformation.lngCardPmm = gchCardPmm.AddrOfPinnedObject().ToInt32()

            ' A 0 result means no card was read, and the return value stays "".
            If Felica.PollingAndGetCardInformation(structPolling, bytCardNumber(0), structCardInformation) = 0 Then
                Exit Function
            Else
                'カードがかざされた時の処理です。

                '16進数のカード番号を文字列として返します。
                FeliCa_Polling = PrintVector("", bytCardIdm)

                System.GC.Collect()
            End If
        Catch ex As Exception

        End Try
    End Function

#End Region
End Module
