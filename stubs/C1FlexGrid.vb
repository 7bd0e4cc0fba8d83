' Stand-in for the third-party grid control C1FlexGrid (C1.Win.C1FlexGrid), written only from its callers in src/.
' 第三者製グリッド C1FlexGrid の代替。src/ の呼び出し側の使い方だけを元にした最小限の実装。
Imports System.ComponentModel

Namespace C1.Win.C1FlexGrid

#Region "列挙型"
    ''' <summary>列のドラッグ許可</summary>
    Public Enum AllowDraggingEnum
        None = 0
    End Enum

    ''' <summary>描画モード</summary>
    Public Enum DrawModeEnum
        Normal = 0
        OwnerDraw = 1
    End Enum

    ''' <summary>HitTest の結果の種類</summary>
    Public Enum HitTestTypeEnum
        None = 0
        Cell = 1
        ColumnHeader = 2
        RowHeader = 3
    End Enum

    ''' <summary>Enter キーの動作（保持のみ）</summary>
    Public Enum KeyActionEnum
        None = 0
        MoveDown = 1
        MoveAcross = 2
        MoveAcrossOut = 3
    End Enum

    ''' <summary>スクロール設定（保持のみ）</summary>
    Public Enum ScrollFlags
        None = 0
        DelayedScroll = 1
    End Enum

    ''' <summary>選択モード</summary>
    Public Enum SelectionModeEnum
        [Default] = 0
        ListBox = 7
    End Enum
#End Region

#Region "イベント引数・デリゲート"
    ''' <summary>行・列を持つイベント引数</summary>
    Public Class RowColEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer
        Public Sub New(ByVal argRow As Integer, ByVal argCol As Integer)
            Row = argRow : Col = argCol
        End Sub
    End Class

    ''' <summary>選択範囲変更のイベント引数</summary>
    Public Class RangeEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>ソート後のイベント引数</summary>
    Public Class SortColEventArgs
        Inherits EventArgs
        Public ReadOnly Property Col As Integer
        Public ReadOnly Property Order As SortOrder
        Public Sub New(ByVal argCol As Integer, ByVal argOrder As SortOrder)
            Col = argCol : Order = argOrder
        End Sub
    End Class

    ''' <summary>編集確定前の検証イベント引数（Cancel で元の値に戻す）</summary>
    Public Class ValidateEditEventArgs
        Inherits RowColEventArgs
        Public Property Cancel As Boolean
        Public Sub New(ByVal argRow As Integer, ByVal argCol As Integer)
            MyBase.New(argRow, argCol)
        End Sub
    End Class

    ''' <summary>セル描画前のイベント引数（Style を差し替えられる）</summary>
    Public Class OwnerDrawCellEventArgs
        Inherits RowColEventArgs
        Public Property Style As CellStyle
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Bounds As Rectangle
        Public Sub New(ByVal argRow As Integer, ByVal argCol As Integer, ByVal argStyle As CellStyle, ByVal argGraphics As Graphics, ByVal argBounds As Rectangle)
            MyBase.New(argRow, argCol)
            Style = argStyle : Graphics = argGraphics : Bounds = argBounds
        End Sub
    End Class

    Public Delegate Sub RowColEventHandler(ByVal sender As Object, ByVal e As RowColEventArgs)
    Public Delegate Sub RangeEventHandler(ByVal sender As Object, ByVal e As RangeEventArgs)
    Public Delegate Sub SortColEventHandler(ByVal sender As Object, ByVal e As SortColEventArgs)
    Public Delegate Sub ValidateEditEventHandler(ByVal sender As Object, ByVal e As ValidateEditEventArgs)
    Public Delegate Sub OwnerDrawCellEventHandler(ByVal sender As Object, ByVal e As OwnerDrawCellEventArgs)
#End Region

#Region "スタイル"
    ''' <summary>セルスタイル（空の色・Nothing のフォントは下のスタイルを引き継ぐ）</summary>
    Public Class CellStyle
        Public ReadOnly Property Name As String
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property Font As Font
        Friend Sub New(ByVal argName As String)
            Name = argName
        End Sub
    End Class

    ''' <summary>名前付きスタイルの集まり（Normal/Alternate/Fixed/Highlight は常にある）</summary>
    Public Class CellStyleCollection
        Private ReadOnly m_Styles As New Dictionary(Of String, CellStyle)(StringComparer.OrdinalIgnoreCase)
        Friend Sub New()
            ' Only Normal, Alternate, Fixed and Highlight are created; any other name from the
            ' indexer gives Nothing until Add or StyleInfo creates it. C1FlexGrid also predefines
            ' further built-in styles such as Focus, Editor and EmptyArea.
            Normal = Add("Normal", SystemColors.Window, SystemColors.WindowText)
            Alternate = Add("Alternate")
            Add("Fixed", SystemColors.Control, SystemColors.ControlText)
            Add("Highlight", SystemColors.Highlight, SystemColors.HighlightText)
        End Sub
        ''' <summary>通常行のスタイル</summary>
        Public ReadOnly Property Normal As CellStyle
        ''' <summary>偶数データ行のスタイル</summary>
        Public ReadOnly Property Alternate As CellStyle
        Private Function Add(ByVal argName As String, ByVal argBack As Color, ByVal argFore As Color) As CellStyle
            Dim st As CellStyle = Add(argName)
            st.BackColor = argBack : st.ForeColor = argFore
            Return st
        End Function
        ''' <summary>同名のスタイルがあればそれを、なければ新しいスタイルを返す</summary>
        Public Function Add(ByVal argName As String) As CellStyle
            Dim st As CellStyle = Nothing
            If Not m_Styles.TryGetValue(argName, st) Then
                st = New CellStyle(argName)
                m_Styles.Add(argName, st)
            End If
            Return st
        End Function
        ''' <summary>名前でスタイルを取得（ない場合は Nothing）</summary>
        Default Public ReadOnly Property Item(ByVal argName As String) As CellStyle
            Get
                Dim st As CellStyle = Nothing
                m_Styles.TryGetValue(argName, st)
                Return st
            End Get
        End Property
    End Class
#End Region

