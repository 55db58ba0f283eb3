Imports System.Data.SqlClient
Imports System.ComponentModel
Namespace Inventory
    ''' <summary>
    ''' Lookup box used on the entry and report screens: a text box with a drop-down grid of the
    ''' rows of DbQuery. Typing filters the grid to the rows whose first column starts with the
    ''' typed text; Down moves into the grid, and Enter (or a double click) copies the first column
    ''' of the chosen row into the text box before TKeyPress is raised. With CheckValue set, Enter
    ''' only goes on when the text is in the list or is a value of fieldnm in table TabNm.
    ''' </summary>
    Public Class gridtxt1
        Inherits System.Windows.Forms.UserControl

        Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
        Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView

        Public Event TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Public Event TTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Public Event TGridCurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Public Event TGotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Public Event TLostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Public Event DGVKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Private mDbQuery As String
        Private mTxtBkCo As Color = Color.White
        Private mTxtSeBkCo As Color = Color.White
        Private LoadedQuery As String
        Private Rows1 As DataTable
        Private Picking As Boolean

        ''' <summary>The SQL whose rows the drop-down lists; the first column is the value.</summary>
        <DefaultValue(CType(Nothing, String))> _
        Public Property DbQuery() As String
            Get
                Return mDbQuery
            End Get
            Set(ByVal value As String)
                mDbQuery = value
            End Set
        End Property

        ''' <summary>Table that CheckValue looks the typed value up in.</summary>
        <DefaultValue(CType(Nothing, String))> _
        Public Property TabNm As String

        ''' <summary>Column (or expression) of TabNm that CheckValue compares with the text.</summary>
        <DefaultValue(CType(Nothing, String))> _
        Public Property fieldnm As String

        ''' <summary>When True, Enter is refused for a value that is not in TabNm.fieldnm.</summary>
        <DefaultValue(False)> _
        Public Property CheckValue As Boolean

        ''' <summary>Back colour of the text box while it does not have the focus.</summary>
        Public Property TxtBkCo() As Color
            Get
                Return mTxtBkCo
            End Get
            Set(ByVal value As Color)
                mTxtBkCo = value
                If Not TextBox1.Focused Then TextBox1.BackColor = value
            End Set
        End Property

        ''' <summary>Back colour of the text box while it has the focus.</summary>
        Public Property TxtSeBkCo() As Color
            Get
                Return mTxtSeBkCo
            End Get
            Set(ByVal value As Color)
                mTxtSeBkCo = value
                If TextBox1.Focused Then TextBox1.BackColor = value
            End Set
        End Property

        Public Sub New()
            TextBox1 = New System.Windows.Forms.TextBox
            DataGridView1 = New System.Windows.Forms.DataGridView
            CType(DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
            SuspendLayout()
            TextBox1.Dock = DockStyle.Top
            TextBox1.Name = "TextBox1"
            TextBox1.TabIndex = 0
            DataGridView1.Name = "DataGridView1"
            DataGridView1.Visible = False
            DataGridView1.ReadOnly = True
            DataGridView1.AllowUserToAddRows = False
            DataGridView1.AllowUserToDeleteRows = False
            DataGridView1.AllowUserToResizeRows = False
            DataGridView1.RowHeadersVisible = False
            DataGridView1.ColumnHeadersVisible = False
            DataGridView1.MultiSelect = False
            DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            DataGridView1.BackgroundColor = Color.White
            DataGridView1.RowTemplate.Height = 20
            DataGridView1.TabStop = False
            DataGridView1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            DataGridView1.TabIndex = 1
            Controls.Add(DataGridView1)
            Controls.Add(TextBox1)
            Name = "gridtxt1"
            Size = New Size(180, 23)
            CType(DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
            ResumeLayout(False)
            PerformLayout()
        End Sub

        ''' <summary>Hides the drop-down grid and shrinks the control back to its text box.</summary>
        Public Sub gridvis()
            DataGridView1.Visible = False
            Height = TextBox1.Height + (Height - ClientSize.Height)
        End Sub

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            DataGridView1.SetBounds(0, TextBox1.Bottom, ClientSize.Width, Math.Max(0, ClientSize.Height - TextBox1.Bottom))
        End Sub

        ''' <summary>Focus left the text box and its grid: the grid closes and TLostFocus is raised.</summary>
        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            gridvis()
            MyBase.OnLeave(e)
            RaiseEvent TLostFocus(Me, e)
        End Sub

        ''' <summary>Reads DbQuery's rows when the query changed since the last read, or when asked to.</summary>
        Private Sub LoadRows(ByVal Again As Boolean)
            If String.IsNullOrEmpty(mDbQuery) Then
                Rows1 = Nothing
                LoadedQuery = Nothing
                DataGridView1.DataSource = Nothing
                Exit Sub
            End If
            If Not Again AndAlso Rows1 IsNot Nothing AndAlso LoadedQuery = mDbQuery Then Exit Sub
            Dim t As New DataTable
            Try
                Using c As New SqlConnection(ConnectionText())
                    Using da As New SqlDataAdapter(mDbQuery, c)
                        da.Fill(t)
                    End Using
                End Using
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.OkOnly, MsgTitle)
                Exit Sub
            End Try
            Rows1 = t
            LoadedQuery = mDbQuery
            DataGridView1.DataSource = New DataView(t)
        End Sub

        Private Shared Function ConnectionText() As String
            If Not String.IsNullOrEmpty(ControlCn) Then Return ControlCn
            Return cn.ConnectionString
        End Function

        ''' <summary>Keeps the rows whose first column starts with the typed text.</summary>
        Private Sub Filter()
            If Rows1 Is Nothing OrElse Rows1.Columns.Count = 0 Then Exit Sub
            Dim v As DataView = CType(DataGridView1.DataSource, DataView)
            Dim txt As String = TextBox1.Text
            If txt = "" Then
                v.RowFilter = ""
            Else
                Dim esc As New System.Text.StringBuilder
                For Each ch As Char In txt
                    Select Case ch
                        Case "*"c, "%"c, "["c, "]"c : esc.Append("[").Append(ch).Append("]")
                        Case "'"c : esc.Append("''")
                        Case Else : esc.Append(ch)
                    End Select
                Next
                v.RowFilter = "Convert([" & Rows1.Columns(0).ColumnName.Replace("]", "\]") & "], 'System.String') LIKE '" & esc.ToString & "*'"
            End If
        End Sub

        ''' <summary>Shows the grid under the text box, 20 pixels a row, at most seven rows high.</summary>
        Private Sub ShowGrid()
            Dim h As Integer = Math.Min(DataGridView1.Rows.Count + 1, 7) * 20
            DataGridView1.Visible = True
            Height = TextBox1.Height + h + (Height - ClientSize.Height)
            BringToFront()
            If DataGridView1.Columns.Count > 0 Then
                DataGridView1.Columns(0).Width = Math.Max(TextBox1.Width - 20, 40)
            End If
        End Sub

        ''' <summary>Copies the first column of the chosen row into the text box.</summary>
        Private Sub Pick()
            If DataGridView1.Visible AndAlso DataGridView1.CurrentRow IsNot Nothing Then
                Picking = True
                TextBox1.Text = Convert.ToString(DataGridView1.CurrentRow.Cells(0).Value)
                TextBox1.SelectionStart = TextBox1.Text.Length
                Picking = False
            End If
            gridvis()
        End Sub

        ''' <summary>True when the text is a row of the list, or else a value of fieldnm in table TabNm.</summary>
        Private Function ValueExists() As Boolean
            Dim txt As String = TextBox1.Text.Trim
            LoadRows(False)
            If Rows1 IsNot Nothing Then
                For Each r As DataRow In Rows1.Rows
                    If String.Equals(Convert.ToString(r(0)).Trim, txt, StringComparison.OrdinalIgnoreCase) Then Return True
                Next
            End If
            If String.IsNullOrEmpty(TabNm) OrElse String.IsNullOrEmpty(fieldnm) Then Return False
            Try
                Using c As New SqlConnection(ConnectionText())
                    Using cm As New SqlCommand("SELECT COUNT(*) FROM " & TabNm & " WHERE " & fieldnm & " = @v", c)
                        cm.Parameters.AddWithValue("@v", txt)
                        c.Open()
                        Return Convert.ToInt32(cm.ExecuteScalar()) > 0
                    End Using
                End Using
            Catch ex As SqlException
                Return False
            End Try
        End Function

        Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
            If Not Picking AndAlso TextBox1.Focused Then
                LoadRows(False)
                Filter()
                If Rows1 IsNot Nothing Then ShowGrid()
            End If
            RaiseEvent TTextChanged(Me, e)
        End Sub

        Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
            Select Case e.KeyCode
                Case Keys.Down
                    If Not DataGridView1.Visible Then
                        LoadRows(False)
                        Filter()
                        If Rows1 Is Nothing Then Exit Sub
                        ShowGrid()
                    End If
                    If DataGridView1.Rows.Count = 0 Then Exit Sub
                    If DataGridView1.CurrentRow Is Nothing Then DataGridView1.CurrentCell = DataGridView1.Rows(0).Cells(0)
                    DataGridView1.Focus()
                    e.Handled = True
                Case Keys.Escape
                    gridvis()
            End Select
        End Sub

        Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
            If e.KeyChar = ChrW(13) Then
                Pick()
                If CheckValue AndAlso TextBox1.Text <> "" AndAlso Not ValueExists() Then
                    MsgBox("'" & TextBox1.Text & "' is not in the list.", MsgBoxStyle.OkOnly, MsgTitle)
                    TextBox1.SelectAll()
                    e.Handled = True
                    Exit Sub
                End If
                e.Handled = True
            End If
            RaiseEvent TKeyPress(Me, e)
        End Sub

        Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
            TextBox1.BackColor = mTxtSeBkCo
            LoadRows(True)
            RaiseEvent TGotFocus(Me, e)
        End Sub

        Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
            TextBox1.BackColor = mTxtBkCo
        End Sub

        Private Sub DataGridView1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.CurrentCellChanged
            If DataGridView1.CurrentCell IsNot Nothing Then RaiseEvent TGridCurrentCellChanged(Me, e)
        End Sub

        Private Sub DataGridView1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyUp
            RaiseEvent DGVKeyUp(Me, e)
        End Sub

        Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
            If e.KeyCode = Keys.Enter Then
                e.Handled = True
                Pick()
                TextBox1.Focus()
                TextBox1_KeyPress(TextBox1, New KeyPressEventArgs(ChrW(13)))
            ElseIf e.KeyCode = Keys.Escape Then
                gridvis()
                TextBox1.Focus()
            End If
        End Sub

        Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
            If e.RowIndex < 0 Then Exit Sub
            Pick()
            TextBox1.Focus()
        End Sub
    End Class
End Namespace
