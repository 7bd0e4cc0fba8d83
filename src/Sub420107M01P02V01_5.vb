' Imports a cash-on-delivery summary settlement CSV file into the database, and remembers the last
' file path used for each login context. A click on the import button locks a record range, then
' reads the file twice. The first pass checks the layout. It detects one of two formats from the
' first line and, for the normal format, checks the trailer's record count. The second pass
' updates one record per line inside a single transaction, which is committed only if every line
' succeeds. The path is saved to an XML file under the Configuration folder, and InitializeForm
' reads it back to prefill the path box.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports System.Xml
Imports System.IO
Imports Byd

''' <summary>
''' Import dialog built on BaseSubForm; the path text box drives the whole flow, and the shared
''' counter is updated as rows are written.
''' </summary>
Public Class Sub420107M01P02V01_5
    Inherits BaseSubForm

    ''' <summary>対象データ名</summary>
    Public Const FORM_DATA_NM As String = "代引まとめ精算データ取込"
    ''' <summary>入出荷区分</summary>
    Public Const FORM_INOUT_TYPE As String = "1"
    ''' <summary>代引まとめ更新レコード数</summary>
    Public Shared matome_count As Integer = 0

    ''' <summary>
    ''' Member ID shown in the label when non-empty; otherwise the label falls back to
    ''' SystemContext.ComMemberID.
    ''' </summary>
    Private m_Member As String
    Private m_UserID As String
    Private m_GroupID As String
    Private m_Filter As String = String.Empty
    ''' <summary>
    ''' Holds the imported file path only after a successful import, so SaveFormInfo writes exactly
    ''' the path that was just used.
    ''' </summary>
    Private m_Path As String = String.Empty

    ''' <summary>
    ''' コンストラクタ処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        Call InitializeComponent()
        ' The shared counter is reset per form instance, so it counts only the updates made
        ' through this dialog.
        matome_count = 0

        If SystemContext.Initialize = False Then Exit Sub
    End Sub

    ''' <summary>
    ''' 初期化処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub Initialize()
        Call MyBase.Initialize()

        ' 画面入力項目の初期値設定
        Me.lblMemberID.Text = "会員ID：" & _
                        IIf(m_Member = String.Empty, _
                            SystemContext.ComMemberID, m_Member).ToString
        ' With no login group the group label is blanked and the user label is moved up 25 pixels,
        ' so no empty gap is left.
        If String.IsNullOrEmpty(SystemContext.LoginGroupID.Trim) Then
            Me.lblGroup.Text = ""
            Me.lblUserNM.Location = New Point(Me.lblUserNM.Location.X, Me.lblUserNM.Location.Y - 25)
        Else
            Me.lblGroup.Text = "グループ：" & SystemContext.LoginGroupNM
        End If
        Me.lblUserNM.Text = "ユーザー：" & SystemContext.LoginUserNM

        ' 操作制御内の処理
        Me.m_Controls.Add(Me.txtPath)
        ' The path box and import button are added to the base class's m_Controls collection so
        ' the base form can manage them.
        Me.m_Controls.Add(Me.btnImport)

    End Sub

    ''' <summary>
    ''' 画面初期化処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeForm()

        MyBase.InitializeForm()

        '画面のファイルパスが未設定の場合
        If Me.txtPath.Text = String.Empty Then
            Dim FilePath As String = String.Empty
            ' GetBefFilePath returns True with an empty path when no saved row matches, so the box
            ' may be set to an empty string; it is only filled when the box was empty to begin
            ' with.
            If Me.GetBefFilePath(FORM_DATA_NM, FilePath) Then
                Me.txtPath.Text = FilePath
            End If
        End If

    End Sub

    ''' <summary>
    ''' 取込ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click

        ' The Finally of this outer Try always releases the lock, including on every early Exit
        ' Sub after the lock is taken and on a rethrown exception.
        Try
            '----------------------------------------------------------------
            'データロック制御
            '----------------------------------------------------------------
            'ロックデータの生成
            Dim lowKey As String = "000000000000000000000000"
            Dim hiKey As String = "ZZZZZZZZZZZZZZZZZZZZZZZZ"

            Dim errMsg As String = String.Empty
            'データのロック
            If T070XclCtl.LockRec(DeliveryLabelForm.MAIN_PG_ID, _
                                  DeliveryLabelForm.MATOME_PG_ID, _
                                  DeliveryLabelForm.Kosin_Kbn,
                                  lowKey, _
                                  hiKey, _
                                  errMsg) = False Then
                ' If locking fails, the message comes from LockRec through errMsg and nothing is
                ' read; the Finally block still calls UnLockRec.
                MessageBox.Show(errMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' The file must exist before either pass opens it; otherwise an error is shown and no
            ' reader is created.
            If System.IO.File.Exists(Me.txtPath.Text) = False Then

                MessageBox.Show(MessageManger.GetMessage("E0742019020"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub

            End If

            Dim enc As System.Text.Encoding
            ' Both passes read the CSV as Shift-JIS, so files saved in another encoding will split
            ' or compare wrongly.
            enc = System.Text.Encoding.GetEncoding("Shift-JIS")

            Dim separatechar As Char = ","c
            Dim lineCount As Integer = 0
            Dim trailerCount As Integer = 0
            Dim msg As String = String.Empty
            Dim sokinDate As String = String.Empty

            ' Reflects the result of the last update attempted; because the loop stops at the
            ' first failure, it is True at the end only when every line updated.
            Dim sokinUpdateChuFlag As Boolean = False
            Dim isKessaiData As Boolean = False
            'ファイルの初読み込み処理（整合チェック、ヘッダ・データ行・トレイラーの件数チェック）
            'ファイルチェックのため、Dispose処理にて解放
            Using hReader As New System.IO.StreamReader(Me.txtPath.Text, enc)
                Try
                    ' An empty file is rejected before any format detection, so the second pass
                    ' never runs on zero lines.
                    If hReader.Peek() <= -1 Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019210", New String() {"データ取込ファイル"}),
                                        "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    'ループでデータ読込み
                    While hReader.Peek() > -1

                        'Array変数の初期化
                        Dim splitResult() As String = Nothing

                        '1行読み込み
                        Dim strLine As String = hReader.ReadLine()

                        'Vista対応
                        strLine = Utility.Core.strVistaMojiOkikaeru(strLine)

                        'カンマで区切る
                        splitResult = strLine.Split(separatechar)

                        ' The format is decided once, from the first line only: 43 comma-separated
                        ' fields select the settlement-date layout and every later line must also
                        ' have 43 fields; any other count selects the header/data/trailer layout.
                        If ((lineCount = 0) And (splitResult.Length = 43)) Then
                            isKessaiData = True
                        End If

                        ' A check that fails with a message ends the import before any database
                        ' work; msg is always set on the False paths of both check functions.
                        If isKessaiData = True Then
                            '決済日データ項目チェック
                            If CheckKessaiDataItem(splitResult, msg) = False Then
                                If msg <> String.Empty Then
                                    MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    '処理終了の場合、ファイルを閉じる
                                    hReader.Close()
                                    Exit Sub
                                End If
                            End If
                        Else
                            '通常データ項目チェック
                            If CheckDataItem(splitResult, msg, sokinDate, trailerCount) = False Then
                                If msg <> String.Empty Then
                                    MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    '処理終了の場合、ファイルを閉じる
                                    hReader.Close()
                                    Exit Sub
                                End If
                            End If
                        End If

                        ' Counts every line, including the header and trailer, for comparison with
                        ' the trailer's count.
                        lineCount = lineCount + 1

                    End While

                    ' For the normal layout, the trailer's count must equal the total number of
                    ' lines, including the header and trailer: a header, 3 data lines and a
                    ' trailer give 5 lines, so the trailer must carry 5. The settlement-date
                    ' layout has no trailer, so the check is skipped.
                    If (trailerCount <> lineCount) And (isKessaiData = False) Then

                        MessageBox.Show(MessageManger.GetMessage("E0742019216", New String() {"データ件数"}),
                                        "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub

                    End If

                Catch ex As System.Exception

                    Throw ex

                Finally
                    'ファイル閉じる
                    hReader.Close()
                End Try
            End Using

            '実データの取込処理（該当社内シーケンスのレコード更新により取り込みを行う。）
            Using reader As New System.IO.StreamReader(Me.txtPath.Text, enc)
                Try
                    ' One DataAccess instance and one transaction cover all lines, so the file is
                    ' applied either completely or not at all.
                    Using dAccess As Byd.Connection.DataAccess = Byd.Connection.DataAccess.GetInstance

                        '処理データ更新のためトランザクション開始
                        dAccess.BeginTransaction()

                        'ループでデータ読込み
                        While reader.Peek() > -1
                            'Array変数の初期化
                            Dim splitResult() As String = Nothing

                            '1行読み込み
                            Dim strLine As String = reader.ReadLine()

                            'Vista対応
                            strLine = Utility.Core.strVistaMojiOkikaeru(strLine)

                            'カンマで区切る
                            splitResult = strLine.Split(separatechar)

                            'DBデータ更新
                            If isKessaiData = True Then
                                ' The first line that fails to update ends the loop, leaving the
                                ' flag False so that the transaction is rolled back below.
                                If UpdateKessaiData(dAccess, splitResult) Then
                                    sokinUpdateChuFlag = True
                                Else
                                    sokinUpdateChuFlag = False
                                    Exit While
                                End If
                            Else
                                If UpdateData(dAccess, splitResult, sokinDate) Then
                                    sokinUpdateChuFlag = True
                                Else
                                    sokinUpdateChuFlag = False
                                    Exit While
                                End If
                            End If
                        End While

                        '更新が全て終わった場合、処理を確定しメッセージを表示
                        If sokinUpdateChuFlag = True Then

                            'コミット
                            dAccess.Commit()

                            ' After the commit the success message is shown and the form is
                            ' closed; execution still continues afterward to save the path and
                            ' unlock.
                            MessageBox.Show(MessageManger.GetMessage("I0742010013", New String() {"代引まとめ精算情報"}),
                                            "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.Close()

                        Else

                            'ロールバック
                            dAccess.Rollback()

                            ' On rollback, Exit Sub skips saving the path, so a failed file is not
                            ' remembered; the outer Finally still unlocks.
                            MessageBox.Show(MessageManger.GetMessage("E0742019013"),
                                            "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub

                        End If
                    End Using
                Catch ex As System.Exception

                    Throw ex

                Finally
                    'ファイル閉じる
                    reader.Close()
                End Try
            End Using

            '成功して終了時、前回パスを保存
            m_Path = Me.txtPath.Text
            ' Runs only after a committed import, persisting m_Path for the next time the form
            ' opens.
            Me.SaveFormInfo()

        Catch ex As Exception
            Throw ex
        Finally

            Dim errMsg As String = String.Empty

            'データのアンロック
            If T070XclCtl.UnLockRec(DeliveryLabelForm.MAIN_PG_ID, _
                                  DeliveryLabelForm.MATOME_PG_ID, _
                                  errMsg) = False Then
                MessageBox.Show(errMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' 戻るボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        '処理をキャンセルする
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' データ項目チェック
    ''' </summary>
    ''' <param name="argSplitResult"></param>
    ''' <param name="msg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckDataItem(ByVal argSplitResult() As String, _
                                   ByRef msg As String, _
                                   ByRef argSokinDate As String, _
                                   ByRef argTrailerCount As Integer) As Boolean
        ' The first field is the record type; CType failures and index errors inside the Try both
        ' become the generic E0742019013 message.
        Try
            Select Case argSplitResult(0)

                ' Header record: exactly 25 fields; field 1 is kept as the remittance date that
                ' the second pass applies to every data line.
                Case "1"
                    'ヘッダデータの項目数
                    If (argSplitResult.Length <> 25) Then
                        msg = MessageManger.GetMessage("E0742019216", New String() {"データレイアウト"})
                        Return False
                    End If
                    '全項目チェックはMapChkを使用
                    argSokinDate = argSplitResult(1)

                ' Data record: only the field count of 10 is checked here; the values are
                ' converted in UpdateData.
                Case "2"
                    'データ行の項目数
                    If (argSplitResult.Length <> 10) Then
                        msg = MessageManger.GetMessage("E0742019216", New String() {"データレイアウト"})
                        Return False
                    End If

                    '全項目チェックはMapChkを使用

                Case "8"
                    'トレーラーの項目数
                    If (argSplitResult.Length <> 10) Then
                        msg = MessageManger.GetMessage("E0742019216", New String() {"データレイアウト"})
                        Return False
                    End If

                    ' Trailer record: field 1 must be non-empty and convert to Integer, becoming
                    ' the expected line count; text such as "abc" throws and is reported through
                    ' the Catch.
                    If (argSplitResult(1) = String.Empty) Then
                        msg = MessageManger.GetMessage("E0742019216", New String() {"データレイアウト"})
                        Return False
                    End If

                    argTrailerCount = CType(argSplitResult(1), Integer)
                ' Any record type other than "1", "2" or "8" rejects the whole file.
                Case Else
                    msg = MessageManger.GetMessage("E0742019216", New String() {"データレイアウト"})
                    Return False
            End Select
        Catch ex As Exception
            msg = MessageManger.GetMessage("E0742019013")
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' データ項目チェック
    ''' </summary>
    ''' <param name="argSplitResult"></param>
    ''' <param name="msg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckKessaiDataItem(ByVal argSplitResult() As String, _
                                   ByRef msg As String) As Boolean
        Try

            ' The settlement-date layout checks only the field count; field values are converted
            ' later in UpdateKessaiData.
            If (argSplitResult.Length <> 43) Then
                msg = MessageManger.GetMessage("E0742019216", New String() {"データレイアウト"})
                Return False
            End If

        Catch ex As Exception
            msg = MessageManger.GetMessage("E0742019013")
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' データの更新
    ''' </summary>
    ''' <param name="dAccess"></param>
    ''' <param name="argSplitResult"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdateData(ByVal dAccess As Byd.Connection.DataAccess, _
                                ByVal argSplitResult() As String, _
                                ByRef argSokinDate As String) As Boolean
        Try
            Dim bukky_sousa_kbn As String = String.Empty

            ' Header and trailer lines pass without any database change; only type "2" lines
            ' update records.
            Select Case argSplitResult(0)
                Case "1", "8"
                    Return True

                Case "2"
                    ' Field 3 is shifted down by one, so "1" becomes "0" and "3" becomes "2"; any
                    ' other value leaves the code as an empty string.
                    If (argSplitResult(3).Trim = "1") Then
                        bukky_sousa_kbn = "0"
                    ElseIf (argSplitResult(3).Trim = "2") Then
                        bukky_sousa_kbn = "1"
                    ElseIf (argSplitResult(3).Trim = "3") Then
                        bukky_sousa_kbn = "2"
                    ElseIf (argSplitResult(3).Trim = "4") Then
                        bukky_sousa_kbn = "3"
                    End If
                    '該当データ更新
                    If Not (T070DpcPlnTrxHer.UpdateMatomeSeisan(dAccess, _
                                                                argSplitResult(2), _
                                                                argSokinDate, _
                                                                argSplitResult(1),
                                                                bukky_sousa_kbn,
                                                                CType(argSplitResult(4), Integer),
                                                                CType(argSplitResult(5), Integer),
                                                                CType(argSplitResult(6), Integer))) Then
                        Return False
                    End If
                    ' Counted only after UpdateMatomeSeisan reports success; the count is not
                    ' reduced if a later line causes a rollback.
                    matome_count = matome_count + 1
            End Select

        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' データの更新
    ''' </summary>
    ''' <param name="dAccess"></param>
    ''' <param name="argSplitResult"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdateKessaiData(ByVal dAccess As Byd.Connection.DataAccess, _
                                ByVal argSplitResult() As String) As Boolean
        ' Passes fields 5, 10 and 30 as strings, a literal "0", and fields 13 and 18 converted to
        ' Integer; a conversion failure or a False result aborts the whole import.
        Try
            '該当データ更新
            If Not (T070DpcPlnTrxHer.UpdateMatomeKessai(dAccess, _
                                                        argSplitResult(5),
                                                        argSplitResult(10),
                                                        argSplitResult(30),
                                                        "0",
                                                        CType(argSplitResult(13), Integer),
                                                        CType(argSplitResult(18), Integer))) Then
                Return False
            End If
            ' Incremented once for each settlement-date line that updated successfully.
            matome_count = matome_count + 1

        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' ファイルパスをXMLに書き込み
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveFormInfo()

        Dim sfs As System.IO.FileStream = Nothing
        Dim sw As System.IO.StreamWriter = Nothing
        ' パス作成（マニフェスト(XML)パス）
        Dim folderPath As String = Application.StartupPath & "\Configuration"
        ' Without an existing Configuration folder nothing is saved, and the folder is not
        ' created.
        If Not System.IO.Directory.Exists(folderPath) Then
            Exit Sub
        End If
        ' ファイルパス作成処理
        Dim XMLPath As String = folderPath & "\FilePath.xml"
        ' XMLファイル読込（存在しない場合、項目が設定されているテーブルを取得）
        Dim ds As DataSet = LoadFormInfo()
        ' テーブルの取得
        Dim table As DataTable = ds.Tables(0)

        ' ファイル存在可否チェック
        If (System.IO.File.Exists(XMLPath)) Then
            ' ファイルが既に存在している場合、削除
            System.IO.File.Delete(XMLPath)
        End If

        Try

            Dim addflg As Boolean = True

            ' Every row matching all six keys has its path replaced, and any match prevents a new
            ' row from being added, so each login context keeps one entry for this data name.
            For i As Integer = 0 To table.Rows.Count - 1
                '会員ID・PC識別ID・ログイングループID・ログインユーザーID・データ名が既に存在している場合は置き換え
                If (table.Rows(i)("com_member_id") = SystemContext.ComMemberID.Trim AndAlso _
                    table.Rows(i)("com_pc_id") = SystemContext.ComPcID.Trim AndAlso _
                    table.Rows(i)("login_group_id") = SystemContext.LoginGroupID.Trim AndAlso _
                    table.Rows(i)("login_user_id") = SystemContext.LoginUserID.Trim AndAlso _
                    table.Rows(i)("io_kbn") = FORM_INOUT_TYPE AndAlso _
                    table.Rows(i)("data_nm") = FORM_DATA_NM) Then

                    table.Rows(i)("file_path") = m_Path
                    addflg = False
                End If
            Next

            ' A new row is appended only when no existing row matched, carrying the same six keys
            ' used by GetBefFilePath.
            If addflg = True Then

                '出力データの設定（会員ID、PC識別ID、ログイングループID、ログインユーザーID、入出荷区分、対象データ名、取込ファイルパス）
                Dim row As DataRow = table.NewRow
                row("com_member_id") = SystemContext.ComMemberID.Trim
                row("com_pc_id") = SystemContext.ComPcID.Trim
                row("login_group_id") = SystemContext.LoginGroupID.Trim
                row("login_user_id") = SystemContext.LoginUserID.Trim
                row("io_kbn") = FORM_INOUT_TYPE
                row("data_nm") = FORM_DATA_NM
                row("file_path") = m_Path
                table.Rows.Add(row)
            End If

            '書き込みファイルの設定
            sfs = New System.IO.FileStream(XMLPath, _
                                           System.IO.FileMode.Create)
            ' The whole DataSet is rewritten as UTF-16 XML in a newly created file; any exception
            ' in this block is swallowed, so a failed save is silent.
            sw = New StreamWriter(sfs, System.Text.Encoding.Unicode)
            'XMLファイル書き込み
            sw.Write(ds.GetXml)
            sw.Flush()
            ' ファイルクローズ処理
            sw.Close()
            sfs.Close()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' XMLファイルの読込み
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LoadFormInfo() As DataSet

        ' The seven-column table defined here is the schema used both for a fresh file and as the
        ' fallback when reading fails.
        Dim ds As New DataSet
        Dim table As New DataTable

        ' フォルダパスの作成（マニフェスト(XML)フォルダパス）
        Dim folderPath As String = Application.StartupPath & "\Configuration"
        ' パスの作成（マニフェスト（XML)パス）
        Dim XMLPath As String = folderPath & "\FilePath.xml"

        ' 読込みテーブルの設定
        table.Columns.Add("com_member_id")
        table.Columns.Add("com_pc_id")
        table.Columns.Add("login_group_id")
        table.Columns.Add("login_user_id")
        table.Columns.Add("io_kbn")
        table.Columns.Add("data_nm")
        table.Columns.Add("file_path")
        Try
            'XMLファイルの読込み
            If System.IO.File.Exists(XMLPath) Then
                Dim settings As New XmlReaderSettings()
                ' DTD processing is prohibited and no resolver is set, so the XML reader does not
                ' process a DTD or resolve outside resources.
                settings.DtdProcessing = DtdProcessing.Prohibit
                settings.XmlResolver = Nothing
                Using reader As XmlReader = XmlReader.Create(XMLPath, settings)
                    ds.ReadXml(reader)
                End Using
            End If

        Catch ex As Exception
            'XMLファイルが存在しない

        Finally
            ' Guarantees that Tables(0) exists for the callers: if the file is missing, unreadable
            ' or holds no table, the empty default table is added.
            If ds.Tables.Count = 0 Then
                'XMLファイルが存在しない、またはExceptionが発生した場合
                ds.Tables.Add(table)
            End If

        End Try

        Return ds

    End Function

    ''' <summary>
    ''' 前回ファイルパス情報を取得する
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetBefFilePath(ByVal argDataNM As String, _
                                    ByRef FilePath As String) As Boolean

        ' The out value starts empty so that every return path leaves a defined string.
        FilePath = ""

        Dim ds As DataSet = Me.LoadFormInfo
        Dim table As DataTable = ds.Tables(0)

        If table Is Nothing Then
            '前回ファイルパス情報テーブルが存在しない場合
            Return False
        End If

        ' No saved rows gives False, which leaves the path box untouched in InitializeForm.
        If table.Rows.Count = 0 Then
            'テーブルに１行データが存在しない場合
            Return False
        End If

        Try
            '前回ファイルパス情報取得（同業者IDとPC識別ID、ログイングループID、ログインユーザーID、入出荷区分、対象データ名が一致する場合）
            For i As Integer = 0 To table.Rows.Count - 1
                ' Keys are compared against the trimmed context values, so they must match how
                ' SaveFormInfo stored them; the first match wins.
                If (table.Rows.Item(i)("com_member_id") = SystemContext.ComMemberID.Trim AndAlso _
                    table.Rows.Item(i)("com_pc_id") = SystemContext.ComPcID.Trim AndAlso _
                    table.Rows.Item(i)("login_group_id") = SystemContext.LoginGroupID.Trim AndAlso _
                    table.Rows.Item(i)("login_user_id") = SystemContext.LoginUserID.Trim AndAlso _
                    table.Rows.Item(i)("io_kbn") = FORM_INOUT_TYPE AndAlso _
                    table.Rows.Item(i)("data_nm") = argDataNM) Then

                    FilePath = Utility.Core.ReplaceNullValueAsString(table.Rows.Item(i)("file_path"), "")
                    Exit For
                End If
            Next

        Catch ex As Exception
            Return False
        End Try

        ' True is returned whether or not a row matched; a missing match yields an empty FilePath.
        Return True

    End Function

    '----------------------------------------------------------------
    'ファイル参照ボタン
    '----------------------------------------------------------------
    Private Sub btnPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPath.Click

        Try
            ' Only .csv files are offered in the file dialog.
            OpenFileDialog.Filter = "CSV形式(*.csv)|*.csv"

            If OpenFileDialog.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If

            ' The chosen file only fills the box; no validation happens until the import button is
            ' clicked.
            Me.txtPath.Text = Me.OpenFileDialog.FileName

        Catch ex As Exception

            ' Errors from the dialog are logged and reported without closing the form.
            WriteErrLog.WriteErrLog(ex, False)
            MessageBox.Show("ファイル参照に失敗しました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub
End Class
