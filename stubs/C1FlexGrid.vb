' Stand-in for C1.Win.C1FlexGrid, the grid control the list screen was built on, which can't be had
' here. A plain Windows Forms control: it holds the cells the program writes, draws them (header
' row, text, images, selected rows, tree levels indented, collapsed children hidden, columns of
' width 0 hidden) and turns a mouse click into RowSel/ColSel before its Click event runs.
' A node's rows follow its own row, so the row added last under a node is at
' node.Row.Index + node.Children.

Namespace C1.Win.C1FlexGrid

    Public Enum ImageAlignEnum
        Hide
        Scale
    End Enum

    Public Enum NodeTypeEnum
        FirstChild
        LastChild
    End Enum

    Public Class SortColEventArgs
        Inherits EventArgs
    End Class

    Public Class CellBorder
        Public Color As Color
    End Class

    Public Class CellStyle
        Public BackColor As Color = SystemColors.Window
        Public ForeColor As Color = SystemColors.WindowText
        ''' <summary>
        ''' ImageAlign is never read when painting, so a cell image is always drawn stretched, even
        ''' with Hide. In C1FlexGrid, Hide keeps the image from showing.
        ''' </summary>
        Public ImageAlign As ImageAlignEnum = ImageAlignEnum.Scale
        Public ReadOnly Border As New CellBorder
    End Class

    Public Class CellStyleCollection
        Private ReadOnly named As New Dictionary(Of String, CellStyle)(StringComparer.OrdinalIgnoreCase)
        Public ReadOnly Normal As New CellStyle
        Public ReadOnly Fixed As New CellStyle
        ''' <summary>
        ''' Frozen, Search and EmptyArea are never used in painting here. C1FlexGrid draws frozen
        ''' cells, search matches and the space past the last cell with them.
        ''' </summary>
        Public ReadOnly Frozen As New CellStyle
        Public ReadOnly Highlight As New CellStyle
        Public ReadOnly Search As New CellStyle
        Public ReadOnly EmptyArea As New CellStyle

        Public Function Add(ByVal name As String) As CellStyle
            named(name) = New CellStyle
            Return named(name)
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As CellStyle
            Get
                Dim s As CellStyle = Nothing
                named.TryGetValue(name, s)
                Return s
            End Get
        End Property
    End Class

    Public Class GridTree
        Public Column As Integer
        Public Indent As Integer = 16
        Public NodeImageCollapsed As Image
        Public NodeImageExpanded As Image
    End Class

    Public Class Column
        Private w As Integer = 60
        ''' <summary>
        ''' Column styles, this one and StyleNew, are never read when painting here. C1FlexGrid
        ''' draws the column's cells with them.
        ''' </summary>
        Public Style As CellStyle
        Public DataType As Type
        ''' <summary>
        ''' The stub has no cell editor, so AllowEditing changes nothing. C1FlexGrid lets the user
        ''' edit the cells of a column where it is True.
        ''' </summary>
        Public AllowEditing As Boolean = True
        Private ownStyle As CellStyle

        Public Property Width() As Integer
            Get
                Return w
            End Get
            Set(ByVal value As Integer)
                w = value
            End Set
        End Property

        Public ReadOnly Property StyleNew() As CellStyle
            Get
                If ownStyle Is Nothing Then ownStyle = New CellStyle
                Return ownStyle
            End Get
        End Property
    End Class

    Public Class Row
        Friend ReadOnly Grid As C1FlexGrid
        Friend ReadOnly Cells As New Dictionary(Of Integer, Object)
        Friend ReadOnly Images As New Dictionary(Of Integer, Image)
        Friend NodeLevel As Integer
        Friend IsCollapsed As Boolean
        Public Selected As Boolean
        Public IsNode As Boolean

        Friend Sub New(ByVal grid As C1FlexGrid)
            Me.Grid = grid
        End Sub

        Public ReadOnly Property Index() As Integer
            Get
                Return Grid.Rows.IndexOf(Me)
            End Get
        End Property

        Public ReadOnly Property Node() As Node
            Get
                Return New Node(Me)
            End Get
        End Property
    End Class

    Public Class Node
        Private ReadOnly r As Row

        Friend Sub New(ByVal r As Row)
            Me.r = r
        End Sub

        Public ReadOnly Property Row() As Row
            Get
                Return r
            End Get
        End Property

        Public Property Level() As Integer
            Get
                Return r.NodeLevel
            End Get
            Set(ByVal value As Integer)
                r.NodeLevel = value
            End Set
        End Property

        Public Property Collapsed() As Boolean
            Get
                Return r.IsCollapsed
            End Get
            Set(ByVal value As Boolean)
                r.IsCollapsed = value
                r.Grid.Invalidate()
            End Set
        End Property

        ''' <summary>The rows under this node: those after it at a deeper level.</summary>
        Public ReadOnly Property Children() As Integer
            Get
                Dim rows As RowCollection = r.Grid.Rows
                Dim i As Integer = r.Index + 1
                While i < rows.Count AndAlso rows(i).IsNode AndAlso rows(i).NodeLevel > r.NodeLevel
                    i += 1
                End While
                Return i - r.Index - 1
            End Get
        End Property

        Public Function AddNode(ByVal type As NodeTypeEnum, ByVal data As Object) As Node
            Dim at As Integer = r.Index + 1
            If type = NodeTypeEnum.LastChild Then at += Children
            Dim n As Node = r.Grid.Rows.InsertNode(at, r.NodeLevel + 1)
            r.Grid(at, r.Grid.Tree.Column) = data
            Return n
        End Function
    End Class

    Public Class RowCollection
        Inherits List(Of Row)
        Private ReadOnly grid As C1FlexGrid
        Public Fixed As Integer = 1

        Friend Sub New(ByVal grid As C1FlexGrid)
            Me.grid = grid
        End Sub

        Public Shadows Property Count() As Integer
            Get
                Return MyBase.Count
            End Get
            Set(ByVal value As Integer)
                While MyBase.Count > value
                    RemoveAt(MyBase.Count - 1)
                End While
                While MyBase.Count < value
                    MyBase.Add(New Row(grid))
                End While
                grid.Changed()
            End Set
        End Property

        Public Shadows Function Add() As Row
            Count = MyBase.Count + 1
            Return Me(MyBase.Count - 1)
        End Function

        Public Shadows Sub Remove(ByVal index As Integer)
            RemoveAt(index)
            grid.Changed()
        End Sub

        Public Function InsertNode(ByVal index As Integer, ByVal level As Integer) As Node
            Dim r As New Row(grid)
            r.IsNode = True
            r.NodeLevel = level
            Insert(index, r)
            grid.Changed()
            Return r.Node
        End Function
    End Class

    Public Class ColumnCollection
        Inherits List(Of Column)
        Private ReadOnly grid As C1FlexGrid
        ''' <summary>
        ''' This starts at 0 and is never read by this stub. C1FlexGrid starts with one fixed column
        ''' and draws fixed columns with the Fixed style.
        ''' </summary>
        Public Fixed As Integer

        Friend Sub New(ByVal grid As C1FlexGrid)
            Me.grid = grid
        End Sub

        Public Shadows Property Count() As Integer
            Get
                Return MyBase.Count
            End Get
            Set(ByVal value As Integer)
                While MyBase.Count > value
                    RemoveAt(MyBase.Count - 1)
                End While
                While MyBase.Count < value
                    MyBase.Add(New Column)
                End While
                grid.Changed()
            End Set
        End Property
    End Class

    Public Class C1FlexGrid
        Inherits ScrollableControl

        Private Const RowHeight As Integer = 18
        Public ReadOnly Rows As RowCollection
        Public ReadOnly Cols As ColumnCollection
        Public ReadOnly Styles As New CellStyleCollection
        Public ReadOnly Tree As New GridTree
        Public RowSel As Integer
        Public ColSel As Integer
        ''' <summary>
        ''' Setting DataSource does nothing here. C1FlexGrid binds its rows and columns to the data
        ''' source.
        ''' </summary>
        Public DataSource As Object
        Public SupportInfo As String
        ''' <summary>
        ''' This event is never raised in the stub, which has no sorting. C1FlexGrid raises it after
        ''' the user sorts by a column header.
        ''' </summary>
        Public Event AfterSort(ByVal sender As Object, ByVal e As SortColEventArgs)

        Public Sub New()
            Rows = New RowCollection(Me)
            Cols = New ColumnCollection(Me)
            DoubleBuffered = True
            AutoScroll = True
            BackColor = SystemColors.Window
        End Sub

        Default Public Property Item(ByVal row As Integer, ByVal col As Integer) As Object
            Get
                Dim v As Object = Nothing
                Rows(row).Cells.TryGetValue(CheckCol(col), v)
                Return v
            End Get
            Set(ByVal value As Object)
                Rows(row).Cells(CheckCol(col)) = value
                Invalidate()
            End Set
        End Property

        Public Sub SetCellImage(ByVal row As Integer, ByVal col As Integer, ByVal img As Image)
            Rows(row).Images(CheckCol(col)) = img
            Invalidate()
        End Sub

        ''' <summary>
        ''' The show argument is ignored. In C1FlexGrid it scrolls the selected cell into view.
        ''' </summary>
        Public Sub [Select](ByVal row As Integer, ByVal col As Integer, ByVal show As Boolean)
            RowSel = row
            ColSel = col
            Invalidate()
        End Sub

        Private Function CheckCol(ByVal col As Integer) As Integer
            If col < 0 OrElse col >= Cols.Count Then Throw New ArgumentOutOfRangeException("col")
            Return col
        End Function

        Friend Sub Changed()
            AutoScrollMinSize = New Size(0, VisibleRows.Count * RowHeight)
            Invalidate()
        End Sub

        ''' <summary>Row indexes shown, leaving out the rows under a collapsed node.</summary>
        Private Function VisibleRows() As List(Of Integer)
            Dim shown As New List(Of Integer)
            Dim hideDeeperThan As Integer = Integer.MaxValue
            For i As Integer = 0 To Rows.Count - 1
                Dim r As Row = Rows(i)
                If r.IsNode AndAlso r.NodeLevel > hideDeeperThan Then Continue For
                hideDeeperThan = Integer.MaxValue
                shown.Add(i)
                If r.IsNode AndAlso r.IsCollapsed Then hideDeeperThan = r.NodeLevel
            Next
            Return shown
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim y As Integer = AutoScrollPosition.Y
            For Each i As Integer In VisibleRows()
                Dim r As Row = Rows(i)
                Dim x As Integer = 0
                For c As Integer = 0 To Cols.Count - 1
                    Dim w As Integer = Cols(c).Width
                    If w <= 0 Then Continue For
                    Dim cell As New Rectangle(x, y, w, RowHeight)
                    Dim style As CellStyle = Styles.Normal
                    If i < Rows.Fixed Then
                        style = Styles.Fixed
                    ElseIf r.Selected Then
                        style = Styles.Highlight
                    End If
                    Using b As New SolidBrush(style.BackColor)
                        g.FillRectangle(b, cell)
                    End Using
                    g.DrawRectangle(SystemPens.ControlDark, cell)
                    Dim text As Rectangle = cell
                    If c = Tree.Column AndAlso r.IsNode AndAlso i >= Rows.Fixed Then
                        text.X += r.NodeLevel * Tree.Indent
                        If r.Node.Children > 0 Then
                            Dim glyph As Image = If(r.IsCollapsed, Tree.NodeImageCollapsed, Tree.NodeImageExpanded)
                            If glyph IsNot Nothing Then g.DrawImage(glyph, text.X, y + 2, 14, 14)
                        End If
                        text.X += 16
                    End If
                    Dim img As Image = Nothing
                    If r.Images.TryGetValue(c, img) AndAlso img IsNot Nothing Then
                        g.DrawImage(img, text.X + 1, y + 1, Math.Min(w, RowHeight) - 2, RowHeight - 2)
                    ElseIf Cols(c).DataType Is GetType(Boolean) AndAlso i >= Rows.Fixed Then
                        ControlPaint.DrawCheckBox(g, text.X + 2, y + 2, 14, 14, If(Convert.ToString(Item(i, c)) = "True", ButtonState.Checked, ButtonState.Normal))
                    Else
                        TextRenderer.DrawText(g, Convert.ToString(Item(i, c)), Font, text, style.ForeColor, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                    End If
                    x += w
                Next
                y += RowHeight
            Next
        End Sub

        ''' <summary>
        ''' A press on a cell below the header selects it; on a node's glyph in the tree column it opens or closes
        ''' the node. Click follows, raised by the control itself.
        ''' </summary>
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            Dim shown As List(Of Integer) = VisibleRows()
            Dim k As Integer = (e.Y - AutoScrollPosition.Y) \ RowHeight
            If k >= 0 AndAlso k < shown.Count AndAlso shown(k) >= Rows.Fixed Then
                Dim x As Integer = 0
                For c As Integer = 0 To Cols.Count - 1
                    If Cols(c).Width > 0 AndAlso e.X >= x AndAlso e.X < x + Cols(c).Width Then
                        Dim r As Row = Rows(shown(k))
                        Dim glyphX As Integer = x + r.NodeLevel * Tree.Indent
                        If c = Tree.Column AndAlso r.IsNode AndAlso r.Node.Children > 0 AndAlso e.X >= glyphX AndAlso e.X < glyphX + 16 Then
                            r.Node.Collapsed = Not r.IsCollapsed
                            Changed()
                        End If
                        RowSel = shown(k)
                        ColSel = c
                    End If
                    x += Math.Max(Cols(c).Width, 0)
                Next
            End If
            MyBase.OnMouseDown(e)
        End Sub
    End Class

End Namespace
