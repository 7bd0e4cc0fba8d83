Imports System.IO
Imports System.Text
Imports System.Xml.Serialization
Imports Byd.Connection

Namespace Configuration

    ''' <summary>
    ''' アプリケーション全体の設定とログイン情報
    ''' </summary>
    Public Class SystemContext

#Region " ++++ 定数 ++++ "
        ''' <summary>設定ファイル（アプリケーションフォルダからの相対パス）</summary>
        Private Const SETTINGS_FILE As String = "Configuration\Settings.XML"
#End Region

#Region " ++++ プロパティ ++++ "
        ''' <summary>システム設定</summary>
        Public Shared Property SysInfo As SystemInfo

        ''' <summary>会員ID（8 桁、空白埋め）</summary>
        Public Shared Property ComMemberID As String = String.Empty

        ''' <summary>PC ID（4 桁、空白埋め）</summary>
        Public Shared Property ComPcID As String = String.Empty

        ''' <summary>ログイングループID（30 桁、空白埋め）</summary>
        Public Shared Property LoginGroupID As String = String.Empty

        ''' <summary>ログイングループ名</summary>
        Public Shared Property LoginGroupNM As String = String.Empty

        ''' <summary>ログインユーザーID（30 桁、空白埋め）</summary>
        Public Shared Property LoginUserID As String = String.Empty

        ''' <summary>ログインユーザー名</summary>
        Public Shared Property LoginUserNM As String = String.Empty

        ''' <summary>顧客の共通利用区分</summary>
        Public Shared Property CommonCust As Integer

        ''' <summary>記事の共通利用区分</summary>
        Public Shared Property CommonKiji As Integer

        ''' <summary>端末名（ワークテーブルのキー）</summary>
        Public Shared Property MachineId As String = Environment.MachineName

        ''' <summary>
        ''' ログイン中の会員の会員辞書情報（読むたびに T070MemberDic から作る）
        ''' </summary>
        Public Shared ReadOnly Property MemberDic As MemberDicInfo
            Get
                ' A new MemberDicInfo is built and the database is queried on every read, so a
                ' caller that keeps the returned object holds a snapshot.
                Dim info As New MemberDicInfo
                Dim row As DataRow = Entity.T070MemberDic.GetCurrentComMemberInfo()
                ' With no member row, env_kbn stays an empty string, which differs from the
                ' production value "0".
                If row IsNot Nothing Then info.env_kbn = Utility.Core.ReplaceNullValueAsString(row("env_kbn"), String.Empty)
                Return info
            End Get
        End Property
#End Region

#Region " ++++ 設定の読み書き ++++ "
        ''' <summary>
        ''' 設定ファイルを読み込み、データベースに接続できることを確かめる
        ''' </summary>
        ''' <returns>True：正常、False：設定ファイルまたはデータベースが使えない</returns>
        Public Shared Function Initialize() As Boolean
            Try
                ' A missing file, or XML that does not match SystemInfo, throws here and ends in
                ' the Catch, which returns False.
                Using reader As New StreamReader(GetFullPath(SETTINGS_FILE))
                    SysInfo = DirectCast(New XmlSerializer(GetType(SystemInfo)).Deserialize(reader), SystemInfo)
                End Using
                ' The connection string is assigned before GetInstance so that the check below
                ' uses the settings just read.
                DataAccess.ConnectionString = SysInfo.ConnectionString
                ' The empty Using only creates and disposes an instance; any exception raised
                ' there is the database check failing and leads to False.
                Using da As DataAccess = DataAccess.GetInstance()
                End Using
                Return True
            Catch ex As Exception
                ' SysInfo keeps whatever was deserialized even when the database check fails
                ' afterwards.
                Utility.WriteErrLog.WriteErrLog(ex)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' 設定を設定ファイルに書き込む
        ''' </summary>
        ''' <param name="argInfo">設定</param>
        ''' <param name="argFileName">ファイル名（相対パスはアプリケーションフォルダから）</param>
        Public Shared Sub SaveSettings(ByVal argInfo As SystemInfo, ByVal argFileName As String)
            Dim serializer As New XmlSerializer(GetType(SystemInfo))
            ' False overwrites an existing file; Encoding.UTF8 writes a byte order mark at the
            ' start.
            Using writer As New StreamWriter(GetFullPath(argFileName), False, Encoding.UTF8)
                serializer.Serialize(writer, argInfo)
            End Using
        End Sub

        ''' <summary>
        ''' アプリケーションフォルダを基準にした絶対パスを返す（区切り文字 \ は実行環境の区切りに直す）
        ''' </summary>
        Private Shared Function GetFullPath(ByVal argFileName As String) As String
            ' On a system whose separator is '/', "Configuration\Settings.XML" becomes
            ' "Configuration/Settings.XML". An absolute argFileName is returned by Path.Combine
            ' unchanged, ignoring the base folder.
            Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, argFileName.Replace("\"c, Path.DirectorySeparatorChar))
        End Function
#End Region

    End Class

End Namespace