#Region "列"
    ''' <summary>グリッドの列</summary>
    Public Class Column
        Private ReadOnly m_Grid As C1FlexGrid
        Private m_Visible As Boolean = True
        Private m_Width As Integer
        ''' <summary>バインド先のデータ列（ない場合は非バインド列）</summary>
        Friend m_DataColumn As DataColumn
        Friend Sub New(ByVal argGrid As C1FlexGrid, ByVal argIndex As Integer, ByVal argName As String, ByVal argCaption As String, ByVal argWidth As Integer, ByVal argType As Type)
            m_Grid = argGrid : Index = argIndex : Name = argName
            Caption = argCaption : m_Width = argWidth : DataType = argType
        End Sub
        Public ReadOnly Property Index As Integer
        Public ReadOnly Property Name As String
        Public Property Caption As String
        Public Property DataType As Type
        ''' <summary>表示（False の列は描画しない）</summary>
        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(ByVal value As Boolean)
                m_Visible = value
                m_Grid.RefreshLayout()
            End Set
        End Property
        ''' <summary>列幅（ピクセル）</summary>
        Public Property Width As Integer
            Get
                Return m_Width
            End Get
            Set(ByVal value As Integer)
                m_Width = Math.Max(0, value)
                m_Grid.RefreshLayout()
            End Set
        End Property
        ''' <summary>値の文字列 → 表示文字列の対応表</summary>
        Public Property DataMap As IDictionary
        ''' <summary>チェックボックス列か</summary>
        Friend ReadOnly Property IsBoolean As Boolean
            Get
                Return DataType Is GetType(Boolean)
            End Get
        End Property
    End Class

    ''' <summary>列の集まり（0 列目は固定の行見出し列）</summary>
    Public Class ColumnCollection
        Private ReadOnly m_List As New List(Of Column)
        Private ReadOnly m_Names As New Dictionary(Of String, Column)(StringComparer.OrdinalIgnoreCase)
        Friend Sub Clear()
            m_List.Clear() : m_Names.Clear()
        End Sub
        Friend Sub Add(ByVal argCol As Column)
            m_List.Add(argCol)
            If argCol.Name <> "" AndAlso Not m_Names.ContainsKey(argCol.Name) Then m_Names.Add(argCol.Name, argCol)
        End Sub
        Default Public ReadOnly Property Item(ByVal argIndex As Integer) As Column
            Get
                Return m_List(argIndex)
            End Get
        End Property
        ''' <summary>列名で取得（大文字小文字を区別しない。ない場合は Nothing）</summary>
        Default Public ReadOnly Property Item(ByVal argName As String) As Column
            Get
                Dim col As Column = Nothing
                If argName IsNot Nothing Then m_Names.TryGetValue(argName, col)
                Return col
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return m_List.Count
            End Get
        End Property
        ''' <summary>
        ''' Fixed is read-only and always 1 here, so column 0 is the only fixed column. In
        ''' C1FlexGrid, Cols.Fixed can be set to change how many leading columns are fixed.
        ''' </summary>
        Public ReadOnly Property Fixed As Integer = 1
    End Class
#End Region

#Region "行"
    ''' <summary>グリッドの行（データ行はバインドした DataRow を持つ）</summary>
    Public Class Row
        Private ReadOnly m_Grid As C1FlexGrid
        Friend m_Selected As Boolean
        Friend ReadOnly m_DataRow As DataRow
        ''' <summary>非バインド列の値</summary>
        Friend ReadOnly m_Values As New Dictionary(Of Column, Object)
        ''' <summary>セル単位のスタイル</summary>
        Friend ReadOnly m_Styles As New Dictionary(Of Column, CellStyle)
        Friend m_Index As Integer
        Friend Sub New(ByVal argGrid As C1FlexGrid, ByVal argDataRow As DataRow)
            m_Grid = argGrid
            m_DataRow = argDataRow
        End Sub
        Default Public Property Item(ByVal argCol As Integer) As Object
            Get
                Return m_Grid(m_Index, argCol)
            End Get
            Set(ByVal value As Object)
                m_Grid(m_Index, argCol) = value
            End Set
        End Property
        Default Public Property Item(ByVal argColName As String) As Object
            Get
                Return m_Grid(m_Index, argColName)
            End Get
            Set(ByVal value As Object)
                m_Grid(m_Index, argColName) = value
            End Set
        End Property
        ''' <summary>選択状態（強調表示される）</summary>
        Public Property Selected As Boolean
            Get
                Return m_Selected
            End Get
            Set(ByVal value As Boolean)
                m_Selected = value
                m_Grid.RefreshView()
            End Set
        End Property
        ''' <summary>バインド行の DataRowView（非バインド行は Nothing）</summary>
        Public ReadOnly Property DataSource As Object
            Get
                If m_DataRow Is Nothing OrElse m_Grid.m_View Is Nothing Then Return Nothing
                Return m_Grid.m_View(m_Index - 1)
            End Get
        End Property
    End Class

    ''' <summary>行の集まり（0 行目は固定の見出し行）</summary>
    Public Class RowCollection
        Private ReadOnly m_Grid As C1FlexGrid
        Private m_DefaultSize As Integer = 18
        Friend ReadOnly m_List As New List(Of Row)
        Friend Sub New(ByVal argGrid As C1FlexGrid)
            m_Grid = argGrid
            m_List.Add(New Row(argGrid, Nothing))
        End Sub
        Default Public ReadOnly Property Item(ByVal argIndex As Integer) As Row
            Get
                Return m_List(argIndex)
            End Get
        End Property
        ''' <summary>行数（見出し行を含む）。設定すると非バインド行を増減する</summary>
        Public Property Count As Integer
            Get
                Return m_List.Count
            End Get
            Set(ByVal value As Integer)
                value = Math.Max(1, value)
                If m_List.Count > value Then m_List.RemoveRange(value, m_List.Count - value)
                Do While m_List.Count < value : m_List.Add(New Row(m_Grid, Nothing)) : Loop
                Renumber()
                m_Grid.RefreshLayout()
            End Set
        End Property
        ''' <summary>
        ''' Fixed is read-only and always 1 here, so row 0 is the only header row. In C1FlexGrid,
        ''' Rows.Fixed can be set to add or remove fixed rows.
        ''' </summary>
        Public ReadOnly Property Fixed As Integer = 1
        ''' <summary>行の高さ（ピクセル）</summary>
        Public Property DefaultSize As Integer
            Get
                Return m_DefaultSize
            End Get
            Set(ByVal value As Integer)
                m_DefaultSize = Math.Max(1, value)
                m_Grid.RefreshLayout()
            End Set
        End Property
        Friend Sub Renumber()
            For i As Integer = 0 To m_List.Count - 1
                m_List(i).m_Index = i
            Next
        End Sub
    End Class
