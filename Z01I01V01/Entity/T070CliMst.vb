Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity

    ''' <summary>
    ''' 顧客マスタ（T070CliMst）
    ''' </summary>
    ''' <remarks>グループ・利用者・顧客区分（'2' = お届け先）・顧客キーごとの宛先。送り状の todoke_* 列から登録する。</remarks>
    Public Class T070CliMst

        ''' <summary>顧客マスタの列と送り状の列の対応</summary>
        Private Shared ReadOnly m_Columns As String(,) = {
            {"kokyaku1_nm", "todoke_kokyaku1_nm"}, {"kokyaku2_nm", "todoke_kokyaku2_nm"},
            {"kokyakukana1_kn", "todoke_kokyakukana1_kn"}, {"kokyakukana2_kn", "todoke_kokyakukana2_kn"},
            {"keisho_kbn", "todoke_keisho_kbn"}, {"zip", "todoke_kokyaku_zip"}, {"adr1", "todoke_kokyaku_adr1"},
            {"adr2", "todoke_kokyaku_adr2"}, {"adr3", "todoke_kokyaku_adr3"}, {"tel", "todoke_kokyaku_tel"},
            {"mail1_adr", "todoke_mail1_adr"}, {"mail2_adr", "todoke_mail2_adr"},
            {"kokyaku_jis", "todoke_kokyaku_jis"}, {"customerbar_cd", "todoke_customerbar_cd"}}

        ''' <summary>顧客キーが空のときの採番（数字だけのキーの最大 + 1 を15桁で）</summary>
        Private Const NEXT_KEY As String =
            "SELECT lpad(CAST(coalesce(max(CAST(kokyaku_key_cd AS bigint)), 0) + 1 AS varchar), 15, '0') FROM T070CliMst" &
            " WHERE login_group_id = :login_group_id AND login_user_id = :login_user_id AND kokyaku_kbn = '2'" &
            " AND kokyaku_key_cd ~ '^[0-9]{1,15}$'"

