Namespace Controls

    ''' <summary>
    ''' 折りたたみグループボックス
    ''' </summary>
    ''' <remarks>見出しの +/- ボックスで開閉する。閉じると見出しの高さになる。</remarks>
    Public Class CollapseGroupBox
        Inherits GroupBox

        ''' <summary>
        ''' Holds the caption without the leading spaces; Text holds the padded form shown in the
        ''' frame.
        ''' </summary>
        Private m_Caption As String = String.Empty
        ''' <summary>
        ''' Records the height when the box is collapsed and is restored on expand; it stays 0 until
        ''' the first collapse.
        ''' </summary>
        Private m_ExpandedHeight As Integer

#Region "コンストラクタ"
        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
            ' The box sits at (8, 1), over the start of the frame title, which is why Caption pads
            ' the text with spaces.
            collapseBox = New CollapseBox With {.Location = New Point(8, 1)}
            AddHandler collapseBox.Click, AddressOf CollapseBox_Click
            ' The box is a child like any other, so SetCollapsed has to skip it when hiding the
            ' content.
            Controls.Add(collapseBox)
        End Sub
#End Region

#Region "プロパティ"
        ''' <summary>
        ''' 開閉ボックス（IsPlus = True：閉じている）
        ''' </summary>
        Public ReadOnly Property collapseBox As CollapseBox

        ''' <summary>
        ''' 見出し
        ''' </summary>
        Public Property Caption As String
            Get
                Return m_Caption
            End Get
            Set(ByVal value As String)
                m_Caption = If(value, String.Empty)
                ' 開閉ボックスの幅だけ空白を前に置く
                Dim pad As String = " "
                ' Measuring "|" + pad + "|" and subtracting the width of "||" leaves the width of
                ' the spaces alone, free of edge effects.
                Dim bars As Integer = TextRenderer.MeasureText("||", Font, Size.Empty, TextFormatFlags.NoPadding).Width
                ' Spaces are added until they cover the box width plus 2 pixels (13 with the
                ' 11-pixel box), capped at 10 characters. If a space measures 3 pixels, 5 spaces
                ' (15 pixels) is the first length that suffices.
                Do While pad.Length < 10 AndAlso TextRenderer.MeasureText("|" & pad & "|", Font, Size.Empty, TextFormatFlags.NoPadding).Width - bars < collapseBox.Width + 2
                    pad &= " "
                Loop
                ' The padding is measured with the Font in effect at this assignment.
                Text = pad & m_Caption
            End Set
        End Property

        ''' <summary>
        ''' 連動ID
        ''' </summary>
        Public Property Parallel_ID As Integer
#End Region

#Region "メソッド"
        ''' <summary>
        ''' 開く。
        ''' </summary>
        Public Sub Maxmize()
            SetCollapsed(False)
        End Sub

        ''' <summary>
        ''' 閉じる（見出しの高さにする）。
        ''' </summary>
        Public Sub Minimize()
            SetCollapsed(True)
        End Sub
#End Region

#Region "内部処理"
        ''' <summary>
        ''' 開閉ボックスのクリック：開閉を切り替える。
        ''' </summary>
        Private Sub CollapseBox_Click(ByVal sender As Object, ByVal e As EventArgs)
            ' IsPlus True means collapsed, so passing its negation toggles the state.
            SetCollapsed(Not collapseBox.IsPlus)
        End Sub

        ''' <summary>
        ''' 開閉状態を変え、親の CollapsePanel の下のコントロールを詰める。
        ''' </summary>
        Private Sub SetCollapsed(ByVal argCollapsed As Boolean)
            ' Returning when nothing changes keeps a second collapse from overwriting
            ' m_ExpandedHeight with the collapsed height.
            If collapseBox.IsPlus = argCollapsed Then Return
            ' Both values are taken before the resize because CollapsePanel needs the old bottom
            ' edge and the size change.
            Dim oldHeight As Integer = Height
            Dim oldBottom As Integer = Bottom
            If argCollapsed Then m_ExpandedHeight = Height
            collapseBox.IsPlus = argCollapsed
            For Each ctl As Control In Controls
                If ctl IsNot collapseBox Then ctl.Visible = Not argCollapsed
            Next
            ' A collapsed box is just tall enough for the title; with a Font.Height of 12 it
            ' becomes 18 pixels.
            Height = If(argCollapsed, Font.Height + 6, m_ExpandedHeight)
            If TypeOf Parent Is CollapsePanel Then
                ' The delta is negative on collapse and positive on expand; a parent other than
                ' CollapsePanel does no rearranging.
                DirectCast(Parent, CollapsePanel).ShiftBelow(Me, oldBottom, Height - oldHeight)
            End If
        End Sub
#End Region

    End Class

    ''' <summary>
    ''' 開閉ボックス（+ / -）
    ''' </summary>
    Public Class CollapseBox
        Inherits Control

        Private m_IsPlus As Boolean = False

#Region "コンストラクタ"
        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
            Size = New Size(11, 11)
            BackColor = Color.White
            Cursor = Cursors.Hand
            SetStyle(ControlStyles.Selectable, False)
        End Sub
#End Region

#Region "プロパティ"
        ''' <summary>
        ''' True：＋表示（閉じている）、False：－表示（開いている）
        ''' </summary>
        Public Property IsPlus As Boolean
            Get
                Return m_IsPlus
            End Get
            Set(ByVal value As Boolean)
                m_IsPlus = value
                Invalidate()
            End Set
        End Property
#End Region

#Region "描画"
        ''' <summary>
        ''' 枠と＋／－を描く。
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim mid As Integer = Width \ 2
            e.Graphics.DrawRectangle(Pens.Gray, 0, 0, Width - 1, Height - 1)
            e.Graphics.DrawLine(Pens.Black, 2, mid, Width - 3, mid)
            If m_IsPlus Then e.Graphics.DrawLine(Pens.Black, mid, 2, mid, Height - 3)
        End Sub
#End Region

    End Class

End Namespace