#End Region

#Region "セル範囲・ヒットテスト"
    ''' <summary>セル範囲（スタイル設定・表示文字列の取得）</summary>
    Public Structure CellRange
        Private ReadOnly m_Grid As C1FlexGrid
        Private ReadOnly m_R1, m_C1, m_R2, m_C2 As Integer
        Friend Sub New(ByVal argGrid As C1FlexGrid, ByVal argR1 As Integer, ByVal argC1 As Integer, ByVal argR2 As Integer, ByVal argC2 As Integer)
            m_Grid = argGrid
            m_R1 = Math.Min(argR1, argR2) : m_R2 = Math.Max(argR1, argR2)
            m_C1 = Math.Min(argC1, argC2) : m_C2 = Math.Max(argC1, argC2)
        End Sub
        ''' <summary>左上セルのスタイル。設定は範囲の全セルへ（Nothing で解除）</summary>
        Public Property Style As CellStyle
            Get
                Dim st As CellStyle = Nothing
                If m_Grid IsNot Nothing Then m_Grid.Rows(m_R1).m_Styles.TryGetValue(m_Grid.Cols(m_C1), st)
                Return st
            End Get
            Set(ByVal value As CellStyle)
                If m_Grid Is Nothing Then Return
                For r As Integer = m_R1 To m_R2
                    For c As Integer = m_C1 To m_C2
                        If value Is Nothing Then m_Grid.Rows(r).m_Styles.Remove(m_Grid.Cols(c)) Else m_Grid.Rows(r).m_Styles(m_Grid.Cols(c)) = value
                    Next
                Next
                m_Grid.RefreshView()
            End Set
        End Property
        ''' <summary>左上セルの表示文字列（DataMap 適用後）</summary>
        Public ReadOnly Property DataDisplay As String
            Get
                If m_Grid Is Nothing Then Return String.Empty
                Return m_Grid.GetDisplay(m_R1, m_C1)
            End Get
        End Property
    End Structure

    ''' <summary>HitTest の結果</summary>
    Public Structure HitTestInfo
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Public ReadOnly Property Type As HitTestTypeEnum
        Friend Sub New(ByVal argRow As Integer, ByVal argCol As Integer, ByVal argType As HitTestTypeEnum)
            Row = argRow : Column = argCol : Type = argType
        End Sub
    End Structure
#End Region

    ''' <summary>
    ''' グリッド本体。0 行目が見出し行、0 列目が行見出し列で、データ行は 1 行目から。
    ''' DataTable を DefaultView 経由でバインドし、ColumnInfo の列名で列を対応付ける。
    ''' </summary>
    Public Class C1FlexGrid
        Inherits Control
        Implements ISupportInitialize

#Region "フィールド"
        Private ReadOnly m_VScroll As New VScrollBar
        Private ReadOnly m_HScroll As New HScrollBar
        Private ReadOnly m_Editor As New EditBox
        Private m_VsOn, m_HsOn As Boolean
        Private m_Table As DataTable
        Friend m_View As DataView
        Private m_ColumnInfo As String = String.Empty
        Private m_StyleInfo As String = String.Empty
        Private m_Redraw As Boolean = True
        Private m_SortCol As Integer = -1
        Private m_SortAsc As Boolean
        Private m_EditRow As Integer = -1
        Private m_EditCol As Integer = -1
#End Region

#Region "イベント"
        Public Event AfterEdit As RowColEventHandler
        Public Event AfterSelChange As RangeEventHandler
        Public Event AfterSort As SortColEventHandler
        Public Event OwnerDrawCell As OwnerDrawCellEventHandler
        Public Event ValidateEdit As ValidateEditEventHandler
        Protected Overridable Sub OnAfterEdit(ByVal e As RowColEventArgs)
            RaiseEvent AfterEdit(Me, e)
        End Sub
        Protected Overridable Sub OnAfterSelChange(ByVal e As RangeEventArgs)
            RaiseEvent AfterSelChange(Me, e)
        End Sub
        Protected Overridable Sub OnAfterSort(ByVal e As SortColEventArgs)
            RaiseEvent AfterSort(Me, e)
        End Sub
