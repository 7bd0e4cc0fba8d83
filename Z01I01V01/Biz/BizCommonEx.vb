Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

Namespace Biz

    ''' <summary>
    ''' 業務共通処理：運賃計算に使う会員の料金引当（代引区分・運賃商品・支店／営業所）を求める。
    ''' 呼び出し元が読む内容：
    '''   argRow        … kamotsu_shohin_cd（貨物商品コード）
    '''   argSitenrenkei … 1 行目の fpd_shinnsei098、fpd_ent_cod、fpd_bes_cod、fpd_dep001_cod、fpd_dep002_cod、
    '''                    fd_LbrCorCod、fd_LbrOBsCod
    '''   argShitenData  … 1 行目の ent_cod、bes_cod、dep001_cod、dep002_cod、shop_cop_cd、shop_cd（支店連携）
    '''   argData2       … 1 行目の InChrgCorCod、InChrgOBsCod（物生システム連携）
    '''   argDaibiki     … "1" または "2"（代引の区分）
    ''' これらを持つ会員料金の表と列は運賃計算の課題（後の課題）で決まる。それまでは引当なし（False）を返し、
    ''' 呼び出し元は「運賃計算 NG」として扱う。
    ''' </summary>
    Public Class BizCommonEx

        ''' <summary>取得の種類</summary>
        Public Enum GETKIND
            ''' <summary>運賃計算</summary>
            UNCHIN = 0
        End Enum

#Region " ++++ 代引区分・料金引当 ++++ "
        ''' <summary>
        ''' 依頼・持込データの料金引当を求める
        ''' </summary>
        ''' <returns>True：引当あり、False：引当なし</returns>
        Public Function GetDaibikiKbnStandard(ByVal argData As T070DpcPlnTrxData, ByRef argRow As DataRow, ByRef argSitenrenkei As DataTable, _
                                              ByRef argDaibiki As String, ByVal argKind As GETKIND) As Boolean
            Return NotFound(argRow, argSitenrenkei, argDaibiki)
        End Function

        ''' <summary>
        ''' 出荷データの料金引当を求める
        ''' </summary>
        ''' <returns>True：引当あり、False：引当なし</returns>
        Public Function GetDaibikiKbnSyukka(ByVal argData As T070DpcPlnTrxData, ByRef argRow As DataRow, ByRef argSitenrenkei As DataTable, _
                                            ByRef argDaibiki As String, ByVal argKind As GETKIND) As Boolean
            Return NotFound(argRow, argSitenrenkei, argDaibiki)
        End Function

        ''' <summary>
        ''' 支店連携（直接）データの料金引当と支店情報を求める
        ''' </summary>
        ''' <returns>True：引当あり、False：引当なし</returns>
        Public Function GetDaibikiKbnShitenCyokusetsu(ByVal argData As T070DpcPlnTrxData, ByRef argRow As DataRow, ByRef argSitenrenkei As DataTable, _
                                                      ByRef argShitenData As DataTable, ByRef argDaibiki As String, ByVal argKind As GETKIND) As Boolean
            argShitenData = New DataTable
            Return NotFound(argRow, argSitenrenkei, argDaibiki)
        End Function

        ''' <summary>
        ''' 物生システム連携（全国）データの料金引当と担当支店・営業所を求める
        ''' </summary>
        ''' <returns>True：引当あり、False：引当なし</returns>
        Public Function GetDaibikiKbnZenkoku(ByVal argData As T070DpcPlnTrxData, ByRef argRow As DataRow, ByRef argSitenrenkei As DataTable, _
                                             ByRef argShitenData As DataTable, ByRef argData2 As DataTable, ByRef argDaibiki As String, _
                                             ByVal argKind As GETKIND) As Boolean
            argShitenData = New DataTable
            argData2 = New DataTable
            Return NotFound(argRow, argSitenrenkei, argDaibiki)
        End Function

        ''' <summary>
        ''' 引当なしの結果を設定する
        ''' </summary>
        Private Shared Function NotFound(ByRef argRow As DataRow, ByRef argSitenrenkei As DataTable, ByRef argDaibiki As String) As Boolean
            argRow = Nothing
            argSitenrenkei = New DataTable
            argDaibiki = String.Empty
            Return False
        End Function
#End Region

    End Class

End Namespace
