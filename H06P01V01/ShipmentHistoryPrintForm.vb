Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

''' <summary>
''' 集約処理の発送履歴印刷画面（作業用テーブルのこの端末の集約対象を一覧表にして印刷する）
''' </summary>
Public Class ShipmentHistoryPrintForm
    Inherits Form

#Region "定数"
    ''' <summary>この画面の処理ID（作業用テーブルのキー）</summary>
    Public Const PROCESS_ID As String = "420107H06P01V01"
    ''' <summary>帳票名</summary>
    Public Const REPORT_NM As String = "集約発送履歴一覧表"
    ''' <summary>一覧の列（列名, 見出し, 幅）</summary>
    Private Shared ReadOnly m_Columns(,) As String = {
        {"syuyaku_kanri_no", "集約管理番号", "120"}, {"yuso_kosu_syuyaku_no", "個口集約番号", "120"}, {"kanri_no", "管理番号", "150"},
        {"tsuiseki_no", "追跡番号", "110"}, {"todoke_kokyaku_adr1", "お届け先住所", "200"}, {"todoke_kokyaku1_nm", "お届け先名", "150"}}
#End Region

#Region "メンバ"
    ''' <summary>印刷対象の一覧</summary>
    Private WithEvents grdList As DataGridView
    ''' <summary>印刷ボタン</summary>
    Private WithEvents btnPrint As Button
#End Region

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="argProgramId">呼出元プログラムID</param>
    ''' <param name="argStartMode">起動モード</param>
    Public Sub New(ByVal argProgramId As String, ByVal argStartMode As Integer)
        Text = "発送履歴印刷"
        Size = New Size(900, 500)
        StartPosition = FormStartPosition.CenterParent
        grdList = ReportPrinter.CreateList(m_Columns, T070DpcPlnTrxHer.GetFwdShipmentData(PROCESS_ID))
        btnPrint = New Button With {.Name = "btnPrint", .Text = "印刷", .Dock = DockStyle.Bottom, .Height = 32}
        Controls.Add(grdList)
        Controls.Add(btnPrint)
    End Sub

#Region "イベント"
    ''' <summary>
    ''' 印刷ボタン：一覧を帳票として印刷して閉じる。
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        ReportPrinter.PrintGrid(REPORT_NM, grdList)
        DialogResult = DialogResult.OK
    End Sub
#End Region

End Class
