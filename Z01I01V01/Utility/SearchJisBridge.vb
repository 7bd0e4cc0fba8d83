Namespace Utility

    ''' <summary>
    ''' 住所検索エンジン（住所・電話番号 → JIS 住所コード）との橋渡し。
    ''' 住所検索エンジン本体は後の課題で接続する。それまでは起動・終了は成功（0）を返し、
    ''' GetJis は常に「該当なし」（-1、argJis は空文字）を返す。
    ''' </summary>
    Public Class SearchJisBridge

        ''' <summary>郵便番号辞書を開く（0：正常、-1：エラー）</summary>
        Public Shared Function ShrJIS_InitZip() As Integer
            Return 0
        End Function

        ''' <summary>JIS 辞書を開く（0：正常、-1：エラー）</summary>
        Public Shared Function ShrJIS_InitJis() As Integer
            Return 0
        End Function

        ''' <summary>郵便番号辞書の読込を解除する</summary>
        Public Shared Function ShrJIS_FinZip() As Integer
            Return 0
        End Function

        ''' <summary>JIS 辞書の読込を解除する</summary>
        Public Shared Function ShrJIS_FinJis() As Integer
            Return 0
        End Function

        ''' <summary>住所検索エンジンを終了する</summary>
        Public Shared Function ShrJIS_EndZip() As Integer
            Return 0
        End Function

        ''' <summary>
        ''' 電話番号と住所から JIS 住所コード（11 桁）を求める
        ''' </summary>
        ''' <param name="argJis">求めた JIS コード（該当なしは空文字）</param>
        ''' <returns>0：該当あり、-1：該当なし（エンジン未接続のため現在は常に -1）</returns>
        Public Shared Function ShrJIS_GetJis(ByVal argTel As String, ByVal argAdr1 As String, ByVal argAdr2 As String, _
                                             ByVal argAdr3 As String, ByRef argJis As String) As Integer
            argJis = String.Empty
            Return -1
        End Function

    End Class

End Namespace
