Imports Byd.Connection

Namespace Entity

    ''' <summary>
    ''' 画面のトグル状態ワーク（T070WrkToggleState）
    ''' </summary>
    ''' <remarks>画面キー・コントロール名ごとに toggle_state '1'（開く）/'0'（閉じる）を持つ。</remarks>
    Public Class T070WrkToggleState

#Region " メソッド "
        ''' <summary>
        ''' 保存されたトグル状態を返します（保存されていなければ False）。
        ''' </summary>
        ''' <param name="argFormId">画面キー</param>
        ''' <param name="argControlName">コントロール名</param>
        Public Shared Function GetToggleState(ByVal argFormId As String, ByVal argControlName As String) As Boolean
            ' FirstRow gives Nothing when this screen and control have no saved row.
            Dim row As DataRow = FirstRow("SELECT toggle_state FROM T070WrkToggleState WHERE form_id = :form_id" &
                                          " AND control_name = :control_name", "form_id", argFormId, "control_name", argControlName)
            ' AndAlso short-circuits, so a missing row returns False without reading the column.
            ' Any stored value other than "1", including "0", also returns False.
            Return row IsNot Nothing AndAlso DBHelper.GetString(row("toggle_state")) = "1"
        End Function

        ''' <summary>
        ''' トグル状態を保存します。
        ''' </summary>
        ''' <param name="argFormId">画面キー</param>
        ''' <param name="argControlName">コントロール名</param>
        ''' <param name="argState">True：開く</param>
        Public Shared Sub SaveToggleState(ByVal argFormId As String, ByVal argControlName As String, ByVal argState As Boolean)
            ' The data access object is disposed as soon as the single statement finishes.
            Using da As DataAccess = DataAccess.GetInstance
                ' The insert becomes an update when the pair already exists, which needs a unique
                ' constraint on (form_id, control_name). True is stored as "1" and False as "0".
                Execute(da, "INSERT INTO T070WrkToggleState (form_id, control_name, toggle_state)" &
                        " VALUES (:form_id, :control_name, :toggle_state)" &
                        " ON CONFLICT (form_id, control_name) DO UPDATE SET toggle_state = EXCLUDED.toggle_state",
                        "form_id", argFormId, "control_name", argControlName, "toggle_state", If(argState, "1", "0"))
            End Using
        End Sub
#End Region

    End Class

End Namespace
