Namespace Controls

    ''' <summary>
    ''' 拡張ラベル
    ''' </summary>
    Public Class LabelEx
        Inherits Label
        Implements System.ComponentModel.ISupportInitialize

#Region "プロパティ"
        ''' <summary>
        ''' グループキー
        ''' </summary>
        Public Property Group As GroupKey

        ''' <summary>
        ''' ガイド文字列
        ''' </summary>
        Public Property GuideText As String

        ''' <summary>
        ''' 値（表示文字列）
        ''' </summary>
        Public Property Value As Object
            Get
                ' The getter returns Text, so a value set as a number reads back as its string
                ' form.
                Return Text
            End Get
            Set(ByVal value As Object)
                ' Nothing is shown as an empty label; any other value is shown through ToString.
                Text = If(value Is Nothing, String.Empty, value.ToString())
            End Set
        End Property
#End Region

#Region "ISupportInitialize"
        ''' <summary>
        ''' 初期化開始（処理なし）
        ''' </summary>
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        ''' <summary>
        ''' 初期化終了（処理なし）
        ''' </summary>
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
#End Region

    End Class

End Namespace
