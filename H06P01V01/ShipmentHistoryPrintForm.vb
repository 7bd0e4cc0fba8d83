Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

''' <summary>
''' 集約処理の発送履歴印刷画面（作業用テーブルのこの端末の集約対象を一覧表にして印刷する）
''' </summary>
Public Class ShipmentHistoryPrintForm
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.ReportListForm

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

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="argProgramId">呼出元プログラムID</param>
    ''' <param name="argStartMode">起動モード</param>
    Public Sub New(ByVal argProgramId As String, ByVal argStartMode As Integer)
        ' The rows are fetched once, while the base constructor's arguments are evaluated, with
        ' PROCESS_ID as the key. They go to ReportListForm with the title, REPORT_NM and
        ' m_Columns, whose triples give column name, header and width as a string.
        MyBase.New("発送履歴印刷", REPORT_NM, m_Columns, T070DpcPlnTrxHer.GetFwdShipmentData(PROCESS_ID))
    End Sub

End Class