#End Region

        ''' <summary>Enter/Escape を自分で受け取る編集用テキストボックス</summary>
        Private Class EditBox
            Inherits TextBox
            Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
                Return keyData = Keys.Enter OrElse keyData = Keys.Escape OrElse MyBase.IsInputKey(keyData)
            End Function
        End Class
        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            Rows = New RowCollection(Me)
            ColumnInfo = String.Empty
            m_VScroll.Visible = False : m_HScroll.Visible = False : m_Editor.Visible = False
            AddHandler m_VScroll.ValueChanged, AddressOf Scroll_ValueChanged
            AddHandler m_HScroll.ValueChanged, AddressOf Scroll_ValueChanged
            AddHandler m_Editor.KeyDown, AddressOf Editor_KeyDown
            AddHandler m_Editor.Leave, AddressOf Editor_Leave
            Controls.AddRange(New Control() {m_VScroll, m_HScroll, m_Editor})
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

#Region "プロパティ"
        Public ReadOnly Property Cols As New ColumnCollection
        Public ReadOnly Property Rows As RowCollection
        Public ReadOnly Property Styles As New CellStyleCollection
        Public Property AllowEditing As Boolean = True
        ''' <summary>
        ''' AutoGenerateColumns is stored but never read, so columns come only from ColumnInfo and
        ''' bind to a DataTable column by name. In C1FlexGrid, when it is True (its default) the
        ''' grid creates columns from the data source itself; here it defaults to False and has no
        ''' effect.
        ''' </summary>
        Public Property AutoGenerateColumns As Boolean
        ''' <summary>
        ''' AllowDragging, KeyActionEnter and ScrollOptions are only stored and never read. Enter in
        ''' the editor just ends the edit and never moves the cursor, and column dragging is not
        ''' supported. In C1FlexGrid, KeyActionEnter decides where the cursor goes after Enter, and
        ''' AllowDraggingEnum also offers Columns, Rows and Both.
        ''' </summary>
        Public Property AllowDragging As AllowDraggingEnum
        Public Property KeyActionEnter As KeyActionEnum
        Public Property ScrollOptions As ScrollFlags
        Public Property SelectionMode As SelectionModeEnum
        Public Property DrawMode As DrawModeEnum
        ''' <summary>カーソル行・列と選択範囲の端（-1 は選択なし）</summary>
        Public Property Row As Integer = -1
        Public Property Col As Integer = -1
        Public Property RowSel As Integer = -1
        Public Property ColSel As Integer = -1
        ''' <summary>False の間は描画しない。True で再描画する</summary>
        Public Property Redraw As Boolean
            Get
                Return m_Redraw
            End Get
            Set(ByVal value As Boolean)
                m_Redraw = value
                RefreshLayout()
            End Set
        End Property
        ''' <summary>列定義（1 行 1 列：名前 TAB 見出し TAB 幅 TAB 型）</summary>
        Public Property ColumnInfo As String
            Get
                Return m_ColumnInfo
            End Get
            Set(ByVal value As String)
                m_ColumnInfo = If(value, String.Empty)
                Cols.Clear()
                Cols.Add(New Column(Me, 0, String.Empty, String.Empty, 20, Nothing))
                For Each line As String In m_ColumnInfo.Split(New Char() {ChrW(13), ChrW(10)}, StringSplitOptions.RemoveEmptyEntries)
                    If line.Trim = String.Empty Then Continue For
                    Dim f() As String = line.Split(ChrW(9))
                    Dim width As Integer = 80
                    If f.Length > 2 AndAlso f(2).Trim <> String.Empty Then width = CInt(f(2))
                    Dim tp As Type = Nothing
                    If f.Length > 3 AndAlso f(3).Trim <> String.Empty Then tp = Type.GetType("System." & f(3).Trim, False, True)
                    Cols.Add(New Column(Me, Cols.Count, f(0).Trim, If(f.Length > 1, f(1), f(0).Trim), width, tp))
                Next
                BindColumns()
                RefreshLayout()
            End Set
        End Property
        ''' <summary>スタイル定義（1 行 1 スタイル：名前 TAB 背景色 TAB 文字色）</summary>
        Public Property StyleInfo As String
            Get
                Return m_StyleInfo
            End Get
            Set(ByVal value As String)
                m_StyleInfo = If(value, String.Empty)
                For Each line As String In m_StyleInfo.Split(New Char() {ChrW(13), ChrW(10)}, StringSplitOptions.RemoveEmptyEntries)
                    Dim f() As String = line.Split(ChrW(9))
                    If f(0).Trim = String.Empty Then Continue For
                    Dim st As CellStyle = Styles.Add(f(0).Trim)
                    If f.Length > 1 AndAlso f(1).Trim <> String.Empty Then st.BackColor = Color.FromName(f(1).Trim)
                    If f.Length > 2 AndAlso f(2).Trim <> String.Empty Then st.ForeColor = Color.FromName(f(2).Trim)
                Next
                RefreshLayout()
            End Set
        End Property
        ''' <summary>バインドする DataTable（Nothing で解除）</summary>
        Public Property DataSource As Object
            Get
                Return m_Table
            End Get
            Set(ByVal value As Object)
                EndEdit(False)
                If m_View IsNot Nothing Then RemoveHandler m_View.ListChanged, AddressOf View_ListChanged
                ' Only a DataTable binds here: any other value, such as a DataView, a
                ' BindingSource or a list, fails TryCast and leaves the grid unbound with just the
                ' header row. C1FlexGrid binds those other sources as well.
                m_Table = TryCast(value, DataTable)
                m_View = If(m_Table Is Nothing, Nothing, m_Table.DefaultView)
                If m_View IsNot Nothing Then AddHandler m_View.ListChanged, AddressOf View_ListChanged
                m_SortCol = -1
                Row = -1 : Col = -1 : RowSel = -1 : ColSel = -1
                Rows.m_List.RemoveRange(1, Rows.m_List.Count - 1)
                BindColumns()
                SyncRows()
                m_VScroll.Value = 0 : m_HScroll.Value = 0
                OnAfterSelChange(New RangeEventArgs)
            End Set
        End Property
#End Region

