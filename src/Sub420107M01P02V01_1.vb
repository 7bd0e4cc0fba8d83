Imports jp.pelrora.LabelPrintClient.Z01I01V01.Constants.Z01I01C001
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

''' <summary>
''' 画面サブシステムＩＤ：420107
''' 画面機能ＩＤ:02-1
''' 画面機能名:届け先メール生成指示ダイアログ
''' 届け先メール生成指示を行う画面です
''' </summary>
''' <remarks></remarks>
Public Class Sub420107M01P02V01_1

    ''' <summary>
    ''' Holds the caller's list itself, not a copy. The count label is set once in the constructor,
    ''' and a Nothing argument throws there.
    ''' </summary>
    Private lstKANRI_NO As List(Of String)

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="argKANRI_NOList">管理ID:List(Of String)</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal argKANRI_NOList As List(Of String))

        ' デザイナ サポートに必要
        InitializeComponent()

        '管理IDリストをメンバーにコピー
        lstKANRI_NO = argKANRI_NOList

        '生成件数
        Me.lblCreateCnt.Text = lstKANRI_NO.Count.ToString

    End Sub


    ''' <summary>
    ''' キャンセルボタン クリック処理
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles btnCancel.Click

        ' Setting DialogResult on a modal form closes it.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub


    ''' <summary>
    ''' メール生成ボタン クリック処理
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    ''' <remarks></remarks>
    Private Sub btnCreateMail_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles btnCreateMail.Click
        Try

            Dim fSub420107M01P02V01_2 As New Sub420107M01P02V01_2(Me.lstKANRI_NO)

            '確認画面の実行ボタンで閉じられた場合のみ実行
            If fSub420107M01P02V01_2.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                '実行する
                Dim fSub420107M01P02V01_3 As New Sub420107M01P02V01_3(Me.lstKANRI_NO.Count, True)
                ' The result dialog is told True only when the generation dialog returned OK (every mail was built).
                fSub420107M01P02V01_3.ShowDialog()
                fSub420107M01P02V01_3.Dispose()

            Else

                '実行しない
                Dim fSub420107M01P02V01_3 As New Sub420107M01P02V01_3(Me.lstKANRI_NO.Count, False)
                ' Any other result of the generation dialog (cancelled, stopped by an error, or the window closed) passes False.
                fSub420107M01P02V01_3.ShowDialog()
                fSub420107M01P02V01_3.Dispose()

            End If
            fSub420107M01P02V01_2.Dispose()
            ' The caller gets OK even when generation was cancelled or stopped by an error.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As System.ApplicationException

            '想定内エラーはポップアップ表示
            MsgBox(MessageManger.GetMessage("E0742019042", "エラー"), MsgBoxStyle.Critical, "警告")
            ' Only ApplicationException is caught here, and it still closes with OK. Other
            ' exceptions propagate.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End Try
    End Sub

End Class
