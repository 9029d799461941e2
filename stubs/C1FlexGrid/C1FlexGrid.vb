' Stand-in for the grid control that frmBarTree shows its tree in: a small working replacement
' written from this project's callers. It paints the visible rows (the tree column indented by
' level with a +/- mark), highlights the current Row; a mouse press on a row makes it Row (on the
' mark it toggles Expanded) and the click then raises Click. Setting Row from code raises nothing.

Namespace C1.Win.C1FlexGrid

    Public Class C1FlexGrid
        Inherits ScrollableControl
        Implements System.ComponentModel.ISupportInitialize

        Private Const Indent As Integer = 16
        Private Const ColWidth As Integer = 90
        Private mRow As Integer
        ''' <summary>
        ''' These settings are only stored and never read in this stub. Merging, resizing, selection
        ''' mode, auto-search and ColumnInfo therefore change nothing, unlike C1FlexGrid, which
        ''' applies them.
        ''' </summary>
        Public ExtendLastCol As Boolean
        Public AllowMerging As AllowMergingEnum
        Public AllowResizing As AllowResizingEnum
        Public SelectionMode As SelectionModeEnum
        Public AutoSearch As AutoSearchEnum
        Public ColumnInfo As String
        Public Styles As New CellStyleCollection("")
        Public ReadOnly Rows As RowCollection
        Public ReadOnly Cols As ColumnCollection
        Public ReadOnly Tree As New GridTree

        Public Sub New()
            Rows = New RowCollection(Me)
            Cols = New ColumnCollection(Me)
            Cols.Count = 2
            AutoScroll = True
            DoubleBuffered = True
            SetStyle(ControlStyles.Selectable, True)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Property Row() As Integer
            Get
                Return mRow
            End Get
            Set(ByVal value As Integer)
                mRow = value
                Invalidate()
            End Set
        End Property

        Public Sub SetData(ByVal row As Integer, ByVal col As Integer, ByVal data As Object)
            ' Row data is a Hashtable, so any column number is accepted without a range check and
            ' an unset cell reads back as Nothing. C1FlexGrid throws on an out-of-range column.
            Rows(row).Data(col) = data
            Invalidate()
        End Sub

        Public Function GetData(ByVal row As Integer, ByVal col As Integer) As Object
            Return Rows(row).Data(col)
        End Function

        Private ReadOnly Property RowHeight() As Integer
            Get
                Return Math.Max(Rows.MinSize, Font.Height + 4)
            End Get
        End Property

        ' Indexes of the rows that are drawn, top to bottom.
        Private Function VisibleRows() As ArrayList
            Dim list As New ArrayList
            For i As Integer = 0 To Rows.Count - 1
                If Rows(i).Visible Then list.Add(i)
            Next
            Return list
        End Function

        Friend Sub Changed()
            AutoScrollMinSize = New Size(0, VisibleRows().Count * RowHeight)
            Invalidate()
        End Sub

        ' Left edge and width of each visible column; the last one fills the width when ExtendLastCol.
        Private Function ColumnSpans() As ArrayList
            Dim spans As New ArrayList
            Dim x As Integer = 0
            For c As Integer = 0 To Cols.Count - 1
                If Cols(c).Visible Then
                    spans.Add(New Integer() {c, x, ColWidth})
                    x += ColWidth
                End If
            Next
            If ExtendLastCol And spans.Count > 0 Then
                Dim last() As Integer = CType(spans(spans.Count - 1), Integer())
                last(2) = Math.Max(ColWidth, ClientSize.Width - last(1))
            End If
            Return spans
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim rh As Integer = RowHeight
            Dim y As Integer = AutoScrollPosition.Y
            g.Clear(BackColor)
            For Each i As Integer In VisibleRows()
                Dim r As Row = Rows(i)
                Dim fore As Color = ForeColor
                If i = mRow Then
                    fore = Styles.GetColor("Highlight", "ForeColor", SystemColors.HighlightText)
                    Using b As New SolidBrush(Styles.GetColor("Highlight", "BackColor", SystemColors.Highlight))
                        g.FillRectangle(b, 0, y, ClientSize.Width, rh)
                    End Using
                End If
                For Each span() As Integer In ColumnSpans()
                    Dim x As Integer = span(1)
                    If span(0) = Tree.Column And r.IsNode Then
                        x += r.Node.Level * Indent
                        If r.Node.HasChildren Then
                            Dim m As New Rectangle(x + 3, y + rh \ 2 - 4, 8, 8)
                            g.DrawRectangle(Pens.Gray, m)
                            g.DrawLine(Pens.Black, m.Left + 2, m.Top + 4, m.Right - 2, m.Top + 4)
                            If Not r.Node.Expanded Then g.DrawLine(Pens.Black, m.Left + 4, m.Top + 2, m.Left + 4, m.Bottom - 2)
                        End If
                        x += Indent
                    End If
                    TextRenderer.DrawText(g, CStr(r.Data(span(0))), Font, New Rectangle(x, y, span(1) + span(2) - x, rh), fore, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                Next
                y += rh
            Next
        End Sub

        ' The press picks the row; Control's own click handling then raises Click.
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            Dim n As Integer = (e.Y - AutoScrollPosition.Y) \ RowHeight
            Dim vis As ArrayList = VisibleRows()
            If e.Y < 0 Or n >= vis.Count Then Exit Sub
            Dim r As Row = Rows(CInt(vis(n)))
            Row = r.Index
            If Not r.IsNode OrElse Not r.Node.HasChildren Then Exit Sub
            For Each span() As Integer In ColumnSpans()
                Dim x As Integer = span(1) + r.Node.Level * Indent
                If span(0) = Tree.Column And e.X >= x And e.X < x + Indent Then r.Node.Expanded = Not r.Node.Expanded
            Next
        End Sub

    End Class

End Namespace
