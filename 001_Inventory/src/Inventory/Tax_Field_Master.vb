' Lets the user edit the rows of the MstTaxFeildM table in a flex grid whose columns hold a serial
' number, tax name, tax percentage and Gujarati text. Loading hides both overlay text boxes, fills
' the grid from the table and puts the cursor on the first data cell. A click or a key press in an
' editable cell lays one of two text boxes over it. Enter copies the box back into the cell and
' moves across the row, then on to the next row. Saving deletes every table row, inserts the
' grid's named rows afresh and then refills the grid.
Namespace Inventory
Public Class Tax_Field_Master
    ''' <summary>
    ''' Shared by fill and insertproc; each query replaces the previous command object.
    ''' </summary>
    Dim cmd As SqlClient.SqlCommand
    Dim dr As SqlClient.SqlDataReader
    Public Sub New()
        InitializeComponent()
        frmset(Me)
    End Sub
    Private Sub Tax_Field_Master_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        condb()
        ServerDate()
        Me.CenterToScreen()
        ' The overlays stay hidden until a cell is clicked or typed into, so the grid starts out
        ' showing plain cell text.
        txtsettaxfeildmaster.Visible = False
        txtgujarati.Visible = False
        fill()
        foc()
    End Sub
    Sub foc()
        MSFTAXMASTER.Focus()
        ' Row 1, column 1 is the first tax name cell, just below the header row.
        MSFTAXMASTER.Row = 1
        MSFTAXMASTER.Col = 1
    End Sub


    ''' <summary>
    ''' Loads the table rows into the grid and pads the grid to a fixed layout. With 3 table rows
    ''' starting from Row 1, the records fill rows 1 to 3 and the loop leaves Rows=5 and Row=4. The
    ''' trim makes these 4 and 3. Padding then numbers rows 4 to 14 and writes TOTAL in row 15,
    ''' giving 16 rows. With 15 or more table rows k ends above 15, and no TOTAL row is added.
    ''' </summary>
    Sub fill()
        Dim i, k As Integer
        k = 1
        cmd = New SqlClient.SqlCommand("select TaxName1,TaxPer1,Gujarati from MstTaxFeildM", cn)
        If cn.State = ConnectionState.Closed Then cn.Open()
        dr = cmd.ExecuteReader
        ' Row is not set here, so records are written from the grid's current row onward.
        MSFTAXMASTER.Rows = 2
        While dr.Read
            MSFTAXMASTER.TextMatrix(MSFTAXMASTER.Row, 0) = k.ToString
            ' A single space or a database null both give an empty cell. Convert.ToString returns
            ' an empty string for a null, so the comparison does not fail on null values.
            If Convert.ToString(dr.GetValue(0)) <> " " And IsDBNull(dr.GetValue(0)) <> True Then
                MSFTAXMASTER.TextMatrix(MSFTAXMASTER.Row, 1) = dr.GetString(0)
            Else
                MSFTAXMASTER.TextMatrix(MSFTAXMASTER.Row, 1) = ""
            End If
            If Convert.ToString(dr.GetValue(1)) <> " " And IsDBNull(dr.GetValue(1)) <> True Then
                MSFTAXMASTER.TextMatrix(MSFTAXMASTER.Row, 2) = dr.GetString(1)
            Else
                MSFTAXMASTER.TextMatrix(MSFTAXMASTER.Row, 2) = ""
            End If
            If Convert.ToString(dr.GetValue(2)) <> " " And IsDBNull(dr.GetValue(2)) <> True Then
                MSFTAXMASTER.TextMatrix(MSFTAXMASTER.Row, 3) = dr.GetString(2)
            Else
                MSFTAXMASTER.TextMatrix(MSFTAXMASTER.Row, 3) = ""
            End If
            k = k + 1
            ' Each record adds a row ahead of time, so one spare row is left after the loop and is
            ' removed below.
            MSFTAXMASTER.Rows = MSFTAXMASTER.Rows + 1
            MSFTAXMASTER.Row = MSFTAXMASTER.Row + 1
        End While
        cn.Close()
        MSFTAXMASTER.Row = MSFTAXMASTER.Row - 1
        MSFTAXMASTER.Rows = MSFTAXMASTER.Rows - 1
        ' Padding numbers the remaining rows up to 14 and puts TOTAL in the name column of row 15.
        ' Rows 1 to 14 are the only ones the click and key handlers open for editing.
        If k <= 15 Then
            For i = k To 15
                If i = 15 Then
                    MSFTAXMASTER.Rows = MSFTAXMASTER.Rows + 1
                    MSFTAXMASTER.Row = MSFTAXMASTER.Row + 1
                    MSFTAXMASTER.TextMatrix(MSFTAXMASTER.Row, 0) = i.ToString
                    MSFTAXMASTER.TextMatrix(MSFTAXMASTER.Row, 1) = "TOTAL"
                    Exit Sub
                Else
                    MSFTAXMASTER.Rows = MSFTAXMASTER.Rows + 1
                    MSFTAXMASTER.Row = MSFTAXMASTER.Row + 1
                    MSFTAXMASTER.TextMatrix(MSFTAXMASTER.Row, 0) = i.ToString
                End If
            Next
        End If
    End Sub
    Private Sub btncloseit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub
    Private Sub SetTextBox()
        ' Cell positions are in twips. Dividing by 15 converts them to pixels at the usual 15
        ' twips per pixel, and adding the grid's own Left and Top places the box over the current
        ' cell.
        txtsettaxfeildmaster.Left = MSFTAXMASTER.Left + MSFTAXMASTER.CellLeft / 15
        txtsettaxfeildmaster.Top = MSFTAXMASTER.Top + MSFTAXMASTER.CellTop / 15
        txtsettaxfeildmaster.Height = MSFTAXMASTER.CellHeight / 15
        txtsettaxfeildmaster.Width = MSFTAXMASTER.CellWidth / 15
        txtsettaxfeildmaster.Visible = True
        txtsettaxfeildmaster.Text = MSFTAXMASTER.Text
        ' Home then Shift+End are queued before the focus moves, so the copied text ends up
        ' selected in the box and typing replaces it.
        SendKeys.Send("{Home}+{End}")
        txtsettaxfeildmaster.Focus()
    End Sub
    ''' <summary>
    ''' Uses the same placement as SetTextBox, but for the Gujarati column's text box.
    ''' </summary>
    Private Sub SetTextbox1()
        txtgujarati.Left = MSFTAXMASTER.Left + MSFTAXMASTER.CellLeft / 15
        txtgujarati.Top = MSFTAXMASTER.Top + MSFTAXMASTER.CellTop / 15
        txtgujarati.Height = MSFTAXMASTER.CellHeight / 15
        txtgujarati.Width = MSFTAXMASTER.CellWidth / 15
        txtgujarati.Visible = True
        txtgujarati.Text = MSFTAXMASTER.Text
        SendKeys.Send("{Home}+{End}")
        txtgujarati.Focus()
    End Sub

    Private Sub MSFTAXMASTER_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSFTAXMASTER.ClickEvent
        ' Columns 1 and 2 (name and percentage) use the general text box, and any other column
        ' uses the Gujarati box. Only rows 1 to 14 open an editor, so the TOTAL row and any rows
        ' beyond it stay read-only.
        If MSFTAXMASTER.Col = 1 Or MSFTAXMASTER.Col = 2 Then
            If MSFTAXMASTER.Row = 1 Or MSFTAXMASTER.Row = 2 Or MSFTAXMASTER.Row = 3 Or MSFTAXMASTER.Row = 4 Or MSFTAXMASTER.Row = 5 Or MSFTAXMASTER.Row = 6 Or MSFTAXMASTER.Row = 7 Or MSFTAXMASTER.Row = 8 Or MSFTAXMASTER.Row = 9 Or MSFTAXMASTER.Row = 10 Or MSFTAXMASTER.Row = 11 Or MSFTAXMASTER.Row = 12 Or MSFTAXMASTER.Row = 13 Or MSFTAXMASTER.Row = 14 Then
                SetTextBox()
            End If
        Else
            If MSFTAXMASTER.Row = 1 Or MSFTAXMASTER.Row = 2 Or MSFTAXMASTER.Row = 3 Or MSFTAXMASTER.Row = 4 Or MSFTAXMASTER.Row = 5 Or MSFTAXMASTER.Row = 6 Or MSFTAXMASTER.Row = 7 Or MSFTAXMASTER.Row = 8 Or MSFTAXMASTER.Row = 9 Or MSFTAXMASTER.Row = 10 Or MSFTAXMASTER.Row = 11 Or MSFTAXMASTER.Row = 12 Or MSFTAXMASTER.Row = 13 Or MSFTAXMASTER.Row = 14 Then
                SetTextbox1()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Typing in a cell opens the same editor as a click, with the same column and row limits.
    ''' </summary>
    Private Sub MSFTAXMASTER_KeyPressEvent(ByVal sender As System.Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSFTAXMASTER.KeyPressEvent
        If MSFTAXMASTER.Col = 1 Or MSFTAXMASTER.Col = 2 Then
            If MSFTAXMASTER.Row = 1 Or MSFTAXMASTER.Row = 2 Or MSFTAXMASTER.Row = 3 Or MSFTAXMASTER.Row = 4 Or MSFTAXMASTER.Row = 5 Or MSFTAXMASTER.Row = 6 Or MSFTAXMASTER.Row = 7 Or MSFTAXMASTER.Row = 8 Or MSFTAXMASTER.Row = 9 Or MSFTAXMASTER.Row = 10 Or MSFTAXMASTER.Row = 11 Or MSFTAXMASTER.Row = 12 Or MSFTAXMASTER.Row = 13 Or MSFTAXMASTER.Row = 14 Then
                SetTextBox()
            End If
        Else
            If MSFTAXMASTER.Row = 1 Or MSFTAXMASTER.Row = 2 Or MSFTAXMASTER.Row = 3 Or MSFTAXMASTER.Row = 4 Or MSFTAXMASTER.Row = 5 Or MSFTAXMASTER.Row = 6 Or MSFTAXMASTER.Row = 7 Or MSFTAXMASTER.Row = 8 Or MSFTAXMASTER.Row = 9 Or MSFTAXMASTER.Row = 10 Or MSFTAXMASTER.Row = 11 Or MSFTAXMASTER.Row = 12 Or MSFTAXMASTER.Row = 13 Or MSFTAXMASTER.Row = 14 Then
                SetTextbox1()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter commits the box to the current cell and rejects a tax name already used in another
    ''' row. It then moves the editor: name to percentage, percentage to Gujarati, and Gujarati to
    ''' the next row's name. On row 14, Gujarati sends focus to Save instead.
    ''' </summary>
    Private Sub txtsettaxfeildmaster_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtsettaxfeildmaster.KeyPress
        Dim i, j, k, l As Integer
        If Asc(e.KeyChar) = 13 Then
            MSFTAXMASTER.Text = txtsettaxfeildmaster.Text
            If txtsettaxfeildmaster.Text <> "" Then
                ' Rows-2 leaves out the last row. The check covers the name column of every other
                ' row, ignoring case, and only when a name is being entered. The
                ' cell was already written at 241, so a duplicate only blocks the move to the next
                ' cell.
                For k = 1 To MSFTAXMASTER.Rows - 2
                    For j = 1 To IIf(MSFTAXMASTER.Col = 1, 1, 0)
                        If k <> MSFTAXMASTER.Row Then
                            If txtsettaxfeildmaster.Text.ToUpper = MSFTAXMASTER.TextMatrix(k, j).ToUpper Then
                                MsgBox("TaxName Is Already Exits")
                                Exit Sub
                            End If
                        End If
                    Next
                Next
            End If
            If MSFTAXMASTER.Col = 1 Then
                MSFTAXMASTER.Col = 2
            ElseIf MSFTAXMASTER.Col = 3 And MSFTAXMASTER.Row = 14 Then
                btnsave1.Focus()
                Exit Sub
            ElseIf MSFTAXMASTER.Col = 2 Then
                MSFTAXMASTER.Col = 3
            ElseIf MSFTAXMASTER.Col = 3 Then
                ' A row is added only when the editor leaves the grid's last row, so moving down
                ' never goes past Rows.
                If MSFTAXMASTER.Row = MSFTAXMASTER.Rows - 1 Then
                    MSFTAXMASTER.Rows = MSFTAXMASTER.Rows + 1
                End If
                MSFTAXMASTER.Row = MSFTAXMASTER.Row + 1
                MSFTAXMASTER.Col = 1
            End If
            ' Column 3 takes the Gujarati box; columns 1 and 2 take the general box.
            If MSFTAXMASTER.Col = 3 Then
                SetTextbox1()
            Else
                SetTextBox()
            End If
        End If
    End Sub
    ''' <summary>
    ''' After a Yes, the table is emptied and refilled from grid rows 1 to Rows-2. This leaves out
    ''' the last row, which is TOTAL in the padded layout.
    ''' </summary>
    Sub insertproc()
        Dim retchk, i, j, k, n As Integer
        Dim s1, s As String
        retchk = MsgBox("Are You Sure Want To Insert", MsgBoxStyle.YesNo, MsgTitle)
        If retchk = vbYes Then
            ' The delete and each insert are separate commands, so an exception partway through
            ' leaves the table holding only the rows inserted before it.
            cmd = New SqlClient.SqlCommand("delete from MstTaxFeildM", cn)
            If cn.State = ConnectionState.Closed Then cn.Open()
            i = cmd.ExecuteNonQuery
            k = MSFTAXMASTER.Rows
            k = k - 2
            j = 1

            While k > 0
                ' Rows with an empty name are skipped; later rows are still stored.
                If MSFTAXMASTER.TextMatrix(j, 1) <> "" Then
                ' EntNo is MAX(Entno)+1, or 1 when the table is empty, since the null maximum
                ' converts to an empty string. After the delete, saved rows are numbered 1, 2, 3
                ' in grid order, skipping rows with no name.
                cmd = New SqlClient.SqlCommand("select MAX(Entno) from MstTaxFeildM", cn)
                If cn.State = ConnectionState.Closed Then cn.Open()
                s = Convert.ToString(cmd.ExecuteScalar)
                If s = "" Then
                    s1 = "1"
                Else
                    s1 = (Convert.ToInt64(s) + 1).ToString
                End If
                cmd = New SqlClient.SqlCommand("insert into MstTaxFeildM(EntNo,TaxName1,TaxPer1,Gujarati)values(@EntNo,@TaxName1,@TaxPer1,@Gujarati)", cn)
                cmd.Parameters.AddWithValue("@EntNo", s1)
                cmd.Parameters.AddWithValue("@TaxName1", MSFTAXMASTER.TextMatrix(j, 1))
                cmd.Parameters.AddWithValue("@TaxPer1", MSFTAXMASTER.TextMatrix(j, 2))
                cmd.Parameters.AddWithValue("@Gujarati", MSFTAXMASTER.TextMatrix(j, 3))
                If cn.State = ConnectionState.Closed Then cn.Open()
                n = cmd.ExecuteNonQuery
                End If
                k = k - 1
                j = j + 1
            End While
