Namespace Utility

    ''' <summary>
    ''' 管理番号で DataRow を探すための条件（FirstOrDefault などに AddressOf SearchKanriNo で渡す）
    ''' </summary>
    Public Class KanriNoRowFilter

        ''' <summary>探す管理番号</summary>
        Public Property KanriNo As String

        ''' <summary>
        ''' 行の kanri_no（前後の空白を除く）が KanriNo（同じく）と一致するか
        ''' </summary>
        Public Function SearchKanriNo(ByVal argRow As DataRow) As Boolean
            Return Core.ReplaceNullValueAsString(argRow("kanri_no"), String.Empty).Trim = _
                   Core.ReplaceNullValueAsString(KanriNo, String.Empty).Trim
        End Function

    End Class

End Namespace
