''' <summary>
''' Shared helpers that reproduce classic VB Left, Mid and Right on .NET strings, using 1-based
''' start positions and returning what remains when a requested length runs past the end.
''' </summary>
Public Class VBStrings

    'VB風Leftのエミュレーション
    Public Shared Function Left(ByVal stTarget As String, ByVal iLength As Integer) As String
        If iLength > stTarget.Length Then Return stTarget
        ' Left("ABCDE", 3) takes Substring(0, 3), giving "ABC".
        Left = stTarget.Substring(0, iLength)
    End Function

    'VB風Midのエミュレーション1
    Public Shared Function Mid( _
            ByVal stTarget As String, _
            ByVal iStart As Integer) As String
        If iStart > stTarget.Length Then Return ""
        ' The 1-based start is shifted to 0-based, so Mid("ABCDE", 2) gives "BCDE".
        Mid = stTarget.Substring(iStart - 1)
    End Function

    'VB風Midのエミュレーション2
    Public Shared Function Mid( _
            ByVal stTarget As String, _
            ByVal iStart As Integer, _
            ByVal iLength As Integer) As String

        If iStart > stTarget.Length Then Return ""
        ' Mid("ABCDE", 4, 5) ends at 4+5-1=8, beyond length 5, so it returns "DE".
        If iStart + iLength - 1 > stTarget.Length Then
            Mid = stTarget.Substring(iStart - 1)
        Else
            Mid = stTarget.Substring(iStart - 1, iLength)
        End If
    End Function

    'VB風Rightのエミュレーション
    Public Shared Function Right( _
            ByVal stTarget As String, _
            ByVal iLength As Integer) As String
        If iLength > stTarget.Length Then Return stTarget
        ' Right("ABCDE", 2) gives "DE"; a length over the string length returns the whole string.
        Right = stTarget.Substring(stTarget.Length - iLength)
    End Function

End Class
