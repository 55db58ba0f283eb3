' Stand-in for the AxMSFlexGridLib interop wrapper of the MSFlexGrid ActiveX grid that the Inventory
' program's entry screens use. Only the members the program calls, drawn over a DataGridView:
' grid cell (r, c) is DataGridView cell (r, c); row 0 and column 0 are the fixed (grey) cells.
' Sizes and positions are in twips (15 per pixel), as the program expects.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace AxMSFlexGridLib

    Public Class DMSFlexGridEvents_KeyPressEvent
        Public keyAscii As Short
        Public Sub New(ByVal keyAscii As Short)
            Me.keyAscii = keyAscii
        End Sub
    End Class

    Public Class DMSFlexGridEvents_KeyDownEvent
        Public keyCode As Short
        Public shift As Short
        Public Sub New(ByVal keyCode As Short, ByVal shift As Short)
            Me.keyCode = keyCode
            Me.shift = shift
        End Sub
    End Class

    Public Class DMSFlexGridEvents_KeyUpEvent
        Public keyCode As Short
        Public shift As Short
        Public Sub New(ByVal keyCode As Short, ByVal shift As Short)
            Me.keyCode = keyCode
            Me.shift = shift
        End Sub
    End Class

    Public Delegate Sub DMSFlexGridEvents_KeyPressEventHandler(ByVal sender As Object, ByVal e As DMSFlexGridEvents_KeyPressEvent)
    Public Delegate Sub DMSFlexGridEvents_KeyDownEventHandler(ByVal sender As Object, ByVal e As DMSFlexGridEvents_KeyDownEvent)
    Public Delegate Sub DMSFlexGridEvents_KeyUpEventHandler(ByVal sender As Object, ByVal e As DMSFlexGridEvents_KeyUpEvent)

    ''' <summary>The get_/set_ accessor methods the program calls beside the TextMatrix and ColWidth
    ''' properties (the interop wrapper has both forms); the properties in AxMSFlexGrid use these.</summary>
    Public MustInherit Class AxMSFlexGridBase
        Inherits UserControl

        Public Function get_TextMatrix(ByVal row As Integer, ByVal col As Integer) As String
            Return CellOf(row, col, False).Value.ToString()
        End Function

        Public Sub set_TextMatrix(ByVal row As Integer, ByVal col As Integer, ByVal value As String)
            CellOf(row, col, True).Value = If(value, "")
        End Sub

        Public Function get_ColWidth(ByVal index As Integer) As Integer
            Return WidthOf(index)
        End Function

        Public Sub set_ColWidth(ByVal index As Integer, ByVal value As Integer)
            SetWidth(index, value)
        End Sub

        Friend MustOverride Function CellOf(ByVal row As Integer, ByVal col As Integer, ByVal growRows As Boolean) As DataGridViewCell
        Friend MustOverride Function WidthOf(ByVal col As Integer) As Integer
        Friend MustOverride Sub SetWidth(ByVal col As Integer, ByVal twips As Integer)
    End Class

    Public Class AxMSFlexGrid
        Inherits AxMSFlexGridBase
        Implements ISupportInitialize

        ''' <summary>
        ''' Fixed at 15 twips a pixel in this stub, whereas the ActiveX grid converts with the
        ''' screen's actual twips per pixel, which is 15 only at 96 dots per inch, so twip sizes and
        ''' cell positions differ from the real grid on other screen settings.
        ''' </summary>
        Friend Const TwipsPerPixel As Integer = 15
        Private Const DefaultColWidth As Integer = 960
        Private Const DefaultRowHeight As Integer = 240

        Private ReadOnly mGrid As New FlexView()
        Private ReadOnly mWidths As New List(Of Integer)
        Private mRow As Integer = 1
        Private mCol As Integer = 1
        Private mRowSel As Integer = 1
        Private mSyncing As Boolean
        Private ReadOnly mFixedColor As Color = SystemColors.Control

        Public Event ClickEvent As EventHandler
        Public Event DblClick As EventHandler
        Public Event SelChange As EventHandler
        Public Event LeaveCell As EventHandler
        Public Event KeyPressEvent As DMSFlexGridEvents_KeyPressEventHandler
        Public Event KeyDownEvent As DMSFlexGridEvents_KeyDownEventHandler
        Public Event KeyUpEvent As DMSFlexGridEvents_KeyUpEventHandler

        Public Sub New()
            With mGrid
                .Dock = DockStyle.Fill
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeRows = False
                .AllowUserToOrderColumns = False
                .ReadOnly = True
                .RowHeadersVisible = False
                .ColumnHeadersVisible = False
                .MultiSelect = True
                .SelectionMode = DataGridViewSelectionMode.CellSelect
                .StandardTab = True
                .BackgroundColor = Color.FromArgb(128, 128, 128)
                .RowTemplate.Height = DefaultRowHeight \ TwipsPerPixel
                .DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
                .GridColor = Color.Gray
            End With
            Controls.Add(mGrid)
            Cols = 2
            Rows = 2
            AddHandler mGrid.CellMouseDown, AddressOf Grid_CellMouseDown
            AddHandler mGrid.CurrentCellChanged, AddressOf Grid_CurrentCellChanged
            AddHandler mGrid.SelectionChanged, AddressOf Grid_SelectionChanged
            AddHandler mGrid.Click, Sub(s, e) RaiseEvent ClickEvent(Me, EventArgs.Empty)
            AddHandler mGrid.DoubleClick, Sub(s, e) RaiseEvent DblClick(Me, EventArgs.Empty)
            AddHandler mGrid.KeyPress, Sub(s, e)
                                           Dim a As New DMSFlexGridEvents_KeyPressEvent(CShort(AscW(e.KeyChar)))
                                           RaiseEvent KeyPressEvent(Me, a)
                                           If a.keyAscii = 0 Then e.Handled = True Else e.KeyChar = ChrW(a.keyAscii)
                                       End Sub
            AddHandler mGrid.KeyDown, Sub(s, e) RaiseEvent KeyDownEvent(Me, New DMSFlexGridEvents_KeyDownEvent(CShort(e.KeyCode), ShiftOf(e)))
            AddHandler mGrid.KeyUp, Sub(s, e) RaiseEvent KeyUpEvent(Me, New DMSFlexGridEvents_KeyUpEvent(CShort(e.KeyCode), ShiftOf(e)))
            AddHandler mGrid.PreviewKeyDown, Sub(s, e) OnPreviewKeyDown(e)
            AddHandler mGrid.GotFocus, Sub(s, e) OnGotFocus(e)
            AddHandler mGrid.LostFocus, Sub(s, e) OnLostFocus(e)
        End Sub

        Private Shared Function ShiftOf(ByVal e As KeyEventArgs) As Short
            Return CShort(If(e.Shift, 1, 0) Or If(e.Control, 2, 0) Or If(e.Alt, 4, 0))
        End Function

        ''' <summary>The design-time state of the ActiveX control; accepted and not read.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property OcxState As AxHost.State

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Rows As Integer
            Get
                Return mGrid.Rows.Count
            End Get
            Set(ByVal value As Integer)
                If value < 0 Then Throw New ArgumentOutOfRangeException(NameOf(Rows))
                ' Mono's DataGridView fails removing the row that holds its current cell address: let go of it first
                ' (an address with no column, which Mono leaves after columns change, is cleared in its field).
                If mGrid.CurrentCellAddress.Y >= value Then
                    mSyncing = True
                    Try
                        Dim address = GetType(DataGridView).GetField("currentCellAddress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                        If mGrid.CurrentCellAddress.X < 0 AndAlso address IsNot Nothing Then
                            address.SetValue(mGrid, New Point(-1, -1))
                        Else
                            mGrid.CurrentCell = Nothing
                        End If
                    Catch ex As InvalidOperationException
                    Finally
                        mSyncing = False
                    End Try
                End If
                While mGrid.Rows.Count > value
                    mGrid.Rows.RemoveAt(mGrid.Rows.Count - 1)
                End While
                If mGrid.Rows.Count < value Then
                    Dim first As Integer = mGrid.Rows.Count
                    mGrid.Rows.Add(value - first)
                    For r As Integer = first To value - 1
                        StyleRow(r)
                    Next
                    ' Rows added to a grid that had only its fixed row: the current cell moves into the first of them,
                    ' so "Rows = 1 : Rows = 2" followed by writes at Row fills row 1.
                    If first <= 1 AndAlso mRow = 0 Then mRow = 1
                End If
                If mRow >= value Then mRow = Math.Max(0, value - 1)
                If mRowSel >= value Then mRowSel = mRow
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Cols As Integer
            Get
                Return mGrid.Columns.Count
            End Get
            Set(ByVal value As Integer)
                If value < 0 Then Throw New ArgumentOutOfRangeException(NameOf(Cols))
                While mGrid.Columns.Count > value
                    mGrid.Columns.RemoveAt(mGrid.Columns.Count - 1)
                    mWidths.RemoveAt(mWidths.Count - 1)
                End While
                While mGrid.Columns.Count < value
                    Dim c As New DataGridViewTextBoxColumn() With {.SortMode = DataGridViewColumnSortMode.NotSortable,
                                                                  .Width = DefaultColWidth \ TwipsPerPixel, .MinimumWidth = 2}
                    Dim i As Integer = mGrid.Columns.Add(c)
                    mWidths.Add(DefaultColWidth)
                    If i = 0 Then
                        c.DefaultCellStyle.BackColor = mFixedColor
                        c.Frozen = True
                    End If
                    For Each row As DataGridViewRow In mGrid.Rows
                        If row.Cells(i).Value Is Nothing Then row.Cells(i).Value = ""
                    Next
                End While
                If mCol >= value Then mCol = Math.Max(0, value - 1)
            End Set
        End Property

        Private Sub StyleRow(ByVal r As Integer)
            Dim row As DataGridViewRow = mGrid.Rows(r)
            For Each cell As DataGridViewCell In row.Cells
                cell.Value = ""
            Next
            If r = 0 Then
                row.DefaultCellStyle.BackColor = mFixedColor
                row.Frozen = True
            End If
        End Sub

        ''' <summary>The column count the designer stored in OcxState is not known here, so a column past
        ''' the last one is added when it is used.</summary>
        Private Sub EnsureCol(ByVal col As Integer)
            If col < 0 Then Throw New ArgumentOutOfRangeException("col", "Subscript out of range")
            ' A column at or past Cols is added here on reads as well as writes, so get_TextMatrix
            ' and ColWidth never fail on a column index; MSFlexGrid raises "Subscript out of
            ' range" for a column outside the grid.
            If col >= Cols Then Cols = col + 1
        End Sub

        Friend Overrides Function CellOf(ByVal row As Integer, ByVal col As Integer, ByVal growRows As Boolean) As DataGridViewCell
            EnsureCol(col)
            If row < 0 OrElse (row >= Rows AndAlso Not growRows) Then Throw New ArgumentOutOfRangeException("row", "Subscript out of range")
            ' A write to a row at or past Rows adds rows up to it in this stub, unlike MSFlexGrid,
            ' which raises "Subscript out of range" for any row outside the grid; reads still
            ' throw here.
            If row >= Rows Then Rows = row + 1
            Dim cell As DataGridViewCell = mGrid.Rows(row).Cells(col)
            If cell.Value Is Nothing Then cell.Value = ""
            Return cell
        End Function

        Friend Overrides Function WidthOf(ByVal col As Integer) As Integer
            EnsureCol(col)
            Return mWidths(col)
        End Function

        Friend Overrides Sub SetWidth(ByVal col As Integer, ByVal twips As Integer)
            EnsureCol(col)
            mWidths(col) = twips
            Dim c As DataGridViewColumn = mGrid.Columns(col)
            ' Any width of zero or less hides the column in this stub, while MSFlexGrid takes a
            ' ColWidth of -1 as a reset to the default width, so -1 hides the column here instead
            ' of restoring it.
            If twips <= 0 Then
                c.Visible = False
            Else
                c.Width = Math.Max(2, twips \ TwipsPerPixel)
                c.Visible = True
            End If
        End Sub

        Public Property TextMatrix(ByVal row As Integer, ByVal col As Integer) As String
            Get
                Return get_TextMatrix(row, col)
            End Get
            Set(ByVal value As String)
                set_TextMatrix(row, col, value)
            End Set
        End Property

        Public Property ColWidth(ByVal index As Integer) As Integer
            Get
                Return get_ColWidth(index)
            End Get
            Set(ByVal value As Integer)
                set_ColWidth(index, value)
            End Set
        End Property

        ''' <summary>The current row; setting it also sets RowSel.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Row As Integer
            Get
                Return mRow
            End Get
            Set(ByVal value As Integer)
                If value < 0 Then Throw New ArgumentOutOfRangeException(NameOf(Row), "Invalid Row value")
                ' Setting Row at or past Rows adds rows here, unlike MSFlexGrid, which raises
                ' "Invalid Row value" for a row outside the grid.
                If value >= Rows Then Rows = value + 1
                MoveTo(value, mCol)
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Col As Integer
            Get
                Return mCol
            End Get
            Set(ByVal value As Integer)
                ' Setting Col at or past Cols adds columns here, unlike MSFlexGrid, which raises
                ' "Invalid Col value".
                EnsureCol(value)
                MoveTo(mRow, value)
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property RowSel As Integer
            Get
                Return mRowSel
            End Get
            Set(ByVal value As Integer)
                If value < 0 OrElse value >= Rows Then Throw New ArgumentOutOfRangeException(NameOf(RowSel), "Invalid Row value")
                mRowSel = value
            End Set
        End Property

        Private Sub MoveTo(ByVal r As Integer, ByVal c As Integer)
            If r <> mRow OrElse c <> mCol Then RaiseEvent LeaveCell(Me, EventArgs.Empty)
            Dim changed As Boolean = r <> mRow OrElse c <> mCol OrElse mRowSel <> r
            mRow = r
            mCol = c
            mRowSel = r
            ShowCurrent()
            If changed Then RaiseEvent SelChange(Me, EventArgs.Empty)
        End Sub

        Private Sub ShowCurrent()
            If mRow >= Rows OrElse mCol >= Cols Then Return
            Dim cell As DataGridViewCell = mGrid.Rows(mRow).Cells(mCol)
            mSyncing = True
            Try
                If cell.Visible AndAlso Not mGrid.IsCurrentCellInEditMode Then mGrid.CurrentCell = cell
            Catch ex As InvalidOperationException
            Finally
                mSyncing = False
            End Try
        End Sub

        ''' <summary>The text of the current cell.</summary>
        <Browsable(True)>
        Public Overrides Property Text As String
            Get
                If mGrid Is Nothing OrElse mRow >= Rows OrElse mCol >= Cols Then Return ""
                Return get_TextMatrix(mRow, mCol)
            End Get
            Set(ByVal value As String)
                If mGrid Is Nothing OrElse mRow >= Rows Then Return
                set_TextMatrix(mRow, mCol, value)
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CellBackColor As Color
            Get
                Dim cell As DataGridViewCell = CellOf(mRow, mCol, False)
                If Not cell.Style.BackColor.IsEmpty Then Return cell.Style.BackColor
                Return cell.InheritedStyle.BackColor
            End Get
            Set(ByVal value As Color)
                CellOf(mRow, mCol, True).Style.BackColor = value
            End Set
        End Property

        Public Property BackColorBkg As Color
            Get
                Return mGrid.BackgroundColor
            End Get
            Set(ByVal value As Color)
                mGrid.BackgroundColor = value
            End Set
        End Property

        Private Function CellRect() As Rectangle
            CellOf(mRow, mCol, False)
            Return mGrid.GetCellDisplayRectangle(mCol, mRow, False)
        End Function

        Public ReadOnly Property CellTop As Integer
            Get
                Return CellRect().Top * TwipsPerPixel
            End Get
        End Property

        Public ReadOnly Property CellLeft As Integer
            Get
                Return CellRect().Left * TwipsPerPixel
            End Get
        End Property

        Public ReadOnly Property CellWidth As Integer
            Get
                Return CellRect().Width * TwipsPerPixel
            End Get
        End Property

        Public ReadOnly Property CellHeight As Integer
            Get
                Return CellRect().Height * TwipsPerPixel
            End Get
        End Property

        Public Sub RemoveItem(ByVal index As Integer)
            If index < 0 OrElse index >= Rows Then Throw New ArgumentOutOfRangeException(NameOf(index), "Subscript out of range")
            mGrid.Rows.RemoveAt(index)
            If mRow >= Rows Then mRow = Math.Max(0, Rows - 1)
            If mRowSel >= Rows Then mRowSel = mRow
        End Sub

        ''' <summary>"&lt;Name|^Code|&gt;Amount": one column a part, its text in row 0 and its alignment
        ''' from the first character (&lt; left, ^ centre, &gt; right); the widths fit the texts.</summary>
        Public Property FormatString As String
            Get
                Return mFormat
            End Get
            Set(ByVal value As String)
                mFormat = If(value, "")
                ' Only the part before the first ";" is read; MSFlexGrid also takes the part after
                ' ";" as the texts of column 0 in the rows below the fixed row, which this stub
                ' ignores.
                Dim colPart As String = mFormat.Split(";"c)(0)
                Dim parts As String() = colPart.Split("|"c)
                Cols = parts.Length
                If Rows < 1 Then Rows = 1
                For i As Integer = 0 To parts.Length - 1
                    Dim t As String = parts(i)
                    Dim align As DataGridViewContentAlignment = DataGridViewContentAlignment.MiddleLeft
                    If t.StartsWith("<") Then
                        t = t.Substring(1)
                    ElseIf t.StartsWith("^") Then
                        t = t.Substring(1) : align = DataGridViewContentAlignment.MiddleCenter
                    ElseIf t.StartsWith(">") Then
                        t = t.Substring(1) : align = DataGridViewContentAlignment.MiddleRight
                    End If
                    mGrid.Columns(i).DefaultCellStyle.Alignment = align
                    set_TextMatrix(0, i, t)
                    Dim px As Integer = TextRenderer.MeasureText(t, mGrid.Font).Width + 8
                    SetWidth(i, px * TwipsPerPixel)
                Next
            End Set
        End Property
        Private mFormat As String = ""

        Private Sub Grid_CellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
            ' Fixed cells are not selected; a click in them leaves the current cell.
            If e.RowIndex < 1 OrElse e.ColumnIndex < 1 Then Return
            If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
                mRowSel = e.RowIndex
                RaiseEvent SelChange(Me, EventArgs.Empty)
            Else
                MoveTo(e.RowIndex, e.ColumnIndex)
            End If
        End Sub

        Private Sub Grid_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mSyncing OrElse mGrid.CurrentCell Is Nothing Then Return
            Dim r As Integer = mGrid.CurrentCell.RowIndex, c As Integer = mGrid.CurrentCell.ColumnIndex
            If r = mRow AndAlso c = mCol Then Return
            ' Only the user moves the current cell (arrow keys), and never into a fixed cell; the
            ' DataGridView's own moves (rows added or removed) are put back.
            If mGrid.Focused AndAlso r >= 1 AndAlso c >= 1 Then
                MoveTo(r, c)
            Else
                If mGrid.IsHandleCreated Then mGrid.BeginInvoke(New MethodInvoker(AddressOf ShowCurrent)) Else ShowCurrent()
            End If
        End Sub

        Private Sub Grid_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mSyncing OrElse Not mGrid.Focused Then Return
            Dim far As Integer = mRow
            For Each cell As DataGridViewCell In mGrid.SelectedCells
                If Math.Abs(cell.RowIndex - mRow) > Math.Abs(far - mRow) Then far = cell.RowIndex
            Next
            If far <> mRowSel Then
                mRowSel = far
                RaiseEvent SelChange(Me, EventArgs.Empty)
            End If
        End Sub

        ''' <summary>The DataGridView under the grid: Enter is left to KeyPress (keyAscii 13) as in the
        ''' ActiveX grid, instead of moving down a row.</summary>
        Private Class FlexView
            Inherits DataGridView

            Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
                If (keyData And Keys.KeyCode) = Keys.Enter Then Return False
                Return MyBase.ProcessDialogKey(keyData)
            End Function

            Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
                If e.KeyCode = Keys.Enter Then Return False
                Return MyBase.ProcessDataGridViewKey(e)
            End Function
        End Class
    End Class

End Namespace
