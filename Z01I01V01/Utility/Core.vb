Imports System.Globalization
Imports System.Text

Namespace Utility

    ''' <summary>
    ''' 共通処理（値の変換、バイト長、文字置換）
    ''' </summary>
    Public Class Core

#Region " ++++ 変数 ++++ "
        ''' <summary>バイト長の計算に使う Shift-JIS（コードページ 932）</summary>
        Private Shared ReadOnly m_ShiftJis As Encoding = Encoding.GetEncoding(932)

        ''' <summary>
        ''' JIS2004 の字形（Vista 以降の入力）と、従来の字形（Shift-JIS で表せる字）の組
        ''' </summary>
        Private Shared ReadOnly m_VistaMoji As String()() = { _
            New String() {"𠮟", "叱"}, New String() {"剝", "剥"}, New String() {"頰", "頬"}, _
            New String() {"噓", "嘘"}, New String() {"屛", "屏"}, New String() {"幷", "并"}, _
            New String() {"蔣", "蒋"}, New String() {"醬", "醤"}, New String() {"繫", "繋"}, _
            New String() {"蠟", "蝋"}, New String() {"鷗", "鴎"}, New String() {"麴", "麹"}, _
            New String() {"瘦", "痩"}, New String() {"搔", "掻"}, _
            New String() {"摑", "掴"}, New String() {"潑", "溌"}, New String() {"禱", "祷"}, _
            New String() {"蟬", "蝉"}, New String() {"顚", "顛"}, _
            New String() {"俱", "倶"}, New String() {"吞", "呑"}, New String() {"啞", "唖"}, _
            New String() {"嚙", "噛"}, New String() {"繡", "繍"}}
#End Region

#Region " ++++ 値の変換 ++++ "
        ''' <summary>
        ''' Null（Nothing / DBNull）を既定値に置き換えて文字列で返す
        ''' </summary>
        ''' <param name="argValue">値</param>
        ''' <param name="argDefault">Null のときの値</param>
        Public Shared Function ReplaceNullValueAsString(ByVal argValue As Object, ByVal argDefault As String) As String
            ' DBNull, as read from a DataRow column, is treated like Nothing; any other value uses
            ' its own ToString.
            If argValue Is Nothing OrElse IsDBNull(argValue) Then Return argDefault
            Return argValue.ToString
        End Function

        ''' <summary>
        ''' Null または数値でない値を既定値に置き換えて Integer で返す（小数は切り捨て）
        ''' </summary>
        Public Shared Function ReplaceNullValueAsInteger(ByVal argValue As Object, ByVal argDefault As Integer) As Integer
            Dim value As Decimal
            ' The default is returned for Nothing, DBNull, empty or non-numeric input, and for
            ' values outside the Integer range; the range is checked before truncation, so
            ' 2147483647.9 gives the default rather than 2147483647.
            If Not TryToDecimal(argValue, value) OrElse value < Integer.MinValue OrElse value > Integer.MaxValue Then Return argDefault
            ' Truncation goes toward zero: "1,234.9" gives 1234 and "-3.7" gives -3.
            Return CInt(Decimal.Truncate(value))
        End Function

        ''' <summary>
        ''' Null または数値でない値を既定値に置き換えて Long で返す（小数は切り捨て）
        ''' </summary>
        Public Shared Function ReplaceNullValueAsLong(ByVal argValue As Object, ByVal argDefault As Long) As Long
            Dim value As Decimal
            ' Same rules as the Integer version, against the Long range.
            If Not TryToDecimal(argValue, value) OrElse value < Long.MinValue OrElse value > Long.MaxValue Then Return argDefault
            ' Truncates toward zero, as in the Integer version.
            Return CLng(Decimal.Truncate(value))
        End Function

        ''' <summary>
        ''' 文字列を Decimal に変換する（空・数値でないときは 0）
        ''' </summary>
        Public Shared Function ConvertToDecimal(ByVal argValue As String) As Decimal
            Dim value As Decimal
            If TryToDecimal(argValue, value) Then Return value
            ' Nothing, empty, blank and non-numeric strings all give 0, so a caller cannot tell
            ' them from a real "0".
            Return 0D
        End Function

        ''' <summary>
        ''' 値を Decimal に変換する（カンマ区切りも可）
        ''' </summary>
        Private Shared Function TryToDecimal(ByVal argValue As Object, ByRef argResult As Decimal) As Boolean
            ' NumberStyles.Number accepts surrounding spaces, a leading or trailing sign, group
            ' separators and a decimal point; the invariant culture makes the comma a group
            ' separator and the period the decimal point on any machine, so " 1,234.5 " gives
            ' 1234.5. Currency symbols and exponents fail.
            Return Decimal.TryParse(ReplaceNullValueAsString(argValue, String.Empty).Trim, NumberStyles.Number, _
                                    CultureInfo.InvariantCulture, argResult)
        End Function
#End Region

#Region " ++++ 文字列 ++++ "
        ''' <summary>
        ''' Shift-JIS でのバイト長を返す（全角 2 バイト、半角 1 バイト）
        ''' </summary>
        Public Shared Function LpcLengthB(ByVal argValue As String) As Integer
            ' Nothing counts as 0 bytes, just as an empty string does.
            If argValue Is Nothing Then Return 0
            ' The count follows code page 932, so half-width katakana count as 1 byte, like ASCII.
            Return m_ShiftJis.GetByteCount(argValue)
        End Function

        ''' <summary>
        ''' Vista 対応：JIS2004 の字形で入力された文字を、従来の（Shift-JIS で表せる）字に置き換える
        ''' </summary>
        Public Shared Function strVistaMojiOkikaeru(ByVal argValue As String) As String
            ' Nothing and empty strings come back unchanged.
            If String.IsNullOrEmpty(argValue) Then Return argValue
            Dim result As String = argValue
            ' Every pair is applied to the whole string in turn; Replace matches whole substrings,
            ' so entries that take two UTF-16 code units are replaced as well.
            For Each pair As String() In m_VistaMoji
                result = result.Replace(pair(0), pair(1))
            Next
            Return result
        End Function
#End Region

    End Class

End Namespace
