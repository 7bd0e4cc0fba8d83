Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

''' <summary>
''' 帳票印刷画面（渡された管理番号の送り状を一覧表にして印刷する）
''' </summary>
Public Class Frm420107l01P01V01
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.ReportListForm

#Region "定数"
    ''' <summary>帳票名</summary>
    Public Const REPORT_NM As String = "発送履歴一覧表"
    ''' <summary>一覧の列（列名, 見出し, 幅）</summary>
    Private Shared ReadOnly m_Columns(,) As String = {
        {"kanri_no", "管理番号", "150"}, {"tsuiseki_no", "追跡番号", "110"}, {"haisoyoteidd_ymd", "発送予定日", "80"},
        {"todoke_kokyaku_zip", "郵便番号", "70"}, {"todoke_kokyaku_adr1", "お届け先住所", "200"},
        {"todoke_kokyaku1_nm", "お届け先名", "150"}, {"todoke_kokyaku_tel", "電話番号", "100"}}
#End Region

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="argKanriNoList">印刷対象の管理番号</param>
    ''' <param name="argProgramId">呼出元プログラムID</param>
    Public Sub New(ByVal argKanriNoList As List(Of String), ByVal argProgramId As String)
        ' The base form receives the window title, REPORT_NM, the column table and the rows for
        ' the given management numbers. Each m_Columns row holds a column name, a caption and a
        ' width as text, such as "150" for kanri_no, so the three entries per row must stay in
        ' that order.
        MyBase.New("帳票印刷", REPORT_NM, m_Columns, T070DpcPlnTrxHer.GetShipmentData(argKanriNoList))
    End Sub

End Class
