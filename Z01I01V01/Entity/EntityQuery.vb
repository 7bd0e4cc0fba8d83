Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity

    ''' <summary>
    ''' エンティティ共通の SQL 実行補助
    ''' </summary>
    ''' <remarks>値は「パラメータ名, 値」の組で渡し、SQL 中では :名前 で参照する。</remarks>
    Friend Module EntityQuery

#Region " パラメータ "
        ''' <summary>
        ''' ログイン中の会員・端末・グループ・利用者の値に、追加の組を続けたパラメータ一覧を返します。
        ''' </summary>
        ''' <param name="argExtra">追加の「名前, 値」の組</param>
        Friend Function SessionParams(ByVal ParamArray argExtra() As Object) As Object()
            ' Session values always fill the first eight slots as name/value pairs, so the extra
            ' pairs keep the same alternation; SessionParams("kbn", "2") returns 10 elements.
            Dim params As New List(Of Object) From {
                "com_member_id", SystemContext.ComMemberID, "com_pc_id", SystemContext.ComPcID,
                "login_group_id", SystemContext.LoginGroupID, "login_user_id", SystemContext.LoginUserID}
            params.AddRange(argExtra)
            Return params.ToArray
        End Function

        ''' <summary>
        ''' 本日（yyyymmdd の数値）
        ''' </summary>
        Friend Function TodayNumber() As Integer
            ' The number is eight digits with the year first, so comparing two such numbers orders
            ' the days chronologically. It uses the local clock.
            Return CInt(DateTime.Now.ToString("yyyyMMdd"))
        End Function
#End Region

#Region " 実行 "
        ''' <summary>
        ''' 新しい接続で検索し、結果を返します。
        ''' </summary>
        Friend Function Query(ByVal argSql As String, ByVal ParamArray argParams() As Object) As DataTable
            ' The connection is opened for this one call and disposed on return; the filled
            ' DataTable stays usable afterwards.
            Using da As DataAccess = DataAccess.GetInstance
                Return QueryWith(da, argSql, argParams)
            End Using
        End Function

        ''' <summary>
        ''' 指定の接続で検索し、結果を返します。
        ''' </summary>
        Friend Function QueryWith(ByVal argDataAccess As DataAccess, ByVal argSql As String, ByVal ParamArray argParams() As Object) As DataTable
            ' QueryWith lets a caller reuse its own connection, for example the one InTransaction
            ' passes in, so the read sees that transaction's uncommitted work.
            Dim dt As New DataTable
            Using prdQuery As PreparedQuery = Prepare(argDataAccess, argSql, argParams)
                prdQuery.Fill(dt)
            End Using
            Return dt
        End Function

        ''' <summary>
        ''' 新しい接続で検索し、先頭行を返します（無ければ Nothing）。
        ''' </summary>
        Friend Function FirstRow(ByVal argSql As String, ByVal ParamArray argParams() As Object) As DataRow
            Dim dt As DataTable = Query(argSql, argParams)
            ' An empty result gives Nothing, so callers must check before indexing columns.
            If dt.Rows.Count = 0 Then Return Nothing
            Return dt.Rows(0)
        End Function

        ''' <summary>
        ''' 更新系 SQL を指定の接続で実行し、件数を返します。
        ''' </summary>
        Friend Function Execute(ByVal argDataAccess As DataAccess, ByVal argSql As String, ByVal ParamArray argParams() As Object) As Integer
            Using prdQuery As PreparedQuery = Prepare(argDataAccess, argSql, argParams)
                ' The returned count is what UpdateData in T070CliMst compares with zero to decide
                ' success.
                Return prdQuery.ExecuteNoQuery()
            End Using
        End Function

        ''' <summary>
        ''' 1つの接続のトランザクションで処理を行い、例外のときは取り消して投げ直します。
        ''' </summary>
        Friend Sub InTransaction(ByVal argWork As Action(Of DataAccess))
            Using da As DataAccess = DataAccess.GetInstance
                ' One connection is used for the whole of argWork, so every Execute in it is
                ' committed or rolled back together.
                da.BeginTransaction()
                Try
                    argWork(da)
                    ' Commit is inside the Try, so a failing commit is rolled back too.
                    da.Commit()
                Catch
                    da.Rollback()
                    ' The bare Throw rethrows the original exception with its stack trace after
                    ' the rollback; the Using block still disposes the connection.
                    Throw
                End Try
            End Using
        End Sub

        Private Function Prepare(ByVal argDataAccess As DataAccess, ByVal argSql As String, ByVal argParams() As Object) As PreparedQuery
            Dim prdQuery As PreparedQuery = argDataAccess.CreatePreparedQuery(argSql)
            ' Parameters are read in pairs: with 5 elements, i takes 0 and 2 and the last element
            ' is ignored; an empty array binds nothing. Names are given without the colon used in
            ' the SQL.
            For i As Integer = 0 To argParams.Length - 2 Step 2
                Dim name As String = CStr(argParams(i))
                Dim value As Object = argParams(i + 1)
                ' Only Integer, Decimal and Date get typed setters. Any other type, such as Long
                ' or Boolean, is bound as its ToString text.
                If TypeOf value Is Integer Then
                    prdQuery.SetInt(name, CInt(value))
                ElseIf TypeOf value Is Decimal Then
                    prdQuery.SetDecimal(name, CDec(value))
                ElseIf TypeOf value Is Date Then
                    prdQuery.SetDate(name, CDate(value))
                Else
                    ' Nothing and DBNull are both bound as a null string.
                    prdQuery.SetString(name, If(value Is Nothing OrElse value Is DBNull.Value, Nothing, value.ToString))
                End If
            Next
            Return prdQuery
        End Function
#End Region

    End Module

End Namespace