#Region "セルの値"
        ''' <summary>セルの値。0 行目は見出し、チェックボックス列は Boolean で返す</summary>
        Default Public Property Item(ByVal argRow As Integer, ByVal argCol As Integer) As Object
            Get
                If argRow < 0 OrElse argCol < 0 Then Return Nothing
                If argRow = 0 Then Return Cols(argCol).Caption
                Dim v As Object = GetRaw(argRow, argCol)
                If Cols(argCol).IsBoolean Then Return ToBool(v)
                Return v
            End Get
            Set(ByVal value As Object)
                Dim cl As Column = Cols(argCol)
                If argRow = 0 Then
                    cl.Caption = If(value Is Nothing, String.Empty, value.ToString)
                ElseIf cl.IsBoolean Then
                    Dim b As Boolean = ToBool(value)
                    Dim stringCol As Boolean = Rows(argRow).m_DataRow IsNot Nothing AndAlso cl.m_DataColumn IsNot Nothing AndAlso cl.m_DataColumn.DataType Is GetType(String)
                    SetRaw(argRow, argCol, If(stringCol, CObj(b.ToString), CObj(b)))
                Else
                    SetRaw(argRow, argCol, value)
                End If
                RefreshView()
            End Set
        End Property
        Default Public Property Item(ByVal argRow As Integer, ByVal argColName As String) As Object
            Get
                Return Me(argRow, ColIndex(argColName))
            End Get
            Set(ByVal value As Object)
                Me(argRow, ColIndex(argColName)) = value
            End Set
        End Property
        Private Function ColIndex(ByVal argColName As String) As Integer
            Dim cl As Column = Cols(argColName)
            If cl Is Nothing Then Throw New ArgumentException("列がありません: " & argColName)
            Return cl.Index
        End Function
        ''' <summary>変換なしの値（バインド行は DataRow、それ以外はグリッド内の保存値）</summary>
        Private Function GetRaw(ByVal argRow As Integer, ByVal argCol As Integer) As Object
            Dim rw As Global.C1.Win.C1FlexGrid.Row = Rows(argRow)
            Dim cl As Column = Cols(argCol)
            If rw.m_DataRow IsNot Nothing AndAlso cl.m_DataColumn IsNot Nothing Then Return rw.m_DataRow(cl.m_DataColumn)
            Dim v As Object = Nothing
            rw.m_Values.TryGetValue(cl, v)
            Return v
        End Function
        Private Sub SetRaw(ByVal argRow As Integer, ByVal argCol As Integer, ByVal argValue As Object)
            Dim rw As Global.C1.Win.C1FlexGrid.Row = Rows(argRow)
            Dim cl As Column = Cols(argCol)
            If rw.m_DataRow IsNot Nothing AndAlso cl.m_DataColumn IsNot Nothing Then
                rw.m_DataRow(cl.m_DataColumn) = If(argValue, DBNull.Value)
            Else
                rw.m_Values(cl) = argValue
            End If
        End Sub
        Private Shared Function ToBool(ByVal argValue As Object) As Boolean
            Dim s As String = Convert.ToString(argValue).Trim
            Return s = "1" OrElse String.Equals(s, "True", StringComparison.OrdinalIgnoreCase)
        End Function
        ''' <summary>表示文字列（DataMap に値の文字列があれば対応する文字列）</summary>
        Friend Function GetDisplay(ByVal argRow As Integer, ByVal argCol As Integer) As String
            Dim s As String = Convert.ToString(Me(argRow, argCol))
            Dim map As IDictionary = Cols(argCol).DataMap
            If argRow >= 1 AndAlso map IsNot Nothing AndAlso map.Contains(s) Then Return Convert.ToString(map(s))
            Return s
        End Function
#End Region

#Region "バインド"
        ''' <summary>列名でデータ列を対応付ける</summary>
        Private Sub BindColumns()
            For i As Integer = 1 To Cols.Count - 1
                Cols(i).m_DataColumn = If(m_Table Is Nothing, Nothing, m_Table.Columns(Cols(i).Name))
            Next
        End Sub
        ''' <summary>ビューの並びに行を合わせる（既存の行は DataRow ごとに引き継ぐ）</summary>
        Private Sub SyncRows()
            If m_View IsNot Nothing Then
                Dim old As New Dictionary(Of DataRow, Global.C1.Win.C1FlexGrid.Row)
                For Each rw As Global.C1.Win.C1FlexGrid.Row In Rows.m_List
                    If rw.m_DataRow IsNot Nothing Then old(rw.m_DataRow) = rw
                Next
                Rows.m_List.RemoveRange(1, Rows.m_List.Count - 1)
                For Each drv As DataRowView In m_View
                    Dim rw As Global.C1.Win.C1FlexGrid.Row = Nothing
                    If Not old.TryGetValue(drv.Row, rw) Then rw = New Global.C1.Win.C1FlexGrid.Row(Me, drv.Row)
                    Rows.m_List.Add(rw)
                Next
            End If
            Rows.Renumber()
            If Row >= Rows.Count Then Row = Rows.Count - 1
            If RowSel >= Rows.Count Then RowSel = Rows.Count - 1
            RefreshLayout()
        End Sub
        Private Sub View_ListChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs)
            If e.ListChangedType = ListChangedType.ItemChanged Then
                RefreshView()
            Else
                SyncRows()
            End If
        End Sub
#End Region

#Region "選択・ソート"
        ''' <summary>カーソルと選択範囲を設定する（-1 は選択なし）</summary>
        Public Overloads Sub [Select](ByVal argRow As Integer, ByVal argCol As Integer, ByVal argRowSel As Integer, ByVal argColSel As Integer)
            Row = argRow : Col = argCol : RowSel = argRowSel : ColSel = argColSel
            If SelectionMode = SelectionModeEnum.ListBox Then SelectRows(argRow, argRowSel)
            If argRow >= 1 AndAlso argRow < Rows.Count AndAlso argCol >= 0 AndAlso argCol < Cols.Count Then ShowCell(argRow, argCol)
            OnAfterSelChange(New RangeEventArgs)
            RefreshLayout()
        End Sub
        ''' <summary>argFrom～argTo の行だけを選択状態にする</summary>
        Private Sub SelectRows(ByVal argFrom As Integer, ByVal argTo As Integer)
            If argTo < 1 Then argTo = argFrom
            For Each rw As Global.C1.Win.C1FlexGrid.Row In Rows.m_List
                rw.m_Selected = argFrom >= 1 AndAlso rw.m_Index >= Math.Min(argFrom, argTo) AndAlso rw.m_Index <= Math.Max(argFrom, argTo)
            Next
        End Sub
        ''' <summary>データ行のクリック（ListBox モードでは行選択、Ctrl で切替、Shift で範囲）</summary>
        Private Sub ClickCell(ByVal argRow As Integer, ByVal argCol As Integer)
            Dim anchor As Integer = argRow
            If SelectionMode = SelectionModeEnum.ListBox Then
                If (ModifierKeys And Keys.Control) = Keys.Control Then
                    Rows(argRow).Selected = Not Rows(argRow).Selected
                Else
                    If (ModifierKeys And Keys.Shift) = Keys.Shift AndAlso Row >= 1 Then anchor = Row
                    SelectRows(anchor, argRow)
                End If
            End If
            Row = anchor : Col = argCol : RowSel = argRow : ColSel = argCol
            OnAfterSelChange(New RangeEventArgs)
            RefreshLayout()
        End Sub
        ''' <summary>見出しクリックでビューを並べ替える（同じ列の 2 回目は降順）</summary>
        Private Sub SortBy(ByVal argCol As Integer)
            Dim dc As DataColumn = Cols(argCol).m_DataColumn
            If m_View Is Nothing OrElse dc Is Nothing Then Return
            m_SortAsc = Not (m_SortCol = argCol AndAlso m_SortAsc)
            m_SortCol = argCol
            ' セル単位のスタイルは行番号の位置に残る（データと一緒には動かない。呼び出し側はソート後に色付けをやり直す）
            Dim styles As List(Of Dictionary(Of Column, CellStyle)) = Rows.m_List.Select(Function(rw) New Dictionary(Of Column, CellStyle)(rw.m_Styles)).ToList()
            m_View.Sort = "[" & dc.ColumnName.Replace("]", "\]") & "]" & If(m_SortAsc, " ASC", " DESC")
            For i As Integer = 1 To Math.Min(styles.Count, Rows.Count) - 1
                Rows(i).m_Styles.Clear()
                For Each kv As KeyValuePair(Of Column, CellStyle) In styles(i)
                    Rows(i).m_Styles(kv.Key) = kv.Value
                Next
            Next
            OnAfterSort(New SortColEventArgs(argCol, If(m_SortAsc, SortOrder.Ascending, SortOrder.Descending)))
            RefreshLayout()
        End Sub
#End Region

#Region "編集"
        ''' <summary>新しい値を書き、ValidateEdit で取り消されなければ AfterEdit を起こす</summary>
        Private Sub CommitValue(ByVal argRow As Integer, ByVal argCol As Integer, ByVal argValue As Object)
            Dim old As Object = GetRaw(argRow, argCol)
            ' The new value is written before ValidateEdit runs, and on Cancel the old raw value
            ' is written back after the editor has already closed. In C1FlexGrid, Cancel instead
            ' keeps the cell in edit mode with the typed text, and nothing is written.
            Me(argRow, argCol) = argValue
            Dim ev As New ValidateEditEventArgs(argRow, argCol)
            RaiseEvent ValidateEdit(Me, ev)
            If ev.Cancel Then SetRaw(argRow, argCol, old) : RefreshView() : Return
            OnAfterEdit(New RowColEventArgs(argRow, argCol))
        End Sub
        ''' <summary>テキストセルの編集を始める</summary>
        Private Sub StartEdit(ByVal argRow As Integer, ByVal argCol As Integer)
            If Not AllowEditing OrElse argRow < 1 OrElse argCol < 1 OrElse argRow >= Rows.Count OrElse argCol >= Cols.Count Then Return
            If Cols(argCol).IsBoolean OrElse Not Cols(argCol).Visible Then Return
            Dim rc As Rectangle = GetCellRect(argRow, argCol, True)
            m_EditRow = argRow : m_EditCol = argCol
            m_Editor.Font = Font
            m_Editor.Text = Convert.ToString(GetRaw(argRow, argCol))
            m_Editor.SetBounds(rc.X, rc.Y, rc.Width, rc.Height)
            m_Editor.Visible = True : m_Editor.Focus() : m_Editor.SelectAll()
        End Sub
        ''' <summary>編集を終える（argCommit が True で値が変わっていれば確定）</summary>
        Private Sub EndEdit(ByVal argCommit As Boolean)
            If m_EditRow < 0 Then Return
            Dim r As Integer = m_EditRow, c As Integer = m_EditCol
            m_EditRow = -1 : m_Editor.Visible = False
            If argCommit AndAlso r < Rows.Count AndAlso m_Editor.Text <> Convert.ToString(GetRaw(r, c)) Then CommitValue(r, c, m_Editor.Text)
        End Sub
        Private Sub Editor_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Escape Then
                e.SuppressKeyPress = True
                EndEdit(e.KeyCode = Keys.Enter)
                Focus()
            End If
        End Sub
        Private Sub Editor_Leave(ByVal sender As Object, ByVal e As EventArgs)
            EndEdit(True)
        End Sub
