' Maintains tax master records: a list of tax names, a header with code, name and alias, and a
' flex grid of rate periods. Each period has a tax rate, a cess, a start date and either an end
' date or Continue for an open period. Picking a name from the list loads its header and periods,
' and typing a name filters the list by prefix. Grid cells are edited through one text box laid
' over the current cell; its Enter handling validates input, moves through the columns and derives
' each later start date from the previous end date. Saving validates every period, updates the
' record if its code already exists in Msttax or inserts it otherwise, and then resets the form to
' a fresh code.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory

    Public Class Frm105_TaxMater
        ''' <summary>
        ''' Command objects shared by the methods; each method assigns a new SqlCommand before using
        ''' them, so they carry nothing from one method to the next.
        ''' </summary>
        Dim cmd, cmd1, cmd2 As SqlCommand
        ''' <summary>
        ''' ds receives the rate rows of the loaded tax, dslt is shared by the record lookup in
        ''' filldata and the name search, and dsgd holds the tax list bound at load; ds and dslt are
        ''' Reset before each refill.
        ''' </summary>
        Dim ds As New DataSet, dslt As New DataSet, dsgd As New DataSet, da As SqlDataAdapter
        ''' <summary>
        ''' While flnme is False, changes to the name box do not rerun the prefix search; filldata
        ''' lowers it while it writes loaded values.
        ''' </summary>
        Dim flnme As Boolean = True, flnmg As Boolean = True
        ''' <summary>
        ''' Entry numbers of rate rows that savedata deletes before writing; rmrdid counts the
        ''' filled slots, and the array has indexes 0 to 10.
        ''' </summary>
        Dim rmrd(10) As Integer, rmrdid As Integer = 0
        ''' <summary>
        ''' Rights of the current user for this form, checked at load and again whenever the save
        ''' and delete buttons are re-enabled.
        ''' </summary>
        Private URights As URR
        '*********************************************************

        Private Sub FrmTaxMst_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            condb()
            ServerDate()
            lblmode.BackColor = lbltitle.BackColor
            Me.BackColor = bkgcolor
            dgtaxlist.BackgroundColor = lbox
            CenterForm(Me)
            fillgrid()
            dgfill()
            txtcode.Text = getcode()
            lblmode.Text = "INSERT MODE"
            txtnamee.Focus()
            Get_Right(UserCode, MDIParent1.TaxToolStripMenuItem1.Tag, branch, 1, URights)
            Dim Rstr As String = ""
            ' Builds a rights summary with one letter per flag equal to 1; with Add, Edit and View
            ' granted the label shows AEV.
            If URights.Add = 1 Then Rstr += "A"
            If URights.Edit = 1 Then Rstr += "E"
            If URights.Del = 1 Then Rstr += "D"
            If URights.Fshow = 1 Then Rstr += "F"
            If URights.VEIW = 1 Then Rstr += "V"
            If URights.Printing = 1 Then Rstr += "P"
            LblRight.Text = Rstr
            btndelete1.Enabled = IIf(URights.Del = 0, False, True)
            ' Save serves both insert and edit, so it stays available if either right is granted.
            If URights.Edit = 0 And URights.Add = 0 Then
                btnsave1.Enabled = False
            Else
                btnsave1.Enabled = True
            End If
        End Sub
        '********************************************************
        Sub New()
            InitializeComponent()
            frmset(Me)
        End Sub
        '********************************************************
        Private Sub SetTextBox()
            ' Cell positions come in twips while the text box uses pixels; dividing by 15 converts
            ' at 15 twips per pixel, so a cell 1500 twips from the grid edge puts the box 100
            ' pixels inside it.
            txtset.Left = msf.Left + msf.CellLeft / 15
            txtset.Top = msf.Top + msf.CellTop / 15
            txtset.Height = msf.CellHeight / 15
            txtset.Width = msf.CellWidth / 15
            txtset.Visible = True
            ' The box starts with the cell's current text; the Enter handler or txtset_Leave
            ' writes it back.
            txtset.Text = msf.Text
            txtset.Focus()
        End Sub
        '********************************************************
        Private Sub fillgrid()
            ' Reads the periods for the code currently in txtcode, so callers must set txtcode
            ' first.
            Dim cmd As New SqlCommand("select TaxRate,Cess,date1,date2,entno from MstTaxL where cdtax=@cdtax", cn)
            cmd.Parameters.AddWithValue("@cdtax", txtcode.Text)
            ' Closing before opening avoids the exception SqlConnection throws when opened while
            ' already open; the same pair recurs throughout the form.
            cn.Close()
            cn.Open() : Dim dtr As SqlDataReader
            ' The leading bar leaves the fixed first column untitled, so the five titles cover
            ' columns 1 to 5.
            dtr = cmd.ExecuteReader() : msf.FormatString = "|TaxRate(%)|Cess(%)|StartDate|EndDate|EntNo"

            msf.ColWidth(1) = 1240 : msf.ColWidth(2) = 1000 : msf.ColWidth(3) = 1200 : msf.ColWidth(4) = 1200
            ' Zero width keeps the entry number in the grid without showing it.
            msf.ColWidth(5) = 0
            ' Dropping to one row clears all data, and adding one back leaves a single blank row;
            ' the grid keeps that trailing blank row, so data always sits in rows 1 to Rows - 2,
            ' the range every loop here walks.
            msf.Rows = 1 : msf.Rows = 2
            While dtr.Read()
                msf.TextMatrix(msf.Row, 1) = VB6.Format(dtr.GetValue(0), "0.00")
                msf.TextMatrix(msf.Row, 2) = VB6.Format(dtr.GetValue(1), "0.00")
                msf.TextMatrix(msf.Row, 3) = dtr.GetValue(2)
                ' A NULL end date, or one equal to 1 January 1900, marks an open period and shows
                ' as Continue; SQL Server stores an empty string written to a datetime column as 1
                ' January 1900, which is what updtax writes for an open period.
                If IsDBNull(dtr.GetValue(3)) = True Then
                    msf.TextMatrix(msf.Row, 4) = "Continue"
                Else
                    ' Day and month are both 01, so this parse gives the same date under either
                    ' day/month order.
                    If dtr.GetValue(3) = Convert.ToDateTime("01/01/1900").Date Then
                        msf.TextMatrix(msf.Row, 4) = "Continue"
                    Else
                        msf.TextMatrix(msf.Row, 4) = dtr.GetValue(3)
                    End If
                End If
                msf.TextMatrix(msf.Row, 5) = dtr.GetValue(4)
                ' Each record grows the grid by one row and moves down, so the blank row stays
                ' last.
                msf.Rows = msf.Rows + 1
                msf.Row = msf.Row + 1
            End While
            cn.Close() : txtset.Visible = False
        End Sub
        '********************************************************
        Private Sub dgfill()
            ' Loads every tax name, sorted alphabetically, for the list.
            Dim da As New SqlDataAdapter("select cdtax,taxnme from Msttax order by taxnme", cn)
            cn.Close() : cn.Open() : da.Fill(dsgd, "Msttax")
            ' Renaming gives the list its headers; Code is hidden but is what the click and key
            ' handlers read to load a record.
            dsgd.Tables(0).Columns(0).ColumnName = "Code"
            dsgd.Tables(0).Columns(1).ColumnName = "Name"
            dgtaxlist.DataSource = dsgd.Tables(0)
            dgtaxlist.Columns(0).Visible = False
            ' Name fills the list width less five pixels.
            dgtaxlist.Columns(1).Width = dgtaxlist.Width - 5
            cn.Close()
        End Sub
        '********************************************************
        Private Function getcode() As Integer
            Dim maxcd As String
            ' Codes are the branch times 10000 plus a sequence; with an integer Cdtax column the
            ' division is integer division, so this finds the highest code of the current branch.
            cmd = New SqlCommand("select TOP 1 Cdtax as maxcd from Msttax where Cdtax/10000=@branch order by Cdtax desc", cn)
            cmd.Parameters.AddWithValue("@branch", Convert.ToString(branch))
            ' Opens without closing first, so the connection must already be closed when this
            ' runs.
            cn.Open()
            Dim s As String
            s = Convert.ToString(cmd.ExecuteScalar)
            ' Convert.ToString turns a missing result into an empty string, so a branch with no
            ' taxes starts at the branch number followed by 0001: branch 3 gives 30001, and 30001
            ' / 10000 is 3 again.
            If s.ToString = "" Then
                maxcd = branch & "0001"
            Else
                ' The text is converted to a number before adding one, so 30007 becomes 30008; the
                ' function's Integer return type converts it back.
                maxcd = s + 1
            End If
            cn.Close()
            Return maxcd
        End Function
        '********************************************************
        Private Sub txtnamee_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtnamee.GotFocus
            ' Highlights the box while it has focus; the LostFocus handler restores the normal
            ' colour.
            Me.txtnamee.BackColor = go_txt
        End Sub
        '********************************************************
        Private Sub txtnamee_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtnamee.LostFocus
            Me.txtnamee.BackColor = lo_txt
        End Sub
        '********************************************************
        Private Sub txtaliase_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtaliase.GotFocus
            Me.txtaliase.BackColor = go_txt
        End Sub
        '********************************************************
        Private Sub txtaliase_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtaliase.LostFocus
            Me.txtaliase.BackColor = lo_txt
        End Sub
        '********************************************************
        Private Sub btnexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Me.Close()
        End Sub
        '********************************************************
        Private Sub btnnew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        End Sub
        '******************************************************************
        Private Function chkdupnme() As Boolean
            ' Exact match against every tax, including the record being edited, which is why
            ' updtax calls this only when the name has changed.
            cmd1 = New SqlCommand("select taxnme from msttax where taxnme=@nme", cn)
            cmd1.Parameters.AddWithValue("@nme", txtnamee.Text)

            cn.Close() : cn.Open()
            Dim dtr As SqlDataReader = cmd1.ExecuteReader()
            If dtr.HasRows Then
                ' Closing the connection also releases the open reader before the message box
                ' waits for the user.
                cn.Close()
                MsgBox("Tax Name Already Exists", , MsgTitle)
                txtnamee.Focus()
                Return False
            End If
            cn.Close()
            Return True
        End Function
        '*********************************************************************
        Private Function updtax(ByVal str As String) As Boolean
            Dim cnt As Integer
            Dim pos As Boolean
            ' If the user declines, the name clashes or either write fails, the function leaves
            ' its default result of False.
            If MsgBox("Are You Sure Want To Update", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                ' A count of 1 means this code still carries the name in the box, so the name is
                ' unchanged and needs no duplicate check; otherwise the new name must not exist
                ' yet.
                cmd = New SqlCommand("select count(taxNme) from Msttax where Cdtax=@cdtax and taxNme=@nme", cn)
                cmd.Parameters.AddWithValue("@cdtax", str)
                cmd.Parameters.AddWithValue("@nme", txtnamee.Text)
                cn.Close() : cn.Open()
                cnt = cmd.ExecuteScalar
                cn.Close()

                If cnt = 1 Then
                    pos = True
                Else
                    pos = chkdupnme()
                End If
                If pos Then
                    Dim returnValue As Integer
                    Dim flgmst As Boolean = False, flgchd As Boolean = False
                    Try
                        cmd = New SqlCommand("iutax", cn)
                        ' 4 is the value of CommandType.StoredProcedure.
                        cmd.CommandType = 4
                        cmd.Parameters.AddWithValue("@cdtax", str)
                        cmd.Parameters.AddWithValue("@nme", txtnamee.Text)
                        cmd.Parameters.AddWithValue("@aliase", txtaliase.Text)
                        cmd.Parameters.AddWithValue("@cduser", Convert.ToString(UserCode))
                        cmd.Parameters.AddWithValue("@userdt", Date.Now)
                        cmd.Parameters.AddWithValue("@host", Convert.ToString(host1))
                        ' instax calls the same iutax procedure with ins in place of upd.
                        cmd.Parameters.AddWithValue("@insupd", "upd")
                        cn.Close() : cn.Open()
                        returnValue = cmd.ExecuteNonQuery()
                        ' The header counts as saved only when exactly one row is affected.
                        If returnValue = 1 Then
                            cn.Close() : flgmst = True
                        End If
                    Catch ex As Exception
                        ' A failure is reported, but the rate rows are still sent afterwards; the
                        ' overall result is False either way.
                        MsgBox(ex.Message, , MsgTitle)
                        flgmst = False
                    Finally
                        cn.Close()
                    End Try

                    ''*******************************************
                    Dim strentno As String = ""
                    Dim j As Integer
                    ' Builds one batch of insert statements for all data rows and sends it in a
                    ' single call after the loop.
                    For j = 1 To msf.Rows - 2
                        Dim maxno As Integer
                        ' Nothing is inserted until after the loop, so every pass sees the same
                        ' maximum and row j gets that maximum plus j: with a highest entry number
                        ' of 40 and three rows, they become 41, 42 and 43.
                        cmd1 = New SqlCommand("select top 1 Entno as maxno from MsttaxL order by Entno desc", cn)
                        cn.Open() : maxno = cmd1.ExecuteScalar
                        If maxno.ToString = "" Then
                            maxno = 0
                        Else
                            maxno = maxno + j
                        End If
                        cn.Close()

                        cmd = New SqlCommand("instaxl1", cn)
                        cmd.CommandType = CommandType.StoredProcedure
                        Dim dat1 As String, dat2 As String
                        ' Dates go into the SQL text as day, abbreviated month name and year, so
                        ' day and month cannot be read the wrong way round.
                        dat1 = VB6.Format(Convert.ToDateTime(msf.TextMatrix(j, 3)).Date, "dd/mmm/yyyy")
                        If msf.TextMatrix(j, 4) <> "Continue" Then
                            dat2 = VB6.Format(Convert.ToDateTime(msf.TextMatrix(j, 4)).Date, "dd/mmm/yyyy")
                            ' The code is round-tripped through Int32 so the statement receives an
                            ' integer's text, and rates pass through RateLiteral so the decimal
                            ' separator is always a point.
                            strentno = strentno & "insert into msttaxl(entno,cdtax,taxrate,cess,date1,date2) values('" & Convert.ToString(maxno) & "','" & Convert.ToString(Convert.ToInt32(str)) & "'," & RateLiteral(msf.TextMatrix(j, 1)) & "," & RateLiteral(msf.TextMatrix(j, 2)) & ",'" & dat1 & "','" & dat2 & "')" & vbCrLf
                        Else
                            ' An open period writes an empty end date rather than NULL; fillgrid
                            ' shows what that reads back as.
                            strentno = strentno & "insert into msttaxl(entno,cdtax,taxrate,cess,date1,date2) values('" & Convert.ToString(maxno) & "','" & Convert.ToString(Convert.ToInt32(str)) & "'," & RateLiteral(msf.TextMatrix(j, 1)) & "," & RateLiteral(msf.TextMatrix(j, 2)) & ",'" & dat1 & "','')" & vbCrLf
                        End If
                    Next
                    ' cmd is the instaxl1 command created on the last loop pass; it receives the
                    ' code and the whole batch.
                    Try
                        Dim returnValue2 As Integer
                        cmd.Parameters.AddWithValue("@cdtax", str)
                        cmd.Parameters.AddWithValue("@qry", strentno)
                        cn.Open()
                        returnValue2 = cmd.ExecuteNonQuery
                        ' Any affected row counts as success; an exception here is swallowed
                        ' without a message and just leaves flgchd False.
                        If returnValue2 >= 1 Then
                            cn.Close() : flgchd = True
                        End If
                    Catch ex As Exception
                        flgchd = False
                    Finally
                        cn.Close()
                    End Try
                    ' True only when both the header and the rate batch were written.
                    If flgmst And flgchd Then
                        updtax = True
                    Else
                        updtax = False
                    End If
                End If
            End If
        End Function
        '********************************************************
        Private Function RateLiteral(ByVal value As String) As String
            ' Parses with the current culture and prints with the invariant culture, so the SQL
            ' literal always uses a point: 7.5 becomes 7.50 and 12 becomes 12.00.
            Return Convert.ToDecimal(value).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture)
        End Function
        '********************************************************
        Private Function instax() As Boolean
            ' Inserts the header first and then the rate rows one by one, each through its own
            ' stored procedure call.
            Dim flgmst As Boolean = False, flgchd As Boolean = False
            If MsgBox("Are You Sure Want To Insert", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                ' Fewer than two grid rows means there is no data row, so the editor opens on row
                ' 1, column 1.
                If msf.Rows < 2 Then
                    MsgBox("Insert Rate and Time", , MsgTitle)
                    msf.Row = 1
                    msf.Col = 1
                    Call SetTextBox()
                    Exit Function
                Else
                    ' A new record's name must not already exist.
                    If chkdupnme() = False Then
                        Exit Function
                    End If
                    Dim returnValue As Integer
                    Try
                        cmd = New SqlCommand("iutax", cn)
                        cmd.CommandType = 4
                        cmd.Parameters.AddWithValue("@cdtax", txtcode.Text)
                        cmd.Parameters.AddWithValue("@nme", txtnamee.Text)
                        cmd.Parameters.AddWithValue("@aliase", txtaliase.Text)
                        cmd.Parameters.AddWithValue("@cduser", Convert.ToString(UserCode))
                        cmd.Parameters.AddWithValue("@userdt", Date.Now)
                        cmd.Parameters.AddWithValue("@host", Convert.ToString(host1))
                        cmd.Parameters.AddWithValue("insupd", "ins")
                        cn.Close() : cn.Open()
                        returnValue = cmd.ExecuteNonQuery()
                        If returnValue = 1 Then
                            cn.Close() : flgmst = True
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message, , MsgTitle)
                        flgmst = False
                    Finally
                        cn.Close()
                    End Try
                    Dim j As Integer
                    ' Each row is written before the next maximum is read, so numbers run
                    ' consecutively: with a highest entry number of 40, rows 1 and 2 get 41 and
                    ' 42.
                    For j = 1 To msf.Rows - 2
                        Dim maxno As Integer
                        Try
                            cmd1 = New SqlCommand("select top 1 Entno as maxno from MsttaxL order by Entno desc", cn)
                            cn.Close() : cn.Open()
                            maxno = cmd1.ExecuteScalar
                            If maxno.ToString = "" Then
                                maxno = 0
                            Else
                                maxno = maxno + 1
                            End If
                            cn.Close()

                            cmd = New SqlCommand("insupdtaxL", cn)
                            cmd.CommandType = CommandType.StoredProcedure
                            cmd.Parameters.AddWithValue("@cdtax", txtcode.Text)
                            cmd.Parameters.AddWithValue("@taxrate", VB6.Format(msf.TextMatrix(j, 1), "0.00"))
                            cmd.Parameters.AddWithValue("@cess", VB6.Format(msf.TextMatrix(j, 2), "0.00"))
                            cmd.Parameters.AddWithValue("@entno", maxno)
                            ' Dates are sent as text with an abbreviated month name, and an open
                            ' period sends NULL as its end date.
                            cmd.Parameters.AddWithValue("@startdt", VB6.Format(msf.TextMatrix(j, 3), "dd/mmm/yyyy"))
                            If Not msf.TextMatrix(j, 4) = "Continue" Then
                                cmd.Parameters.AddWithValue("@enddt", VB6.Format(msf.TextMatrix(j, 4), "dd/mmm/yyyy"))
                            Else
                                cmd.Parameters.AddWithValue("@enddt", DBNull.Value)
                            End If
                            cmd.Parameters.AddWithValue("@insupd", "ins")
                            cn.Close() : cn.Open()
                            Dim returnValue2 As Integer
                            returnValue2 = cmd.ExecuteNonQuery
                            ' flgchd is set True by a row that affects exactly one record and
                            ' False by a row that throws, which also ends the loop, leaving
                            ' earlier rows written.
                            If returnValue2 = 1 Then
                                cn.Close() : flgchd = True
                            End If
                        Catch ex As Exception
                            MsgBox(ex.Message, , MsgTitle)
                            flgchd = False
                            ' Stops at the first failing row; the Finally block still closes the
                            ' connection.
                            Exit For
                        Finally
                            cn.Close()
                        End Try
                    Next
                    If flgmst And flgchd Then
                        instax = True
                    Else
                        instax = False
                    End If
                End If
            End If
        End Function
        '********************************************************
        Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        End Sub
        '**********************************************************************
        Private Sub dgtaxlist_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgtaxlist.CellClick

            ' Ignores clicks on the column header (index -1) and on the last row of the list.
            If e.RowIndex < 0 Or e.RowIndex = dgtaxlist.Rows.Count - 1 Then
                Exit Sub
            End If
            btndelete1.Enabled = True
            btnsave1.Enabled = True
            lblmode.Text = "EDIT MODE"
            Dim str As String = ""
            str = dgtaxlist.Rows(e.RowIndex).Cells(0).Value
            Call filldata(str)
            ' filldata changes the name box, whose TextChanged handler enables both buttons, so
            ' the user's rights are reapplied afterwards.
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
            btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        End Sub
        Private Sub filldata(ByVal str As String)
            ' Reuses dslt, clearing what the name search left there; Rows(0) requires the code to
            ' exist in Msttax.
            dslt.Reset()
            da = New SqlDataAdapter("select Cdtax,taxnme,taxaliase from Msttax where cdtax=@cdtax", cn)
            da.SelectCommand.Parameters.AddWithValue("@cdtax", str)
            Call da.Fill(dslt, "Msttax")
            ' Lowering the flags stops txtnamee_TextChanged from replacing the list with a search
            ' while the loaded name is written.
            flnme = False : flnmg = False
            txtcode.Text = dslt.Tables(0).Rows(0).Item(0).ToString
            txtnamee.Text = dslt.Tables(0).Rows(0).Item(1).ToString
            txtaliase.Text = dslt.Tables(0).Rows(0).Item(2).ToString
            flnme = True : flnmg = True
            lblmode.Text = "EDIT MODE"
            ' ds is refilled with the rate rows, while the grid itself is rebuilt by fillgrid from
            ' the database using the code just placed in txtcode.
            ds.Reset()
            Dim da2 As New SqlDataAdapter("select Cdtax,taxRate,cess,Date1,Date2,entno from MsttaxL where Cdtax=@cdtax", cn)
            da2.SelectCommand.Parameters.AddWithValue("@cdtax", str)
            da2.Fill(ds, "msttaxl")
            fillgrid()
            txtnamee.Focus()
        End Sub
        '**********************************************************************
        Private Sub txtnamee_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtnamee.TextChanged

            ' The buttons follow whether a name is present, whatever the user's rights; callers
            ' that change the name reapply rights afterwards.
            If txtnamee.Text <> "" Then
                btnsave1.Enabled = True
                btndelete1.Enabled = True
            Else
                btnsave1.Enabled = False
                btndelete1.Enabled = False
            End If
            If flnme Then
                dslt.Reset()
                ' Lists names starting with the typed text; an empty box matches every name, which
                ' is how newdata's clearing of the name refreshes the full list after a save.
                da = New SqlDataAdapter("select cdtax,taxnme from Msttax where taxnme like @nme + '%'", cn)
                da.SelectCommand.Parameters.AddWithValue("@nme", txtnamee.Text)
                da.Fill(dslt, "Msttax")
                dgtaxlist.DataSource = dslt.Tables(0)
                ' The new table has the same two columns, so the code column is hidden again.
                dgtaxlist.Columns(0).Visible = False
                dgtaxlist.Columns(1).Width = dgtaxlist.Width - 5
            End If
        End Sub
        '********************************************************
        Private Sub txtnamee_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtnamee.KeyPress
            ' Enter copies the name into the alias before key13 handles the key.
            If Asc(e.KeyChar) = 13 Then
                txtaliase.Text = txtnamee.Text
            End If
            key13(Asc(e.KeyChar))
        End Sub
        '********************************************************
        Private Function onlydate(ByVal key As Integer, ByVal cont As System.Windows.Forms.Control) As Integer
            ' And binds tighter than Or, so this accepts digits 0 to 9 (codes 48 to 57),
            ' backspace, Enter and the slash; any other key is replaced by character code 1.
            If key >= 48 And key <= 57 Or key = 8 Or key = 13 Or key = 47 Then
                Return key
            Else
                Return 1
            End If
        End Function
        ''' <summary>
        ''' Drives cell editing in the rate grid, where column 1 is the rate, 2 the cess, 3 the
        ''' start date and 4 the end date: keys are filtered by column, and Enter validates and
        ''' commits the cell, then moves the editor.
        ''' </summary>
        Private Sub txtset_KeyPress(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtset.KeyPress
            Dim i As Integer, flg As Boolean
            ' Rate and cess keys pass through onlynumber, and date keys through onlydate.
            If msf.Col = 1 Or msf.Col = 2 Then
                e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), Me.txtset))
            End If
            If msf.Col = 3 Or msf.Col = 4 Then
                e.KeyChar = Chr(onlydate(Asc(e.KeyChar), Me.txtset))
            End If
            If Asc(e.KeyChar) = 13 Then
                ' A start date is checked only once its row has a rate.
                If msf.Col = 3 And msf.TextMatrix(msf.Row, 1) <> "" Then
                    If Not IsDate(txtset.Text) Then
                        MsgBox("Enter Date in 'dd/mm/yyyy' Format", , MsgTitle)
                        Call SetTextBox()
                        Exit Sub
                    End If
                End If
                If msf.Col = 3 And msf.TextMatrix(msf.Row, 1) <> "" Then
                    Dim strpass() As String = txtset.Text.Split("/")
                    ' The year is compared as text, which orders four-digit years correctly: 1946
                    ' passes, while 1945 and 1800 are rejected.
                    If strpass.Length > 2 AndAlso strpass(2) <= "1945" Then
                        MsgBox("Enter the Year After 1945", , MsgTitle)
                        txtset.Focus()
                        Exit Sub
                    End If
                End If
                ' Commits the edited text to the current cell before any of the moves below.
                msf.Text = txtset.Text
                If msf.Col = 4 Then
                    ' An end date cannot be set on a row without a rate, so the editor goes back
                    ' to column 1.
                    If msf.TextMatrix(msf.Row, 1) = "" Then
                        MsgBox("Enter Loan Rate", , MsgTitle)
                        msf.Col = 1
                        Call SetTextBox()
                        Exit Sub
                    End If
                End If
                ' Enter on an empty end date, or on Continue, makes the row open-ended; an open
                ' period must be the last one, so every row after it is removed.
                If (msf.TextMatrix(msf.Row, 4).ToString = "" Or msf.TextMatrix(msf.Row, 4).ToString = "Continue") And msf.Col = 4 Then
                    msf.TextMatrix(msf.Row, 4) = "Continue"
                    txtset.Text = "Continue"
                    ' Example: data rows 1 to 4 plus blank row 5 (Rows = 6), Enter on row 2: rows
                    ' are removed until Rows is 3, then one is added, leaving data rows 1 and 2
                    ' and blank row 3.
                    If Not msf.Row = msf.Rows - 2 Then
                        While Not msf.Rows = msf.Row + 1
                            msf.RemoveItem(msf.Row + 1)
                        End While
                    End If
                    ' When the open row was already the last data row, nothing is removed and Row
                    ' is not Rows - 1, so no row is added.
                    If msf.Row = msf.Rows - 1 Then
                        msf.Rows = msf.Rows + 1
                    End If
                End If
                flg = False
                ' Handles Enter on a data row; Enter on the trailing blank row skips this block.
                If msf.Row <= msf.Rows - 2 Then
                    If msf.Col = 4 Then
                        If msf.TextMatrix(msf.Row, 4) <> "Continue" Then
                            If Not IsDate(txtset.Text) Then
                                MsgBox("Enter Date in 'dd/mm/yyyy' Format", , MsgTitle)
                                msf.Col = 4
                                Call SetTextBox()
                                Exit Sub
                            End If
                            Dim dtstr As Date = Convert.ToDateTime(msf.TextMatrix(msf.Row, 3))
                            Dim dtend As Date = Convert.ToDateTime(msf.TextMatrix(msf.Row, 4))
                            ' The start must be strictly before the end, so equal dates are
                            ' rejected too.
                            If dtstr.Date >= dtend.Date Then
                                MsgBox("Start Date must be less than End Date", , MsgTitle)
                                msf.Col = 4
                                Call SetTextBox()
                                Exit Sub
                            End If
                            If msf.Col = 4 And msf.TextMatrix(msf.Row, 4) <> "" Then
                                Dim strpass() As String = txtset.Text.Split("/")
                                If strpass.Length > 2 AndAlso strpass(2) <= "1945" Then
                                    MsgBox("Enter the Year After 1945", , MsgTitle)
                                    txtset.Focus()
                                    Exit Sub
                                End If
                            End If
                            ' If the next row already has an end date, the editor moves to it and
                            ' its start becomes this end date plus one day, so an end on the 10th
                            ' gives a start on the 11th and the periods stay contiguous.
                            If msf.TextMatrix(msf.Row + 1, 4) <> "" Then
                                msf.Row = msf.Row + 1
                                msf.TextMatrix(msf.Row, 3) = DateAdd(DateInterval.Day, 1, Convert.ToDateTime(msf.TextMatrix(msf.Row - 1, 4)).Date)
                                msf.Col = 1
                                Call SetTextBox()
                                Exit Sub
                            End If
                        End If
                    Else
                        ' Moves right: on row 1 the cess leads to the start date, but on later
                        ' rows the start date is derived, so the cess jumps to the end date.
                        If Not msf.Col = msf.Cols - 1 Then
                            If msf.Col = 4 Then
                                msf.Col = 1
                            Else
                                If msf.Col = 2 And Not msf.Row = 1 Then
                                    msf.Col = msf.Col + 1
                                End If
                                msf.Col = msf.Col + 1
                            End If
                            Call SetTextBox()
                            Exit Sub
                        End If
                    End If
                End If
                ' On the last data row, Enter in the cess column also skips to the end date.
                If msf.Row = msf.Rows - 2 And msf.Col = 2 Then
                    msf.Col = 4
                    Call SetTextBox()
                    Exit Sub
                End If
                ' Once any row is open-ended the period list is complete, so editing ends and
                ' focus goes to Save.
                For i = 1 To msf.Rows - 2
                    If msf.TextMatrix(i, 4) = "Continue" Then
                        txtset.Visible = False
                        flg = True
                        btnsave1.Focus()
                        Exit Sub
                    End If
                Next
                ' Otherwise a valid end date appends a new period starting the day after it, with
                ' the editor on its rate cell.
                If flg = False And msf.Col = 4 Then
                    If Not IsDate(txtset.Text) Then
                        MsgBox("Enter Date in 'dd/mm/yyyy' Format", , MsgTitle)
                        msf.Col = 4
                        Call SetTextBox()
                        Exit Sub
                    End If
                    Dim dtstr As Date = Convert.ToDateTime(msf.TextMatrix(msf.Row, 3))
                    Dim dtend As Date = Convert.ToDateTime(msf.TextMatrix(msf.Row, 4))
                    If dtstr.Date >= dtend.Date Then
                        MsgBox("Start Date must be less than End Date", , MsgTitle)
                        msf.Col = 4
                        Call SetTextBox()
                        Exit Sub
                    End If
                    msf.Rows = msf.Rows + 1
                    msf.Row = msf.Row + 1
                    msf.TextMatrix(msf.Row, 3) = DateAdd(DateInterval.Day, 1, Convert.ToDateTime(msf.TextMatrix(msf.Row - 1, 4)).Date)
                    msf.Col = 1
                    Call SetTextBox()
                Else
                    ' Same column advance as on data rows, for presses that reach this point.
                    If Not msf.Col = msf.Cols - 1 Then
                        If msf.Col = 4 Then
                            msf.Col = 1
                        Else
                            If msf.Col = 2 And Not msf.Row = 1 Then
                                msf.Col = msf.Col + 1
                            End If
                            msf.Col = msf.Col + 1
                        End If
                        Call SetTextBox()
                    End If
                End If
            End If
        End Sub
        '****************************************************
        Private Sub txtset_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtset.Leave
            ' Keeps the typed text when the editor loses focus without Enter, such as when the
            ' user clicks elsewhere.
            msf.TextMatrix(msf.Row, msf.Col) = txtset.Text
        End Sub
        '****************************************************
        Private Sub msf_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles msf.ClickEvent
            ' Only data rows open the editor; the trailing blank row does not.
            If msf.Row < msf.Rows - 1 Then
                Call SetTextBox()
                ' A click on a start date moves the editor on to the end date, so start dates are
                ' entered only through the Enter sequence.
                If msf.Col = 3 Then
                    msf.Col = msf.Col + 1
                    Call SetTextBox()
                End If
            End If
        End Sub
        '****************************************************
        Private Sub dgtaxlist_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgtaxlist.KeyPress
            ' Rights are reapplied on every key press because loading a record through the name
            ' box enables both buttons.
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
            btndelete1.Enabled = IIf(URights.Del = 0, False, True)

            If Asc(e.KeyChar) = 13 Then
                Dim str As Integer
                ' Loads the row just above the first selected row: with row 5 selected, the code
                ' in row 4 is loaded.
                str = dgtaxlist.SelectedRows(0).Index
                filldata(dgtaxlist.Rows(str - 1).Cells(0).Value)
            End If
        End Sub
        '****************************************************
        Private Sub txtaliasg_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
            If Asc(e.KeyChar) = 13 Then
                msf.Focus() : msf.Row = 1 : msf.Col = 1
                Call SetTextBox()
            End If
        End Sub
        '****************************************************
        Private Sub txtnameg_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
            If Asc(e.KeyChar) = 13 Then
                txtaliase.Text = txtnamee.Text
                SendKeys.Send("{tab}")
            End If
        End Sub
        '****************************************************
        Private Sub newdata()
            ' Takes a fresh code from getcode; clearing the name also disables the buttons and
            ' refreshes the list through txtnamee_TextChanged.
            txtcode.Text = getcode()
            txtnamee.Text = "" : txtaliase.Text = ""
            lblmode.Text = "INSERT MODE"
            ' fillgrid reads rows for the new code, which clears the grid when none exist under
            ' it.
            Call fillgrid()
            txtnamee.Focus()
        End Sub
        '****************************************************
        Private Sub savedata()
            Dim j As Integer
            ' Row 1 must hold a rate before anything else is checked.
            If msf.TextMatrix(1, 1) = "" Then
                MsgBox("Enter Tax Detail", , MsgTitle)
                msf.Row = 1 : msf.Col = 1
                Call SetTextBox()
            Else
                ' Checks every data row in order and stops at the first problem, placing the
                ' editor on the offending cell.
                For j = 1 To msf.Rows - 2
                    If msf.TextMatrix(j, 1) = "" Then
                        MsgBox("Enter Tax Rate", , MsgTitle)
                        msf.Row = j : msf.Col = 1
                        Call SetTextBox()
                        Exit Sub
                    End If
                    ' Format returns text, which is compared with 100 as a number: 100.00 passes
                    ' and 100.01 is rejected.
                    If VB6.Format(msf.TextMatrix(j, 1), "0.00") > 100 Then
                        MsgBox("Tax Rate Must be Less Than 100", , MsgTitle)
                        msf.Row = j : msf.Col = 1
                        Call SetTextBox()
                        Exit Sub
                    End If
                    If msf.TextMatrix(j, 2) = "" Then
                        MsgBox("Enter Cess", , MsgTitle)
                        msf.Row = j : msf.Col = 2
                        Call SetTextBox()
                        Exit Sub
                    End If
                    If VB6.Format(msf.TextMatrix(j, 2), "0.00") > 100 Then
                        MsgBox("Cess Must be Less Than 100", , MsgTitle)
                        msf.Row = j : msf.Col = 2
                        Call SetTextBox()
                        Exit Sub
                    End If
                    If msf.TextMatrix(j, 3) = "" Then
                        MsgBox("Enter Start Date", , MsgTitle)
                        msf.Row = j : msf.Col = 3
                        Call SetTextBox()
                        Exit Sub
                    End If
                    ' An open row (Continue) needs only a valid start date; otherwise the end must
                    ' be a valid date after the start.
                    If IsDate(msf.TextMatrix(j, 3)) = True Then
                        If msf.TextMatrix(j, 4) <> "Continue" Then
                            If IsDate(msf.TextMatrix(j, 4)) = True Then
                                Dim dtstr As Date = Convert.ToDateTime(msf.TextMatrix(j, 3))
                                Dim dtend As Date = Convert.ToDateTime(msf.TextMatrix(j, 4))
                                If dtstr.Date >= dtend.Date Then
                                    MsgBox("Start Date must be less than End Date", , MsgTitle)
                                    msf.Row = j : msf.Col = 3
                                    Call SetTextBox()
                                    Exit Sub
                                End If
                            Else
                                MsgBox("Invalid End Date", , MsgTitle)
                                msf.Row = j : msf.Col = 4
                                Call SetTextBox()
                                Exit Sub
                            End If
                        End If
                    Else
                        MsgBox("Invalid Start Date", , MsgTitle)
                        msf.Row = j : msf.Col = 3
                        Call SetTextBox()
                        Exit Sub
                    End If
                Next
                ' The name is checked only after every grid row has passed.
                If txtnamee.Text <> "" Then
                    Dim i As Integer
                    ' Deletes the rmrdid entry numbers held in rmrd for this code before the
                    ' header and rates are written.
                    For i = 0 To rmrdid - 1
                        cmd = New SqlCommand("delete from msttaxl where entno=@entno and cdtax=@cdtax", cn)
                        cmd.Parameters.AddWithValue("@entno", Convert.ToString(rmrd(i)))
                        cmd.Parameters.AddWithValue("@cdtax", txtcode.Text)
                        cn.Close() : cn.Open()
                        cmd.ExecuteNonQuery() : cn.Close()
                    Next
                    Dim pos As Integer
                    Dim dtr As SqlDataReader
                    Dim strpass As String = ""
                    ' An existing code means edit, so updtax runs; a new code goes through instax.
                    cmd = New SqlCommand("select cdtax from Msttax where cdtax=@cdtax", cn)
                    cmd.Parameters.AddWithValue("@cdtax", txtcode.Text)
                    cn.Close() : cn.Open()
                    dtr = cmd.ExecuteReader()
                    If dtr.HasRows Then
                        While dtr.Read
                            ' GetInt32 needs cdtax to be an integer column; its value becomes the
                            ' code text passed to updtax.
                            strpass = dtr.GetInt32(0)
                        End While
                        cn.Close()
                        pos = updtax(strpass)
                        If pos Then
                            MsgBox("Record Successfully Updated !!", , MsgTitle)
                            ' Only a successful save resets the form; on failure the entered data
                            ' stays for correction.
                            newdata()
                        End If
                    Else
                        cn.Close()
                        pos = instax()
                        If pos Then
                            MsgBox("Record Successfully Inserted !!", , MsgTitle)
                            newdata()
                        End If
                    End If
                Else
                    MsgBox("Insert Name(Eng)", , MsgTitle)
                End If
            End If
        End Sub
        '****************************************************
        Private Sub txtaliase_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtaliase.KeyPress
            ' Enter in the alias moves straight into the rate grid at row 1, column 1.
            If Asc(e.KeyChar) = 13 Then
                msf.Focus() : msf.Row = 1 : msf.Col = 1
                Call SetTextBox()
            End If
        End Sub
        Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
            GropboxRePaint(Panel2)
        End Sub

        Private Sub Frm105_TaxMater_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
            FormRePaint(Me)
        End Sub

        Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
            ' newdata clears the name, so TextChanged disables save; it is then re-enabled from
            ' the Add right alone.
            Call newdata()
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        End Sub

        Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
            ' Save is allowed by the Add right in insert mode and by the Edit right otherwise.
            If lblmode.Text.ToUpper = "INSERT MODE" Then
                btnsave1.Enabled = IIf(URights.Add = 0, False, True)
            Else
                btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
            End If
            ' Without the right the form is reset to a new record; clearing the name leaves save
            ' disabled, so the second test ends the click.
            If btnsave1.Enabled = False Then
                Call newdata()
            End If
            If btnsave1.Enabled = False Then
                Exit Sub
            End If
            Call savedata()
        End Sub

        Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
            Me.Close()
        End Sub

        Private Sub PanBtn_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanBtn.Paint
            Call GropboxRePaint(PanBtn)
        End Sub

        Private Sub dgtaxlist_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgtaxlist.CellContentClick

        End Sub
    End Class
End Namespace
