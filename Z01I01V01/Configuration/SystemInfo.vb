Imports Byd.Connection

Namespace Configuration

    ''' <summary>
    ''' システム設定（Configuration\Settings.XML の内容。XmlSerializer で読み書きする）
    ''' </summary>
    <Serializable()>
    Public Class SystemInfo

        ''' <summary>データベースの種類</summary>
        Public Property SQLType As EnumSQLType

        ''' <summary>データベース接続文字列</summary>
        Public Property ConnectionString As String

        ''' <summary>一覧の通常時の背景色（色名）</summary>
        Public Property NormalColor As String

        ''' <summary>一覧のゴミ箱表示時の背景色（色名）</summary>
        Public Property GomiColor As String

        ''' <summary>取込エラーデータの背景色（色名）</summary>
        Public Property ImportErrorColor As String

        ''' <summary>取込警告データの背景色（色名）</summary>
        Public Property ImportWarnningColor As String

        ''' <summary>郵便（ゆうメール等）新規登録時の入力区分</summary>
        Public Property EntryType_Yubian As String

        ''' <summary>ゆうパック新規登録時の入力区分</summary>
        Public Property EntryType_Yupack As String

        ''' <summary>印刷したページを書き出すフォルダ（プリンターの代替。相対パスはアプリケーションフォルダから）</summary>
        Public Property PrintFolder As String

        ''' <summary>保存・送信したメールを書き出すフォルダ（メールクライアントの代替。相対パスはアプリケーションフォルダから）</summary>
        Public Property MailFolder As String

    End Class

End Namespace