#End Region

#Region "位置計算"
        Private Function RowHeight() As Integer
            Return Rows.DefaultSize
        End Function
        Private Function FixedWidth() As Integer
            Return If(Cols(0).Visible, Cols(0).Width, 0)
        End Function
        ''' <summary>スクロールバーを除いた表示領域</summary>
        Private Function ViewSize() As Size
            Return New Size(ClientSize.Width - If(m_VsOn, m_VScroll.Width, 0), ClientSize.Height - If(m_HsOn, m_HScroll.Height, 0))
        End Function
        ''' <summary>表示領域の先頭データ行</summary>
        Private Function TopRow() As Integer
            Return 1 + If(m_VsOn, m_VScroll.Value, 0)
        End Function
        Private Function ColLeft(ByVal argCol As Integer) As Integer
            If argCol = 0 Then Return 0
            Dim x As Integer = FixedWidth() - If(m_HsOn, m_HScroll.Value, 0)
            For i As Integer = 1 To argCol - 1
                If Cols(i).Visible Then x += Cols(i).Width
            Next
            Return x
        End Function
        ''' <summary>座標にあるセル（セル外は -1）</summary>
        Public Function HitTest(ByVal argX As Integer, ByVal argY As Integer) As HitTestInfo
            Dim vs As Size = ViewSize()
            Dim r As Integer = -1, c As Integer = -1
            If argX >= 0 AndAlso argY >= 0 AndAlso argX < vs.Width AndAlso argY < vs.Height Then
                r = If(argY < RowHeight, 0, TopRow() + (argY - RowHeight) \ RowHeight)
                If r >= Rows.Count Then r = -1
                If argX < FixedWidth() Then
                    c = 0
                Else
                    Dim left As Integer = ColLeft(1)
                    For i As Integer = 1 To Cols.Count - 1
                        If Not Cols(i).Visible Then Continue For
                        If argX >= left AndAlso argX < left + Cols(i).Width Then c = i : Exit For
                        left += Cols(i).Width
                    Next
                End If
            End If
            If r < 0 OrElse c < 0 OrElse (r = 0 AndAlso c = 0) Then Return New HitTestInfo(r, c, HitTestTypeEnum.None)
            Return New HitTestInfo(r, c, If(r = 0, HitTestTypeEnum.ColumnHeader, If(c = 0, HitTestTypeEnum.RowHeader, HitTestTypeEnum.Cell)))
        End Function
        ''' <summary>セルの矩形（クライアント座標。argShow が True なら表示位置までスクロール）</summary>
        Public Function GetCellRect(ByVal argRow As Integer, ByVal argCol As Integer, ByVal argShow As Boolean) As Rectangle
            If argShow Then ShowCell(argRow, argCol)
            Dim top As Integer = If(argRow = 0, 0, RowHeight * (1 + argRow - TopRow()))
            Return New Rectangle(ColLeft(argCol), top, If(Cols(argCol).Visible, Cols(argCol).Width, 0), RowHeight)
        End Function
        ''' <summary>1 セルの範囲</summary>
        Public Function GetCellRange(ByVal argRow As Integer, ByVal argCol As Integer) As CellRange
            Return New CellRange(Me, argRow, argCol, argRow, argCol)
        End Function
        ''' <summary>矩形のセル範囲</summary>
        Public Function GetCellRange(ByVal argRow1 As Integer, ByVal argCol1 As Integer, ByVal argRow2 As Integer, ByVal argCol2 As Integer) As CellRange
            Return New CellRange(Me, argRow1, argCol1, argRow2, argCol2)
        End Function
        ''' <summary>セルが見えるようにスクロールする</summary>
        Private Sub ShowCell(ByVal argRow As Integer, ByVal argCol As Integer)
            If m_VsOn AndAlso argRow >= 1 Then
                If argRow < TopRow() Then SetBarValue(m_VScroll, argRow - 1)
                If argRow >= TopRow() + m_VScroll.LargeChange Then SetBarValue(m_VScroll, argRow - m_VScroll.LargeChange)
            End If
            If m_HsOn AndAlso argCol >= 1 Then
                ' スクロール前の座標系での列の左端
                Dim left As Integer = ColLeft(argCol) + m_HScroll.Value - FixedWidth()
                If left + Cols(argCol).Width > m_HScroll.Value + m_HScroll.LargeChange Then SetBarValue(m_HScroll, left + Cols(argCol).Width - m_HScroll.LargeChange)
                If left < m_HScroll.Value Then SetBarValue(m_HScroll, left)
            End If
        End Sub
        Private Shared Sub SetBarValue(ByVal argBar As ScrollBar, ByVal argValue As Integer)
            argBar.Value = Math.Max(0, Math.Min(argValue, argBar.Maximum - argBar.LargeChange + 1))
        End Sub
        ''' <summary>スクロールバーの要否と範囲を決め直す</summary>
        Private Sub UpdateScrollBars()
            Dim totalW As Integer = FixedWidth()
            For i As Integer = 1 To Cols.Count - 1
                If Cols(i).Visible Then totalW += Cols(i).Width
            Next
            Dim totalH As Integer = Rows.Count * RowHeight
            Dim vsW As Integer = SystemInformation.VerticalScrollBarWidth, hsH As Integer = SystemInformation.HorizontalScrollBarHeight
            m_VsOn = False : m_HsOn = False
            For i As Integer = 1 To 2
                m_VsOn = totalH > ClientSize.Height - If(m_HsOn, hsH, 0)
                m_HsOn = totalW > ClientSize.Width - If(m_VsOn, vsW, 0)
            Next
            Dim vw As Integer = ClientSize.Width - If(m_VsOn, vsW, 0)
            Dim vh As Integer = ClientSize.Height - If(m_HsOn, hsH, 0)
            SetupBar(m_VScroll, m_VsOn, Rows.Count - 2, Math.Max(1, (vh - RowHeight) \ RowHeight), 1)
            SetupBar(m_HScroll, m_HsOn, totalW - FixedWidth() - 1, Math.Max(1, vw - FixedWidth()), 20)
            m_VScroll.SetBounds(vw, 0, vsW, vh) : m_HScroll.SetBounds(0, vh, vw, hsH)
        End Sub
        Private Shared Sub SetupBar(ByVal argBar As ScrollBar, ByVal argOn As Boolean, ByVal argMax As Integer, ByVal argPage As Integer, ByVal argSmall As Integer)
            argBar.Visible = argOn
            If Not argOn Then argBar.Value = 0 : Return
            argBar.Maximum = Math.Max(0, argMax) : argBar.LargeChange = argPage : argBar.SmallChange = argSmall
            SetBarValue(argBar, argBar.Value)
        End Sub
        ''' <summary>レイアウトを更新して再描画する（Redraw が False の間は何もしない）</summary>
        Friend Sub RefreshLayout()
            If Not m_Redraw OrElse Rows Is Nothing Then Return
            UpdateScrollBars() : Invalidate()
        End Sub
        ''' <summary>再描画だけする（Redraw が False の間は何もしない）</summary>
        Friend Sub RefreshView()
            If m_Redraw Then Invalidate()
        End Sub
        Private Sub Scroll_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
            EndEdit(True) : Invalidate()
        End Sub
