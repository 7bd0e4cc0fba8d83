Namespace Controls

    ''' <summary>
    ''' 画面項目コントロールの共通インターフェース
    ''' </summary>
    ''' <remarks>BaseForm.m_Controls に登録するコントロールが実装する。</remarks>
    Public Interface IControlEx

#Region "プロパティ"
        ''' <summary>
        ''' 項目ID（コントロール名）
        ''' </summary>
        ReadOnly Property Id As String

        ''' <summary>
        ''' グループキー（クリア単位）
        ''' </summary>
        Property Group As GroupKey

        ''' <summary>
        ''' ガイド文字列（メッセージに使う項目名）
        ''' </summary>
        Property GuideText As String
#End Region

    End Interface

End Namespace
