' Stand-in for the outside library Byd.Connection (database access of the label-printing client).
' It hands every call on to Npgsql 5.0.7 and PostgreSQL 15, which stand in for SQL Server here;
' SqlHelper emits only SQL that stubs/sqlserver-compat.sql covers.
Imports Npgsql
Imports NpgsqlTypes

Namespace Byd.Connection

    ''' <summary>
    ''' データベースの種類
    ''' </summary>
    Public Enum EnumSQLType
        AccessDataBase = 0
        MSSQLServer = 1
    End Enum

    ''' <summary>
    ''' データベース接続（1インスタンス = 1接続。同じスレッドでトランザクション中は GetInstance がその接続を共有する）
    ''' </summary>
    Public Class DataAccess
        Implements IDisposable

        Private m_Connection As NpgsqlConnection
        Private m_Transaction As NpgsqlTransaction
        ''' <summary>このスレッドでトランザクション中のインスタンス</summary>
        <ThreadStatic> Private Shared s_Current As DataAccess
        ''' <summary>トランザクション中に GetInstance で得た場合の、接続とトランザクションを貸すインスタンス</summary>
        Private m_Owner As DataAccess

        ''' <summary>
        ''' 接続文字列（SystemContext.Initialize が設定する）
        ''' </summary>
        Public Shared Property ConnectionString As String

        ''' <summary>
        ''' 新しい接続を開いて返します。このスレッドでトランザクション中なら、その接続とトランザクションを共有するものを返します。
        ''' </summary>
        Public Shared Function GetInstance() As DataAccess
            If s_Current IsNot Nothing Then Return New DataAccess With {.m_Owner = s_Current}
            Dim da As New DataAccess
            da.m_Connection = New NpgsqlConnection(ConnectionString)
            da.m_Connection.Open()
            Return da
        End Function

        ''' <summary>
        ''' SQL 文を準備します。
        ''' </summary>
        Public Function CreatePreparedQuery(ByVal argSql As String) As PreparedQuery
            Return New PreparedQuery(Me, argSql)
        End Function

        ''' <summary>
        ''' トランザクションを開始します。
        ''' </summary>
        Public Sub BeginTransaction()
            OpenConnection()
            m_Transaction = m_Connection.BeginTransaction()
            s_Current = Me
        End Sub

        ''' <summary>
        ''' トランザクションを確定します。
        ''' </summary>
        Public Sub Commit()
            m_Transaction.Commit()
            EndTransaction()
        End Sub

        ''' <summary>
        ''' トランザクションを取り消します。
        ''' </summary>
        Public Sub Rollback()
            If m_Transaction Is Nothing Then Return
            m_Transaction.Rollback()
            EndTransaction()
        End Sub

        Private Sub EndTransaction()
            m_Transaction.Dispose()
            m_Transaction = Nothing
            If s_Current Is Me Then s_Current = Nothing
            m_Connection.Close()
        End Sub

        ''' <summary>
        ''' コマンドを接続（とトランザクション）に結び付けます。
        ''' </summary>
        Friend Sub Attach(ByVal argCommand As NpgsqlCommand)
            If m_Owner IsNot Nothing Then
                m_Owner.Attach(argCommand)
                Return
            End If
            OpenConnection()
            argCommand.Connection = m_Connection
            argCommand.Transaction = m_Transaction
        End Sub

        ''' <summary>
        ''' トランザクション外では実行のたびに接続をプールへ返します（呼び出し側が Dispose しなくても残らない）。
        ''' </summary>
        Friend Sub Release()
            If m_Owner IsNot Nothing Then
                m_Owner.Release()
            ElseIf m_Transaction Is Nothing Then
                m_Connection.Close()
            End If
        End Sub

        Private Sub OpenConnection()
            If m_Connection.State <> ConnectionState.Open Then m_Connection.Open()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If m_Owner IsNot Nothing Then Return
            If m_Transaction IsNot Nothing Then Rollback()
            m_Connection.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' 準備済み SQL 文（:name のパラメータ付き）
    ''' </summary>
    Public Class PreparedQuery
        Implements IDisposable

        Private m_DataAccess As DataAccess
        Private m_Command As NpgsqlCommand
        Private m_Columns As New List(Of KeyValuePair(Of String, NpgsqlDbType))

        Friend Sub New(ByVal argDataAccess As DataAccess, ByVal argSql As String)
            m_DataAccess = argDataAccess
            m_Command = New NpgsqlCommand(argSql)
        End Sub

#Region " パラメータ "
        ''' <summary>Insert(DataTable) で使う文字列列を宣言します。</summary>
        Public Sub SetString(ByVal argName As String)
            m_Columns.Add(New KeyValuePair(Of String, NpgsqlDbType)(argName, NpgsqlDbType.Text))
        End Sub

        ''' <summary>Insert(DataTable) で使う整数列を宣言します。</summary>
        Public Sub SetInt(ByVal argName As String)
            m_Columns.Add(New KeyValuePair(Of String, NpgsqlDbType)(argName, NpgsqlDbType.Integer))
        End Sub

        Public Sub SetString(ByVal argName As String, ByVal argValue As String)
            SetValue(argName, NpgsqlDbType.Text, argValue)
        End Sub

        Public Sub SetInt(ByVal argName As String, ByVal argValue As Integer)
            SetValue(argName, NpgsqlDbType.Integer, argValue)
        End Sub

        Public Sub SetLong(ByVal argName As String, ByVal argValue As Long)
            SetValue(argName, NpgsqlDbType.Bigint, argValue)
        End Sub

        Public Sub SetDecimal(ByVal argName As String, ByVal argValue As Decimal)
            SetValue(argName, NpgsqlDbType.Numeric, argValue)
        End Sub

        Public Sub SetDouble(ByVal argName As String, ByVal argValue As Double)
            SetValue(argName, NpgsqlDbType.Double, argValue)
        End Sub

        Public Sub SetDate(ByVal argName As String, ByVal argValue As Date)
            SetValue(argName, NpgsqlDbType.Timestamp, argValue)
        End Sub

        Private Sub SetValue(ByVal argName As String, ByVal argType As NpgsqlDbType, ByVal argValue As Object)
            If argValue Is Nothing OrElse argValue Is DBNull.Value OrElse
                (argType <> NpgsqlDbType.Text AndAlso TypeOf argValue Is String AndAlso CStr(argValue).Trim = String.Empty) Then
                argValue = DBNull.Value
            ElseIf argType = NpgsqlDbType.Integer Then
                argValue = Convert.ToInt32(argValue)
            ElseIf argType = NpgsqlDbType.Text Then
                argValue = argValue.ToString
            End If
            If m_Command.Parameters.Contains(argName) Then m_Command.Parameters.RemoveAt(argName)
            m_Command.Parameters.Add(New NpgsqlParameter(argName, argType) With {.Value = argValue})
        End Sub
#End Region

#Region " 実行 "
        ''' <summary>
        ''' 結果を DataTable に読み込み、行数を返します。
        ''' </summary>
        Public Function Fill(ByVal argTable As DataTable) As Integer
            m_DataAccess.Attach(m_Command)
            Try
                Using adapter As New NpgsqlDataAdapter(m_Command)
                    Return adapter.Fill(argTable)
                End Using
            Finally
                m_DataAccess.Release()
            End Try
        End Function

        ''' <summary>
        ''' 結果の先頭行を返します（無ければ Nothing）。
        ''' </summary>
        Public Function GetFirstRow() As DataRow
            Dim dt As New DataTable
            If Fill(dt) = 0 Then Return Nothing
            Return dt.Rows(0)
        End Function

        ''' <summary>
        ''' 更新系 SQL を実行し、件数を返します。
        ''' </summary>
        Public Function ExecuteNoQuery() As Integer
            m_DataAccess.Attach(m_Command)
            Try
                Return m_Command.ExecuteNonQuery()
            Finally
                m_DataAccess.Release()
            End Try
        End Function

        ''' <summary>
        ''' 宣言した列（SetString/SetInt の1引数版）の値を1行ずつ結び付けて実行し、件数の合計を返します。
        ''' </summary>
        Public Function Insert(ByVal argTable As DataTable) As Integer
            Dim count As Integer = 0
            For Each row As DataRow In argTable.Rows
                For Each col As KeyValuePair(Of String, NpgsqlDbType) In m_Columns
                    SetValue(col.Key, col.Value, row(col.Key))
                Next
                count += ExecuteNoQuery()
            Next
            Return count
        End Function

        Public Sub Close()
            m_Command.Dispose()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            m_Command.Dispose()
        End Sub
#End Region
    End Class

    ''' <summary>
    ''' SQL 文字列の組み立て補助
    ''' </summary>
    Public NotInheritable Class SqlHelper
        Private Sub New()
        End Sub

        ''' <summary>値を引用符付きの文字列リテラルにします（Nothing/DBNull は NULL）。</summary>
        Public Shared Function GetSqlCharForString(ByVal argValue As Object) As String
            If argValue Is Nothing OrElse argValue Is DBNull.Value Then Return "NULL"
            Return "'" & ConvertSingleQuot(argValue.ToString) & "'"
        End Function

        ''' <summary>単一引用符を二重にします。</summary>
        Public Shared Function ConvertSingleQuot(ByVal argValue As String) As String
            If argValue Is Nothing Then Return String.Empty
            Return argValue.Replace("'", "''")
        End Function

        ''' <summary>「値 BETWEEN 開始列 AND 終了列」の後半を返します。</summary>
        Public Shared Function ConvertSqlBetween(ByVal argFromColumn As String, ByVal argToColumn As String) As String
            Return " BETWEEN " & argFromColumn & " AND " & argToColumn & " "
        End Function

        ''' <summary>本日を yyyyMMdd の数値リテラルで返します。</summary>
        Public Shared Function ConvertSqlDataToLng() As String
            Return DateTime.Now.ToString("yyyyMMdd")
        End Function

        ''' <summary>データベースの現在日時の式を返します。</summary>
        Public Shared Function ConvertSqlDate() As String
            Return "GETDATE()"
        End Function
    End Class

    ''' <summary>
    ''' 読み取った値の変換補助
    ''' </summary>
    Public NotInheritable Class DBHelper
        Private Sub New()
        End Sub

        ''' <summary>文字列にします（Nothing/DBNull は空文字）。</summary>
        Public Shared Function GetString(ByVal argValue As Object) As String
            If argValue Is Nothing OrElse argValue Is DBNull.Value Then Return String.Empty
            Return argValue.ToString
        End Function

        ''' <summary>日時にします（Nothing/DBNull は Date.MinValue）。</summary>
        Public Shared Function GetDateTime(ByVal argValue As Object) As Date
            If argValue Is Nothing OrElse argValue Is DBNull.Value Then Return Date.MinValue
            Return Convert.ToDateTime(argValue)
        End Function
    End Class

End Namespace