okk:
            ' n holds the count from the last insert only. If every row had an empty name, n stays
            ' 0, no message appears and the grid is not cleared.
            If n > 0 Then
                MsgBox("Record Is Successfully Inserted")
                txtsettaxfeildmaster.Visible = False
                ' Dropping to one row and back to two clears the data rows before fill reloads
                ' them.
                MSFTAXMASTER.Rows = 1
                MSFTAXMASTER.Rows = 2
            End If
        End If
    End Sub
    ''' <summary>
    ''' fill and foc run whether or not the insert was confirmed, so the grid is reloaded from the
    ''' table either way.
    ''' </summary>
    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        insertproc()
        fill()
        foc()
    End Sub
    ''' <summary>
    ''' Commits the Gujarati box on Enter and moves through the cells the same way as the tax name
    ''' box, but without the duplicate check.
    ''' </summary>
    Private Sub txtgujarati_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtgujarati.KeyPress
        If Asc(e.KeyChar) = 13 Then
            MSFTAXMASTER.Text = txtgujarati.Text
            If MSFTAXMASTER.Col = 1 Then
                MSFTAXMASTER.Col = 2
            ElseIf MSFTAXMASTER.Col = 3 And MSFTAXMASTER.Row = 14 Then
                btnsave1.Focus()
                Exit Sub
            ElseIf MSFTAXMASTER.Col = 2 Then
                MSFTAXMASTER.Col = 3
            ElseIf MSFTAXMASTER.Col = 3 Then
                If MSFTAXMASTER.Row = MSFTAXMASTER.Rows - 1 Then
                    MSFTAXMASTER.Rows = MSFTAXMASTER.Rows + 1
                End If
                MSFTAXMASTER.Row = MSFTAXMASTER.Row + 1
                MSFTAXMASTER.Col = 1
            End If
            If MSFTAXMASTER.Col = 3 Then
                SetTextbox1()
            Else
                SetTextBox()
            End If
        End If
    End Sub

    Private Sub Tax_Field_Master_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub
End Class
End Namespace
