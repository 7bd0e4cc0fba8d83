Namespace Controls

    ''' <summary>
    ''' ファンクションボタン
    ''' </summary>
    ''' <remarks>ファンクションバーでは Method に押下時に呼ぶ画面のメソッド名を持つ。</remarks>
    Public Class FunctionButton
        Inherits Button
        Implements IControlEx, System.ComponentModel.ISupportInitialize

#Region "プロパティ"
        ''' <summary>
        ''' 項目ID（コントロール名）
        ''' </summary>
        Public ReadOnly Property Id As String Implements IControlEx.Id
            Get
                Return Name
            End Get
        End Property

        ''' <summary>
        ''' グループキー
        ''' </summary>
        Public Property Group As GroupKey Implements IControlEx.Group

        ''' <summary>
        ''' ガイド文字列
        ''' </summary>
        Public Property GuideText As String Implements IControlEx.GuideText

        ''' <summary>
        ''' 値
        ''' </summary>
        Public Property Value As Object

        ''' <summary>
        ''' カスタマイズ可否
        ''' </summary>
        Public Property CanCustomilze As Boolean

        ''' <summary>
        ''' 呼出先アセンブリ名
        ''' </summary>
        Public Property Assembly As String = String.Empty

        ''' <summary>
        ''' 呼出メソッド名
        ''' </summary>
        Public Property Method As String = String.Empty

        ''' <summary>
        ''' パラメータ（ファンクションバーではボタン名称）
        ''' </summary>
        Public Property Parameter As String = String.Empty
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
