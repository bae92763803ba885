' Stand-in for ComponentOne's C1FlexGrid (C1.Win.C1FlexGrid, C1.Win.C1FlexGrid.Classic): a small working grid
' control with only the members frmEditUser and its designer use - rows and columns with one fixed row and
' column, cell text and back colours, the selection (cursor cell plus RowSel/ColSel, by cell, row or column),
' and the Click, EnterCell and CellButtonClick events. It paints itself and takes mouse clicks and drags.
Imports System.ComponentModel

Namespace C1.Win.C1FlexGrid
    Public Enum AllowMergingEnum
        None
    End Enum
    Public Enum AllowDraggingEnum
        None
    End Enum
    Public Enum AllowSortingEnum
        None
    End Enum
    Public Enum AllowFreezingEnum
        None
        Both
    End Enum
    Public Enum FocusRectEnum
        None
    End Enum
    <Flags()> Public Enum StyleElementFlags
        None = 0
        Font = 1
    End Enum

    ''' <summary>A block of cells; r1/c1 and r2/c2 are its corners.</summary>
    Public Structure CellRange
        Public r1 As Integer
        Public c1 As Integer
        Public r2 As Integer
        Public c2 As Integer
    End Structure

    Public Class RowColEventArgs
        Inherits EventArgs
        Public ReadOnly Row As Integer
        Public ReadOnly Col As Integer
        Public Sub New(ByVal row As Integer, ByVal col As Integer)
            Me.Row = row
            Me.Col = col
        End Sub
    End Class
    Public Delegate Sub RowColEventHandler(ByVal sender As Object, ByVal e As RowColEventArgs)

    Public Class CellStyle
        Public WordWrap As Boolean
        Public Font As Font
        Public Sub Clear(ByVal flags As StyleElementFlags)
            If (flags And StyleElementFlags.Font) <> 0 Then Font = Nothing
        End Sub
    End Class

    Public Class CellStyleCollection
        Public ReadOnly Normal As New CellStyle
        Public ReadOnly Alternate As New CellStyle
    End Class
End Namespace

Namespace C1.Win.C1FlexGrid.Util.BaseControls
    Public Enum BorderStyleEnum
        None
        FixedSingle
    End Enum
End Namespace

Namespace C1.Win.C1FlexGrid.Classic
    Public Enum CellPropertySettings
        flexcpBackColor = 6
    End Enum
    Public Enum ClearWhereSettings
        flexClearEverywhere = 0
    End Enum
    Public Enum SelModeSettings
        flexSelectionFree = 0
        flexSelectionByRow = 1
        flexSelectionByColumn = 2
        flexSelectionListBox = 3
    End Enum
    Public Enum AlignmentSettings
        flexAlignLeftCenter = 1
    End Enum
    Public Enum AllowUserResizeSettings
        flexResizeNone = 0
        flexResizeColumns = 1
    End Enum
    Public Enum EditableSettings
        flexEDNone = 0
        flexEDKbdMouse = 2
    End Enum
    Public Enum EllipsisSettings
        flexNoEllipsis = 0
        flexEllipsisEnd = 1
    End Enum
    Public Enum ExplorerBarSettings
        flexExNone = 0
        flexExSortAndMove = 5
    End Enum
    Public Enum GridStyleSettings
        flexGridNone = 0
        flexGridFlat = 1
    End Enum

    Public Class C1FlexGridClassic
        Inherits Control
        Implements ISupportInitialize

        Private Class CellInfo
            Public Text As String = ""
            Public BackColor As Color = Color.Empty
            Public FontSize As Single
            Public Bold As Boolean?
        End Class

        Private mRows As Integer = 2
        Private mCols As Integer = 2
        Private mFixedCols As Integer = 1
        Private Const FixedRows As Integer = 1
        Private cells As New Dictionary(Of Long, CellInfo)
        Private colWidths As New Dictionary(Of Integer, Integer)
        Private mRow, mCol, mRowSel, mColSel As Integer
        Private dragging As Boolean

        Public Event EnterCell As EventHandler
        Public Event CellButtonClick As RowColEventHandler

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
        End Sub

        ' Designer settings kept as given (this grid has no scrolling, editing, outline, sorting or freezing).
        Public Property AllowBigSelection As Boolean = True
        Public Property AllowFreezing As AllowFreezingEnum
        Public Property AllowUserResizing As AllowUserResizeSettings
        Public Property AutoGenerateColumns As Boolean
        Public Property AutoResize As Boolean
        Public Property BackColorAlternate As Color = Color.Empty
        Public Property BackColorBkg As Color = SystemColors.AppWorkspace
        Public Property BackColorSel As Color = SystemColors.Highlight
        Public Property BorderStyle As Util.BaseControls.BorderStyleEnum
        Public Property Editable As EditableSettings
        Public Property Ellipsis As EllipsisSettings
        Public Property ExplorerBar As ExplorerBarSettings
        Public Property FocusRect As FocusRectEnum
        Public Property GridColorFixed As Color = SystemColors.ControlDark
        Public Property GridLinesFixed As GridStyleSettings
        Public Property NodeClosedPicture As Image
        Public Property NodeOpenPicture As Image
        Public Property OutlineCol As Integer
        Public Property ScrollBars As ScrollBars
        Public Property SheetBorder As Color
        Public Property ShowSort As Boolean
        Public Property TreeColor As Color
        Public Property StyleInfo As String
        Public Property AllowMerging As AllowMergingEnum
        Public Property AllowDragging As AllowDraggingEnum
        Public Property AllowSorting As AllowSortingEnum
        Public Property AllowSelection As Boolean = True
        Public Property SelectionMode As SelModeSettings
        Public ReadOnly Property Styles As New CellStyleCollection
        Private colAligns As New Dictionary(Of Integer, AlignmentSettings)
        Private colTypes As New Dictionary(Of Integer, Type)
        Public Property ColAlignment(ByVal col As Integer) As AlignmentSettings
            Get
                Dim a As AlignmentSettings
                Return If(colAligns.TryGetValue(col, a), a, AlignmentSettings.flexAlignLeftCenter)
            End Get
            Set(ByVal value As AlignmentSettings)
                colAligns(col) = value
            End Set
        End Property
        Public Property ColDataType(ByVal col As Integer) As Type
            Get
                Dim t As Type = Nothing
                Return If(colTypes.TryGetValue(col, t), t, GetType(String))
            End Get
            Set(ByVal value As Type)
                colTypes(col) = value
            End Set
        End Property

        ''' <summary>"count,fixed,...": sets the column count and the number of fixed columns.</summary>
        Public Property ColumnInfo As String
            Get
                Return mCols & "," & mFixedCols
            End Get
            Set(ByVal value As String)
                Dim parts() As String = value.Split(","c)
                Cols = CInt(Val(parts(0)))
                If parts.Length > 1 Then mFixedCols = CInt(Val(parts(1)))
            End Set
        End Property

        Public Property Rows As Integer
            Get
                Return mRows
            End Get
            Set(ByVal value As Integer)
                mRows = value
                Invalidate()
            End Set
        End Property

        Public Property Cols As Integer
            Get
                Return mCols
            End Get
            Set(ByVal value As Integer)
                mCols = value
                Invalidate()
            End Set
        End Property

        Public Property ColWidth(ByVal col As Integer) As Integer
            Get
                Dim w As Integer
                Return If(colWidths.TryGetValue(col, w), w, 64)
            End Get
            Set(ByVal value As Integer)
                colWidths(col) = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Rows as high as the font needs, lowered so that every row fits (the grid does not scroll).</summary>
        Private ReadOnly Property RowHeight As Integer
            Get
                Dim natural As Integer = Math.Max(Font.Height + 2, 17)
                Dim fit As Integer = ClientSize.Height \ Math.Max(mRows, 1)
                Return If(fit > 0, Math.Min(natural, fit), natural)
            End Get
        End Property

        Private Function Info(ByVal row As Integer, ByVal col As Integer) As CellInfo
            Dim key As Long = CLng(row) << 32 Or CUInt(col)
            Dim ci As CellInfo = Nothing
            If Not cells.TryGetValue(key, ci) Then
                ci = New CellInfo
                cells(key) = ci
            End If
            Return ci
        End Function

        Public Property TextMatrix(ByVal row As Integer, ByVal col As Integer) As String
            Get
                Return Info(row, col).Text
            End Get
            Set(ByVal value As String)
                Info(row, col).Text = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Cell property of one cell (only the back colour is used).</summary>
        Public Property Cell(ByVal setting As CellPropertySettings, ByVal row As Integer, ByVal col As Integer) As Object
            Get
                Return Info(row, col).BackColor
            End Get
            Set(ByVal value As Object)
                Info(row, col).BackColor = CType(value, Color)
                Invalidate()
            End Set
        End Property

        Public Property FontName As String
            Get
                Return Font.Name
            End Get
            Set(ByVal value As String)
                Font = New Font(value, Font.Size, Font.Style)
            End Set
        End Property
        Public Property FontSize As Single
            Get
                Return Font.Size
            End Get
            Set(ByVal value As Single)
                Font = New Font(Font.FontFamily, value, Font.Style)
            End Set
        End Property
        Public Property FontBold As Boolean
            Get
                Return Font.Bold
            End Get
            Set(ByVal value As Boolean)
                Font = New Font(Font, If(value, Font.Style Or FontStyle.Bold, Font.Style And Not FontStyle.Bold))
            End Set
        End Property

        ''' <summary>Font size of the selected cells.</summary>
        Public Property CellFontSize As Single
            Get
                Return Info(mRow, mCol).FontSize
            End Get
            Set(ByVal value As Single)
                ForSelection(Sub(ci) ci.FontSize = value)
            End Set
        End Property
        ''' <summary>Bold font of the selected cells.</summary>
        Public Property CellFontBold As Boolean
            Get
                Return Info(mRow, mCol).Bold.GetValueOrDefault(Font.Bold)
            End Get
            Set(ByVal value As Boolean)
                ForSelection(Sub(ci) ci.Bold = value)
            End Set
        End Property

        Private Sub ForSelection(ByVal act As Action(Of CellInfo))
            Dim s As CellRange = Selection
            For r As Integer = s.r1 To s.r2
                For c As Integer = s.c1 To s.c2
                    act(Info(r, c))
                Next
            Next
            Invalidate()
        End Sub

        Public Sub Clear(ByVal where As ClearWhereSettings)
            cells.Clear()
            Invalidate()
        End Sub

        ' ---- selection: (Row, Col) is the cursor cell, (RowSel, ColSel) the other corner ----
        Public ReadOnly Property RowSel As Integer
            Get
                Return mRowSel
            End Get
        End Property
        Public ReadOnly Property ColSel As Integer
            Get
                Return mColSel
            End Get
        End Property

        Public ReadOnly Property Selection As CellRange
            Get
                Dim s As CellRange
                s.r1 = Math.Min(mRow, mRowSel) : s.r2 = Math.Max(mRow, mRowSel)
                s.c1 = Math.Min(mCol, mColSel) : s.c2 = Math.Max(mCol, mColSel)
                Return s
            End Get
        End Property

        Public Sub [Select](ByVal row As Integer, ByVal col As Integer, Optional ByVal show As Boolean = True)
            mRow = row : mCol = col : mRowSel = row : mColSel = col
            Invalidate()
        End Sub

        Public Sub [Select](ByVal range As CellRange)
            mRow = range.r1 : mCol = range.c1 : mRowSel = range.r2 : mColSel = range.c2
            Invalidate()
        End Sub

        Private Function HitTest(ByVal p As Point, ByRef row As Integer, ByRef col As Integer) As Boolean
            row = p.Y \ RowHeight
            col = -1
            Dim x As Integer = 0
            For c As Integer = 0 To mCols - 1
                x += ColWidth(c)
                If p.X < x Then col = c : Exit For
            Next
            Return row >= 0 AndAlso row < mRows AndAlso col >= 0
        End Function

        ''' <summary>Row and column modes stretch the selection over the whole data rows/columns.</summary>
        Private Sub ApplyMode(ByVal row As Integer, ByVal col As Integer)
            mRowSel = row : mColSel = col
            If SelectionMode = SelModeSettings.flexSelectionByRow Then
                mCol = mFixedCols : mColSel = mCols - 1
            ElseIf SelectionMode = SelModeSettings.flexSelectionByColumn Then
                mRow = FixedRows : mRowSel = mRows - 1
            End If
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Dim r, c As Integer
            If e.Button <> MouseButtons.Left OrElse Not HitTest(e.Location, r, c) Then Return
            Focus()
            Dim moved As Boolean = (r <> mRow OrElse c <> mCol)
            mRow = r : mCol = c
            ApplyMode(r, c)
            dragging = True
            Invalidate()
            If moved Then RaiseEvent EnterCell(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim r, c As Integer
            If Not dragging OrElse Not AllowSelection OrElse Not HitTest(e.Location, r, c) Then Return
            If r = mRowSel AndAlso c = mColSel Then Return
            ApplyMode(r, c)
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            dragging = False
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColorBkg)
            Dim s As CellRange = Selection
            Dim multi As Boolean = s.r2 > s.r1 OrElse s.c2 > s.c1
            Dim h As Integer = RowHeight
            Dim fmt As New StringFormat With {.LineAlignment = StringAlignment.Center}
            If Not Styles.Normal.WordWrap Then fmt.FormatFlags = StringFormatFlags.NoWrap
            Using gridPen As New Pen(GridColorFixed)
                For r As Integer = 0 To mRows - 1
                    Dim x As Integer = 0
                    For c As Integer = 0 To mCols - 1
                        Dim w As Integer = ColWidth(c)
                        Dim rect As New Rectangle(x, r * h, w, h)
                        Dim ci As CellInfo = Info(r, c)
                        Dim back As Color = ci.BackColor
                        If back.IsEmpty Then
                            back = If(r < FixedRows OrElse c < mFixedCols, SystemColors.Control, If(r Mod 2 = 0 AndAlso Not BackColorAlternate.IsEmpty, BackColorAlternate, BackColor))
                        End If
                        If multi AndAlso r >= s.r1 AndAlso r <= s.r2 AndAlso c >= s.c1 AndAlso c <= s.c2 Then
                            back = Color.FromArgb((CInt(back.R) + BackColorSel.R) \ 2, (CInt(back.G) + BackColorSel.G) \ 2, (CInt(back.B) + BackColorSel.B) \ 2)
                        End If
                        Using b As New SolidBrush(back)
                            g.FillRectangle(b, rect)
                        End Using
                        g.DrawRectangle(gridPen, rect)
                        If ci.Text <> "" Then
                            Dim f As Font = Font
                            If ci.FontSize > 0 OrElse ci.Bold.HasValue Then
                                f = New Font(Font.FontFamily, If(ci.FontSize > 0, ci.FontSize, Font.Size), If(ci.Bold.GetValueOrDefault(Font.Bold), FontStyle.Bold, FontStyle.Regular))
                            End If
                            g.DrawString(ci.Text, f, SystemBrushes.ControlText, rect, fmt)
                        End If
                        x += w
                    Next
                Next
            End Using
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub
    End Class
End Namespace