#End Region

#Region "描画"
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            If Not m_Redraw Then Return
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            Dim vs As Size = ViewSize()
            Dim fw As Integer = FixedWidth()
            Dim last As Integer = Math.Min(Rows.Count - 1, TopRow() + (vs.Height - 1) \ RowHeight)
            Dim dataRows As New List(Of Integer)
            For r As Integer = TopRow() To last
                dataRows.Add(r)
            Next
            ' データ部 → 見出し行 → 行見出し列の順に、それぞれの領域に切り取って描く
            PaintArea(g, New Rectangle(fw, RowHeight, vs.Width - fw, vs.Height - RowHeight), dataRows, 1, Cols.Count - 1)
            PaintArea(g, New Rectangle(fw, 0, vs.Width - fw, RowHeight), New List(Of Integer) From {0}, 1, Cols.Count - 1)
            dataRows.Insert(0, 0)
            PaintArea(g, New Rectangle(0, 0, fw, vs.Height), dataRows, 0, 0)
            MyBase.OnPaint(e)
        End Sub
        Private Sub PaintArea(ByVal g As Graphics, ByVal argClip As Rectangle, ByVal argRows As List(Of Integer), ByVal argFirstCol As Integer, ByVal argLastCol As Integer)
            If argClip.Width <= 0 OrElse argClip.Height <= 0 Then Return
            g.SetClip(argClip)
            For Each r As Integer In argRows
                For c As Integer = argFirstCol To argLastCol
                    If Cols(c).Visible AndAlso Cols(c).Width > 0 Then PaintCell(g, r, c)
                Next
            Next
            g.ResetClip()
        End Sub
        ''' <summary>1 セルを描く（Normal → Alternate → セルのスタイル → Highlight → OwnerDraw の順に重ねる）</summary>
        Private Sub PaintCell(ByVal g As Graphics, ByVal r As Integer, ByVal c As Integer)
            Dim rc As Rectangle = GetCellRect(r, c, False)
            Dim cl As Column = Cols(c)
            Dim fixedCell As Boolean = (r = 0 OrElse c = 0)
            Dim layers As New List(Of CellStyle)
            If fixedCell Then
                layers.Add(Styles("Fixed"))
            Else
                layers.Add(Styles.Normal)
                If r Mod 2 = 0 Then layers.Add(Styles.Alternate)
                Dim cellStyle As CellStyle = Nothing
                If Rows(r).m_Styles.TryGetValue(cl, cellStyle) Then layers.Add(cellStyle)
                If Rows(r).Selected Then layers.Add(Styles("Highlight"))
                If DrawMode = DrawModeEnum.OwnerDraw Then
                    ' Only Style can be changed here; there is no Text, Handled or DrawCell as in
                    ' C1FlexGrid's event arguments. Anything the handler draws on Graphics is
                    ' painted over, because the background fill and the text are drawn after the
                    ' event returns.
                    Dim ev As New OwnerDrawCellEventArgs(r, c, layers(layers.Count - 1), g, rc)
                    RaiseEvent OwnerDrawCell(Me, ev)
                    layers.Add(ev.Style)
                End If
            End If
            Dim back As Color = BackColor, fore As Color = ForeColor, fnt As Font = Font
            For Each st As CellStyle In layers
                If st Is Nothing Then Continue For
                If Not st.BackColor.IsEmpty Then back = st.BackColor
                If Not st.ForeColor.IsEmpty Then fore = st.ForeColor
                If st.Font IsNot Nothing Then fnt = st.Font
            Next
            Using br As New SolidBrush(back)
                g.FillRectangle(br, rc)
            End Using
            If Not fixedCell AndAlso cl.IsBoolean Then
                Dim box As New Rectangle(rc.X + (rc.Width - 13) \ 2, rc.Y + (rc.Height - 13) \ 2, 13, 13)
                ControlPaint.DrawCheckBox(g, box, If(ToBool(GetRaw(r, c)), ButtonState.Checked, ButtonState.Normal) Or ButtonState.Flat)
            Else
                Dim text As String = GetDisplay(r, c)
                If r = 0 AndAlso c = m_SortCol Then text &= If(m_SortAsc, " ▲", " ▼")
                Using br As New SolidBrush(fore), sf As New StringFormat(StringFormatFlags.NoWrap)
                    sf.LineAlignment = StringAlignment.Center
                    sf.Alignment = If(fixedCell, StringAlignment.Center, StringAlignment.Near)
                    sf.Trimming = StringTrimming.EllipsisCharacter
                    g.DrawString(text, fnt, br, New RectangleF(rc.X + 2, rc.Y, rc.Width - 4, rc.Height), sf)
                End Using
            End If
            g.DrawLine(SystemPens.ControlDark, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1)
            g.DrawLine(SystemPens.ControlDark, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
            If r = Row AndAlso c = Col AndAlso Not fixedCell Then ControlPaint.DrawFocusRectangle(g, Rectangle.Inflate(rc, -1, -1))
        End Sub
#End Region

#Region "マウス・キーボード"
        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            RefreshLayout()
        End Sub
        ''' <summary>見出しクリックでソート、データ行クリックで選択、チェックボックス列は値を反転</summary>
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            EndEdit(True)
            If Not Focused Then Focus()
            If e.Button = MouseButtons.Left Then
                Dim ht As HitTestInfo = HitTest(e.X, e.Y)
                If ht.Row = 0 AndAlso ht.Column >= 1 Then
                    SortBy(ht.Column)
                ElseIf ht.Row >= 1 AndAlso ht.Column >= 0 Then
                    ClickCell(ht.Row, ht.Column)
                    If ht.Column >= 1 AndAlso Cols(ht.Column).IsBoolean AndAlso AllowEditing Then
                        CommitValue(ht.Row, ht.Column, Not ToBool(Me(ht.Row, ht.Column)))
                    End If
                End If
            End If
            MyBase.OnMouseDown(e)
        End Sub
        Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim ht As HitTestInfo = HitTest(e.X, e.Y)
            If e.Button = MouseButtons.Left AndAlso ht.Type = HitTestTypeEnum.Cell Then StartEdit(ht.Row, ht.Column)
        End Sub
        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If m_VsOn Then SetBarValue(m_VScroll, m_VScroll.Value - Math.Sign(e.Delta) * 3)
        End Sub
        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            If keyData = Keys.Up OrElse keyData = Keys.Down Then Return True
            Return MyBase.IsInputKey(keyData)
        End Function
        ''' <summary>F2 で編集、上下キーでカーソル行を移動</summary>
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled Then Return
            ' Only F2 and the Up and Down arrows are handled; Left, Right, Page Up/Down, Home, End
            ' and Tab do nothing, and typing a character does not start an edit. C1FlexGrid
            ' handles all of these keys for navigation and lets typing begin editing.
            Select Case e.KeyCode
                Case Keys.F2
                    StartEdit(Row, Col) : e.Handled = True
                Case Keys.Up, Keys.Down
                    Dim r As Integer = If(Row < 1, 1, Row + If(e.KeyCode = Keys.Up, -1, 1))
                    If r >= 1 AndAlso r < Rows.Count Then [Select](r, Col, r, Col)
                    e.Handled = True
            End Select
        End Sub
#End Region

    End Class

End Namespace
