' Stand-in for the grid's rows, columns, tree nodes, styles and enums: a small working replacement
' written from this project's callers (frmBarTree). A row made a node has a level; the rows below
' it with a greater level are its descendants.

Namespace C1.Win.C1FlexGrid

    ''' <summary>
    ''' Each enum in this stub holds only one or two members. C1FlexGrid's enums define more, such
    ''' as FirstChild in NodeTypeEnum.
    ''' </summary>
    Public Enum NodeTypeEnum
        LastChild
        Parent
    End Enum

    Public Enum TreeStyleFlags
        Simple
    End Enum

    Public Enum AllowMergingEnum
        Nodes
    End Enum

    Public Enum AllowResizingEnum
        Columns
    End Enum

    Public Enum SelectionModeEnum
        Row
    End Enum

    Public Enum AutoSearchEnum
        FromCursor
    End Enum

    ' Keeps its text; the grid reads a style's colors from it, e.g. "Highlight{BackColor:Teal;}".
    Public Class CellStyleCollection
        Private mText As String

        Public Sub New(ByVal text As String)
            mText = text
        End Sub

        Friend Function GetColor(ByVal style As String, ByVal name As String, ByVal dflt As Color) As Color
            Dim i As Integer = InStr(mText, style & "{")
            If i = 0 Then Return dflt
            Dim body As String = Mid(mText, i + Len(style) + 1)
            body = Strings.Left(body, InStr(body, "}") - 1)
            For Each part As String In Split(body, ";")
                If part.StartsWith(name & ":") Then
                    Return CType(New ColorConverter().ConvertFromInvariantString(Mid(part, Len(name) + 2)), Color)
                End If
            Next
            Return dflt
        End Function
    End Class

    Public Class GridTree
        Public Column As Integer
        Public Style As TreeStyleFlags
    End Class

    Public Class Column
        Private mVisible As Boolean = True
        Private mGrid As C1FlexGrid

        Friend Sub New(ByVal grid As C1FlexGrid)
            mGrid = grid
        End Sub

        Public Property Visible() As Boolean
            Get
                Return mVisible
            End Get
            Set(ByVal value As Boolean)
                mVisible = value
                mGrid.Changed()
            End Set
        End Property
    End Class

    Public Class ColumnCollection
        Private mCols As New ArrayList
        Private mGrid As C1FlexGrid
        ''' <summary>
        ''' Stored only: this stub draws no fixed columns, whereas C1FlexGrid treats Fixed columns
        ''' as frozen header columns.
        ''' </summary>
        Public Fixed As Integer

        Friend Sub New(ByVal grid As C1FlexGrid)
            mGrid = grid
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As Column
            Get
                Return CType(mCols(index), Column)
            End Get
        End Property

        Public Property Count() As Integer
            Get
                Return mCols.Count
            End Get
            Set(ByVal value As Integer)
                Do While mCols.Count > value
                    mCols.RemoveAt(mCols.Count - 1)
                Loop
                Do While mCols.Count < value
                    mCols.Add(New Column(mGrid))
                Loop
                mGrid.Changed()
            End Set
        End Property
    End Class

    Public Class Row
        Friend Grid As C1FlexGrid
        Friend Data As New Hashtable
        Friend mVisible As Boolean = True
        Private mNode As Node

        Friend Sub New(ByVal grid As C1FlexGrid)
            Me.Grid = grid
        End Sub

        Public ReadOnly Property Index() As Integer
            Get
                Return Grid.Rows.IndexOf(Me)
            End Get
        End Property

        Public Property Visible() As Boolean
            Get
                Return mVisible
            End Get
            Set(ByVal value As Boolean)
                mVisible = value
                Grid.Changed()
            End Set
        End Property

        Public Property IsNode() As Boolean
            Get
                Return mNode IsNot Nothing
            End Get
            Set(ByVal value As Boolean)
                If value And mNode Is Nothing Then mNode = New Node(Me)
                If Not value Then mNode = Nothing
                Grid.Changed()
            End Set
        End Property

        ' Nothing for a row that is not a node.
        Public ReadOnly Property Node() As Node
            Get
                Return mNode
            End Get
        End Property

        ' A plain row counts as deeper than any node, so it belongs to the node above it.
        Friend ReadOnly Property Depth() As Integer
            Get
                If mNode Is Nothing Then Return Integer.MaxValue
                Return mNode.Level
            End Get
        End Property
    End Class

    Public Class RowCollection
        Private mRows As New ArrayList
        Private mGrid As C1FlexGrid
        Public MinSize As Integer

        Friend Sub New(ByVal grid As C1FlexGrid)
            mGrid = grid
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As Row
            Get
                Return CType(mRows(index), Row)
            End Get
        End Property

        Public Property Count() As Integer
            Get
                Return mRows.Count
            End Get
            Set(ByVal value As Integer)
                Do While mRows.Count > value
                    mRows.RemoveAt(mRows.Count - 1)
                Loop
                Do While mRows.Count < value
                    mRows.Add(New Row(mGrid))
                Loop
                mGrid.Changed()
            End Set
        End Property

        Friend Function IndexOf(ByVal r As Row) As Integer
            Return mRows.IndexOf(r)
        End Function

        Friend Sub Insert(ByVal index As Integer, ByVal r As Row)
            mRows.Insert(index, r)
        End Sub
    End Class

    Public Class Node
        Private mRow As Row
        Private mExpanded As Boolean = True
        Public Level As Integer

        Friend Sub New(ByVal r As Row)
            mRow = r
        End Sub

        Public ReadOnly Property Row() As Row
            Get
                Return mRow
            End Get
        End Property

        ' Index just past the node's last descendant.
        Private Function EndIndex() As Integer
            Dim rows As RowCollection = mRow.Grid.Rows
            Dim i As Integer = mRow.Index + 1
            Do While i < rows.Count AndAlso rows(i).Depth > Level
                i += 1
            Loop
            Return i
        End Function

        Friend ReadOnly Property HasChildren() As Boolean
            Get
                Return EndIndex() > mRow.Index + 1
            End Get
        End Property

        ' Inserts a node row one level deeper after the last descendant, text in the tree column.
        Public Function AddNode(ByVal type As NodeTypeEnum, ByVal data As Object) As Node
            ' The type argument is ignored and the node always goes in as the last child. In
            ' C1FlexGrid, NodeTypeEnum picks the position, for example FirstChild.
            Dim g As C1FlexGrid = mRow.Grid
            Dim r As New Row(g)
            Dim i As Integer = EndIndex()
            r.mVisible = mExpanded And mRow.mVisible
            g.Rows.Insert(i, r)
            r.IsNode = True
            r.Node.Level = Level + 1
            g.SetData(i, g.Tree.Column, data)
            Return r.Node
        End Function

        ' The parent: the nearest node row above with a smaller level.
        Public Function GetNode(ByVal type As NodeTypeEnum) As Node
            ' The type argument is ignored and the parent is always returned. C1FlexGrid returns
            ' the node the type names, so LastChild gives the last child.
            Dim rows As RowCollection = mRow.Grid.Rows
            For i As Integer = mRow.Index - 1 To 0 Step -1
                If rows(i).Depth < Level Then Return rows(i).Node
            Next
            Return Nothing
        End Function

        ' Collapsing hides all descendants; expanding shows them except those under collapsed nodes.
        Public Property Expanded() As Boolean
            Get
                Return mExpanded
            End Get
            Set(ByVal value As Boolean)
                mExpanded = value
                Dim rows As RowCollection = mRow.Grid.Rows
                Dim hideDeeper As Integer = Integer.MaxValue
                For i As Integer = mRow.Index + 1 To EndIndex() - 1
                    Dim r As Row = rows(i)
                    If r.Depth <= hideDeeper Then hideDeeper = Integer.MaxValue
                    r.mVisible = value And hideDeeper = Integer.MaxValue
                    If r.mVisible AndAlso r.IsNode AndAlso Not r.Node.Expanded Then hideDeeper = r.Depth
                Next
                mRow.Grid.Changed()
            End Set
        End Property
    End Class

End Namespace
