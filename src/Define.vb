''' <summary>
''' Constants, message strings and globals shared across the program: the license key, the member
''' file name, the member record layout, and the member list and license flag that Common fills.
''' </summary>
Module Define
#Region "定数"

    ''' <summary>
    ''' CheckLicense compares this for exact equality with the last line of License.txt.
    ''' </summary>
    Public Const G_Key As String = "SFPKP2W6"          'ライセンスキー
    ''' <summary>
    ''' One row of the member code file: fields 0, 1 and 2 of each comma-separated line, in this
    ''' order.
    ''' </summary>
    Public Structure Struct_Member
        Dim Personal_ID As String
        Dim Name As String
        Dim Section As String
    End Structure

    ''' <summary>
    ''' Resolved against the entry assembly's directory, not the working directory.
    ''' </summary>
    Public Const G_CodeFile As String = "code.csv"                 'メンバーコードファイル
    Public Const G_HelpURL As String = "help.pdf"                 '取扱説明書
    Public Const G_TrialRecCount As Integer = 10                'アンライセンス時のメンバー数

    '非公開
    Public Const G_CheckDigit As Boolean = False
    'G_CheckDigit: True 最後の1桁を削除して検索

    Public G_Sound As String
    Public G_Sound2 As String
    Public G_NON_MEMBER_MODE As String
    Public G_NOM_MENBER_MESSAGE As String
    Public G_Event As String

#End Region

#Region "メッセージ"

    Public Const G_Message001 As String = "終了します"
    Public Const G_Message002 As String = "メンバーリストの取得に失敗しました"
    Public Const G_Message003 As String = "記録作成に失敗しました"
    Public Const G_Message004 As String = "受付ました"

    Public Const G_Message005 As String = "試用中は連続読み込みは10回までに制限されます"
    Public Const G_Message006 As String = "試用期間中の読み込み回数上限に達しました。終了します。"

    Public Const G_Message007 As String = "Configファイルの読み込みに失敗しました"
    Public Const G_Message008 As String = ""
    Public Const G_Message009 As String = ""

#End Region

#Region "変数"

    ''' <summary>
    ''' GetMember fills this with one spare empty slot at the end, and SearchMember's results are
    ''' 1-based positions into it.
    ''' </summary>
    Public G_MemberArray() As Struct_Member                'メンバーリスト
    Public G_SaveID As String
    ''' <summary>
    ''' Set by CheckLicense; it stays False when License.txt is missing.
    ''' </summary>
    Public G_License As Boolean

#End Region

End Module
