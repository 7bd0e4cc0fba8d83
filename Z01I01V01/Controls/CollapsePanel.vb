Namespace Controls

    ''' <summary>
    ''' 折りたたみ対応パネル
    ''' </summary>
    ''' <remarks>中の CollapseGroupBox の高さが変わると、その下のコントロールを詰める。</remarks>
    Public Class CollapsePanel
        Inherits Panel

#Region "内部処理"
        ''' <summary>
        ''' 指定位置より下のコントロールを移動する（下端固定のものは高さで吸収する）。
        ''' </summary>
        ''' <param name="argBox">高さが変わったコントロール</param>
        ''' <param name="argOldBottom">変更前の下端</param>
        ''' <param name="argDelta">高さの増減</param>
        Friend Sub ShiftBelow(ByVal argBox As Control, ByVal argOldBottom As Integer, ByVal argDelta As Integer)
            For Each ctl As Control In Controls
                ' Controls starting above the old bottom edge, such as ones beside the box, stay
                ' where they are.
                If ctl Is argBox OrElse ctl.Top < argOldBottom Then Continue For
                If (ctl.Anchor And AnchorStyles.Bottom) = AnchorStyles.Bottom Then
                    ' A bottom-anchored control keeps its bottom edge. With a delta of -100, Top
                    ' 300 and Height 50 become Top 200 and Height 150.
                    ctl.SetBounds(ctl.Left, ctl.Top + argDelta, ctl.Width, ctl.Height - argDelta)
                Else
                    ' Any other control moves by the full delta and keeps its height.
                    ctl.Top += argDelta
                End If
            Next
        End Sub
#End Region

    End Class

End Namespace