#Region " メソッド "
        ''' <summary>
        ''' 顧客キーで顧客を取得します。
        ''' </summary>
        ''' <param name="argKokyakuKey">顧客キー</param>
        ''' <param name="argLoginUserId">利用者ID</param>
        ''' <param name="argLoginGroupId">グループID</param>
        ''' <param name="argKbn">顧客区分（'2' = お届け先）</param>
        ''' <param name="argReportName">帳票名（未使用）</param>
        Public Shared Function GetAllKokyakuDataByID(ByVal argKokyakuKey As String, ByVal argLoginUserId As String, ByVal argLoginGroupId As String,
                                                     ByVal argKbn As String, ByVal argReportName As String) As DataTable
            ' Only the key is trimmed, and Nothing becomes "". The other arguments are bound as
            ' given, and a Nothing one binds as SQL NULL, which equals no row.
            Return Query("SELECT * FROM T070CliMst WHERE login_group_id = :login_group_id AND login_user_id = :login_user_id" &
                         " AND kokyaku_kbn = :kokyaku_kbn AND kokyaku_key_cd = :kokyaku_key_cd",
                         "login_group_id", argLoginGroupId, "login_user_id", argLoginUserId, "kokyaku_kbn", argKbn,
                         "kokyaku_key_cd", If(argKokyakuKey, String.Empty).Trim)
        End Function

        ''' <summary>
        ''' 送り状の行のお届け先を顧客として登録します（顧客キーが空なら採番）。
        ''' </summary>
        ''' <param name="argDataAccess">データアクセス</param>
        ''' <param name="argRow">送り状の行</param>
        ''' <param name="argCount">処理件数</param>
        ''' <param name="argSuccess">成功件数</param>
        ''' <param name="argError">エラー件数</param>
        Public Shared Sub InsertData(ByVal argDataAccess As DataAccess, ByVal argRow As DataRow,
                                     ByRef argCount As Integer, ByRef argSuccess As Integer, ByRef argError As Integer)
            ' The count is raised before the Try, so each call adds one to argCount and then one
            ' to either argSuccess or argError.
            argCount += 1
            ' The same name sequence builds both the column list and the :name placeholders, so
            ' each value lines up with its column.
            Dim names As IEnumerable(Of String) = ColumnNames()
            Try
                ' kokyaku_kbn is fixed at '2'. nullif turns an empty key into NULL, and coalesce
                ' then runs NEXT_KEY over this group and user's all-digit keys. With keys
                ' "000000000000041" and "ABC", "ABC" fails the regex and the new key is
                ' "000000000000042"; with no numeric keys it is "000000000000001".
                Execute(argDataAccess, "INSERT INTO T070CliMst (login_group_id, login_user_id, kokyaku_kbn, kokyaku_key_cd, " &
                        String.Join(", ", names) & ", koshin_ymd) VALUES (:login_group_id, :login_user_id, '2'," &
                        " coalesce(nullif(:kokyaku_key_cd, ''), (" & NEXT_KEY & ")), :" & String.Join(", :", names) &
                        ", CURRENT_TIMESTAMP)", RowParams(argRow, RowValue(argRow, "todoke_kokyaku_key_cd")))
                argSuccess += 1
            Catch ex As Exception
                ' The failure is counted, not rethrown, so the caller's loop and connection carry
                ' on with the next row.
                argError += 1
            End Try
        End Sub

        ''' <summary>
        ''' 送り状の行のお届け先で顧客を更新します。
        ''' </summary>
        ''' <param name="argDataAccess">データアクセス</param>
        ''' <param name="argRow">送り状の行</param>
        ''' <param name="argKokyakuKey">顧客キー</param>
        ''' <param name="argCount">処理件数</param>
        ''' <param name="argSuccess">成功件数</param>
        ''' <param name="argError">エラー件数</param>
        Public Shared Sub UpdateData(ByVal argDataAccess As DataAccess, ByVal argRow As DataRow, ByVal argKokyakuKey As String,
                                     ByRef argCount As Integer, ByRef argSuccess As Integer, ByRef argError As Integer)
            argCount += 1
            Try
                ' Success means at least one row changed. A key with no matching row updates 0
                ' rows and counts as an error; no insert is attempted.
                If Execute(argDataAccess, "UPDATE T070CliMst SET " &
                           String.Join(", ", ColumnNames().Select(Function(n) n & " = :" & n)) & ", koshin_ymd = CURRENT_TIMESTAMP" &
                           " WHERE login_group_id = :login_group_id AND login_user_id = :login_user_id AND kokyaku_kbn = '2'" &
                           " AND kokyaku_key_cd = :kokyaku_key_cd", RowParams(argRow, argKokyakuKey.Trim)) > 0 Then
                    argSuccess += 1
                Else
                    argError += 1
                End If
            Catch ex As Exception
                argError += 1
            End Try
        End Sub
#End Region

#Region " Private処理 "
        Private Shared Function ColumnNames() As IEnumerable(Of String)
            ' This yields the first element of each m_Columns pair (the master column names) in
            ' table order, 14 names in all.
            Return Enumerable.Range(0, m_Columns.GetLength(0)).Select(Function(i) m_Columns(i, 0))
        End Function

        Private Shared Function RowValue(ByVal argRow As DataRow, ByVal argName As String) As String
            If Not argRow.Table.Columns.Contains(argName) Then Return String.Empty
            ' The cell is converted by DBHelper.GetString and then trimmed.
            Return DBHelper.GetString(argRow(argName)).Trim
        End Function

        ''' <summary>
        ''' ログイン中のグループ・利用者、顧客キーと各列の値のパラメータ
        ''' </summary>
        Private Shared Function RowParams(ByVal argRow As DataRow, ByVal argKey As String) As Object()
            ' Group and user always come from the session, not from the row, so only the logged-in
            ' user's rows are written or matched.
            Dim params As New List(Of Object) From {"login_group_id", SystemContext.LoginGroupID,
                                                    "login_user_id", SystemContext.LoginUserID, "kokyaku_key_cd", argKey}
            For i As Integer = 0 To m_Columns.GetLength(0) - 1
                params.AddRange({m_Columns(i, 0), RowValue(argRow, m_Columns(i, 1))})
            Next
            Return params.ToArray
        End Function
#End Region

    End Class

End Namespace
