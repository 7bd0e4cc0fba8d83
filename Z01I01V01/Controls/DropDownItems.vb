Namespace Controls

    ''' <summary>
    ''' ドロップダウンの選択肢
    ''' </summary>
    Public Class DropDownItem

#Region "プロパティ"
        ''' <summary>
        ''' 値
        ''' </summary>
        Public Property Value As String

        ''' <summary>
        ''' 表示文字列
        ''' </summary>
        Public Property Text As String
#End Region

    End Class

    ''' <summary>
    ''' ドロップダウンの選択肢一覧（DropDown.SetItems に渡す）
    ''' </summary>
    Public Class DropDownItems

        Private ReadOnly m_Items As New List(Of DropDownItem)

#Region "メソッド"
        ''' <summary>
        ''' 選択肢を追加する。
        ''' </summary>
        ''' <param name="argValue">値</param>
        ''' <param name="argText">表示文字列</param>
        Public Sub Add(ByVal argValue As String, ByVal argText As String)
            m_Items.Add(New DropDownItem With {.Value = argValue, .Text = argText})
        End Sub

        ''' <summary>
        ''' 選択肢の一覧を返す。
        ''' </summary>
        Public Function GetCollection() As List(Of DropDownItem)
            Return m_Items
        End Function
#End Region

    End Class

End Namespace
