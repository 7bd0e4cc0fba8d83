Imports System.Text.RegularExpressions

Namespace Utility

    ''' <summary>
    ''' 入力値の文字種・書式チェック（空文字は未入力としてすべて True）
    ''' </summary>
    Public Class Validator

#Region " ++++ 文字種 ++++ "
        ''' <summary>
        ''' 半角英数字のみか
        ''' </summary>
        Public Shared Function IsDigitOrLetter(ByVal argValue As String) As Boolean
            ' \z, not $, so a trailing newline does not pass; * lets an empty string pass as not
            ' entered.
            Return IsMatch(argValue, "^[0-9A-Za-z]*\z")
        End Function

        ''' <summary>
        ''' 半角英数字・半角記号のみか（空白は不可）
        ''' </summary>
        Public Shared Function IsDigitOrLetterOrSymbol(ByVal argValue As String) As Boolean
            ' The range ! to ~ is ASCII 0x21–0x7E, which excludes the space.
            Return IsMatch(argValue, "^[!-~]*\z")
        End Function

        ''' <summary>
        ''' 半角英数字・半角記号・半角スペースのみか
        ''' </summary>
        Public Shared Function IsDigitOrLetterOrSymbolOrHalfSpace(ByVal argValue As String) As Boolean
            ' Starting the range at the space (0x20) adds only the space; tabs and full-width
            ' characters still fail.
            Return IsMatch(argValue, "^[ -~]*\z")
        End Function
#End Region

#Region " ++++ 書式 ++++ "
        ''' <summary>
        ''' 電話番号か（半角数字とハイフン、数字で始まり数字で終わる、10～13 文字）
        ''' </summary>
        Public Shared Function IsTel(ByVal argValue As String) As Boolean
            ' Empty or Nothing counts as not entered and passes before the length check.
            If String.IsNullOrEmpty(argValue) Then Return True
            ' Hyphens may only sit between digits, and they count toward the length:
            ' "012-345-6789" is 12 characters and passes, "0123456789" is 10 and passes,
            ' "012345678" is 9 and fails.
            Return IsMatch(argValue, "^[0-9]+(-[0-9]+)*\z") AndAlso argValue.Length >= 10 AndAlso argValue.Length <= 13
        End Function

        ''' <summary>
        ''' 郵便番号か（半角数字 7 桁、3 桁目の後にハイフン可：1234567 / 123-4567）
        ''' </summary>
        Public Shared Function IsZip(ByVal argValue As String) As Boolean
            If String.IsNullOrEmpty(argValue) Then Return True
            ' "123-4567" and "1234567" pass; "1234-567", "12-34567" and full-width digits fail.
            Return IsMatch(argValue, "^[0-9]{3}-?[0-9]{4}\z")
        End Function

        ''' <summary>
        ''' 正規表現に一致するか（Nothing は空文字として扱う）
        ''' </summary>
        Private Shared Function IsMatch(ByVal argValue As String, ByVal argPattern As String) As Boolean
            ' Nothing is matched as an empty string, so every check in this class passes for
            ' Nothing.
            Return Regex.IsMatch(If(argValue, String.Empty), argPattern)
        End Function
#End Region

    End Class

End Namespace
