Namespace Forms

    ''' <summary>
    ''' サブ画面（ダイアログ）の基底フォーム
    ''' </summary>
    ''' <remarks>BaseForm と同じ初期化・項目チェックを行う。FncCount を設定しないため、タイトル帯とファンクションバーは持たない。</remarks>
    Public Class BaseSubForm
        Inherits BaseForm
    End Class

End Namespace
