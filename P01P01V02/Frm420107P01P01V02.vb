''' <summary>
''' 送り状印刷画面
''' </summary>
Public Class Frm420107P01P01V02
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseForm

#Region "プロパティ"
    ''' <summary>印字No</summary>
    Public Property ComPrintNo As String
    ''' <summary>帳票名</summary>
    Public Property ReportName As String
    ''' <summary>印刷データ</summary>
    Public Property PrintData As DataTable
    ''' <summary>IF検証エラー時に中断する</summary>
    Public Property IfError As Boolean
    ''' <summary>再印刷</summary>
    Public Property RePrint As Boolean
#End Region

End Class
