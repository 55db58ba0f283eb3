' Keeps a per-module month-end record in table TrnMonEnd, where each row holds a module name, a
' month date and a YES/NO status saying whether that month is closed. On load the module list is
' filled and its first item is selected, which raises TextChanged; that handler builds the
' filtered adapter da and calls fillGrid. The save button reads every row for the chosen module,
' and if one falls in the picker's month and year it updates the status of all such rows;
' otherwise it inserts a new row under the entry code in txtcode and then fetches the next code.
' The shared connection cn is closed before and after each command, so no open connection is
' carried between handlers.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Public Class Frm_MonthEnd
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    ''' <summary>
    ''' The one DataSet behind the grid; fillGrid resets it before every fill, so it only ever holds
    ''' the rows of the module currently selected.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Rebuilt by both module combo handlers with that module as its filter. fillGrid uses it as it
    ''' stands, so it must be assigned before fillGrid is first called.
    ''' </summary>
    Dim da As SqlDataAdapter

    Public Sub New()
        InitializeComponent()
        frmset(Me)
    End Sub

    Private Sub savedata()
        Dim str As String
        Dim status As Integer

        ' VB6.Format parses the picker text as a date and renders it with an abbreviated month
        ' name, e.g. 5 March 2024 becomes "05/Mar/2024".
        Dim a As String = VB6.Format(dtpmonyear.Text, "dd/mmm/yyyy")

        ' The mode label picks between updating the row named by txtcode and inserting a new one;
        ' cleartextbox sets it back to "Insert Mode".
        If lblmode.Text = "Edit Mode" Then
            sql = "Update TrnMonEnd set modulenm=@modulenm,monyear=@monyear,status=@status,remark=@remark" & _
                " where Entrycode=@entrycode"

            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@modulenm", cmbmodule.Text)
            cmd.Parameters.AddWithValue("@monyear", a)
            cmd.Parameters.AddWithValue("@status", cmbstatus.Text)
            cmd.Parameters.AddWithValue("@remark", txtremark.Text)
            cmd.Parameters.AddWithValue("@entrycode", txtcode.Text)
            cn.Open()
            status = cmd.ExecuteNonQuery
            ' ExecuteNonQuery returns the number of rows affected, so 0 means no row with that
            ' EntryCode existed, and the form is then left unchanged.
            If status > 0 Then
                MsgBox("Record Is Successfully Updated !! ", MsgBoxStyle.OkOnly, MsgTitle)
                cleartextbox()
            Else
                MsgBox("Record Is Not Updated !! ", MsgBoxStyle.OkOnly, MsgTitle)
            End If
            cn.Close()
        Else
            sql = "insert into TrnMonEnd(EntryCode,Modulenm,Monyear,Status,Remark,Cduser,Host) " & _
                  "Values(@entrycode,@modulenm,@monyear,@status,@remark,@cduser,@host)"

            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@entrycode", txtcode.Text)
            cmd.Parameters.AddWithValue("@modulenm", cmbmodule.Text)
            cmd.Parameters.AddWithValue("@monyear", a)
            cmd.Parameters.AddWithValue("@status", cmbstatus.Text)
            cmd.Parameters.AddWithValue("@remark", txtremark.Text)
            ' The user code and host fields are written only on insert; an update leaves whatever
            ' values the row already had.
            cmd.Parameters.AddWithValue("@cduser", Convert.ToString(UserCode))
            cmd.Parameters.AddWithValue("@host", Convert.ToString(host1))
            cn.Open()
            status = cmd.ExecuteNonQuery
            If status > 0 Then
                MsgBox("Record Is Successfully Inserted !! ", MsgBoxStyle.OkOnly, MsgTitle)
                cleartextbox()
            Else
                MsgBox("Record Is Not Inserted !! ", MsgBoxStyle.OkOnly, MsgTitle)
            End If

            cn.Close()
        End If
    End Sub

        ''' <summary>
        ''' Puts the form back into insert mode for a new entry: it takes the next free code,
        ''' selects the first module and status, sets the picker to the server date and refreshes
        ''' the grid through the current adapter.
        ''' </summary>
        Private Sub cleartextbox()
            txtcode.Text = Convert.ToString(getcode())
            ' Items(0) throws when the list is empty, so both combos must already hold at least
            ' one item.
            cmbmodule.Text = cmbmodule.Items(0).ToString()
            cmbstatus.Text = cmbstatus.Items(0).ToString()
            txtremark.Text = ""
            dtpmonyear.Value = CDate(ServerDateTime)
            lblmode.Text = "Insert Mode"
            fillGrid()
        End Sub
        Private Sub MonthEnd_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
            Call CenterForm(Me)
            Me.dgvmonyearstatus.BackgroundColor = lbox
            Me.BackColor = bkgcolor
            lblmode.BackColor = lbltitle.BackColor
            Call condb()
            Call ServerDate()
            ' Each item's text is what gets stored in modulenm and used as the grid and save
            ' filter, so renaming an item leaves it unmatched with rows saved under the old text.
            ' The first item is the default selection.
            With cmbmodule.Items
                .Add("Indent")
                .Add("Approve Indent")
                .Add("Purchase Order")
                .Add("Approve PO")
                .Add("MIN")
                .Add("Intimation")
                .Add("Inspection Clearance")
                .Add("GRN")
                .Add("GRN Encloser")
                .Add("Issue")
                .Add("Issue Return")
                .Add("Gate Pass")
                .Add("Payment/Receipt")
                .Add("Sale")
                .Add("Scrap Material Return")
                .Add("F.G.Manufacture Entry")
                .Add("F.G.Inward Entry")
                .Add("Equipment Entry")
                .Add("Machine Entry")
                .Add("Parts Entry")
                .Add("Dispatch Machine")
                .Add("Physical Dispatch Machine")

            End With
            ' Changing the text from empty to "Indent" raises TextChanged, which creates da and
            ' loads the grid for this module.
            cmbmodule.Text = cmbmodule.Items(0).ToString()
            cmbstatus.Text = cmbstatus.Items(0).ToString()
            txtcode.Text = Convert.ToString(getcode())
        End Sub

        ''' <summary>
        ''' Enter moves the focus through the fields in a fixed order: code, module, month, status,
        ''' then remark. Asc of the carriage return is 13, which equals Keys.Enter.
        ''' </summary>
        Private Sub txtcode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtcode.KeyPress
            If Asc(e.KeyChar) = Keys.Enter Then cmbmodule.Focus()
        End Sub

        Private Sub cmbmodule_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbmodule.KeyPress
            If Asc(e.KeyChar) = Keys.Enter Then dtpmonyear.Focus()
        End Sub

        Private Sub dtpmonyear_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpmonyear.KeyPress
            If Asc(e.KeyChar) = Keys.Enter Then cmbstatus.Focus()
        End Sub

        Private Sub cmbstatus_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbstatus.KeyPress
            If Asc(e.KeyChar) = Keys.Enter Then txtremark.Focus()
        End Sub

        Private Sub txtremark_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtremark.KeyPress
            If Asc(e.KeyChar) = Keys.Enter Then
            End If
        End Sub
        Sub fillGrid()
            ' Reset drops the earlier table along with its renamed columns, so each fill starts
            ' again from the three selected columns.
            ds.Reset()
            cn.Close()
            cn.Open()
            da.Fill(ds, "TrnMonEnd")
            ds.Tables(0).Columns(0).ColumnName = "EntryCode"
            ds.Tables(0).Columns(1).ColumnName = "MonYear"
            ds.Tables(0).Columns(2).ColumnName = "Status"
            dgvmonyearstatus.DataSource = (ds.Tables(0))
            ' Column 0 is EntryCode; it stays hidden but is still there for the double-click
            ' handler to read.
            dgvmonyearstatus.Columns(0).Visible = False
            dgvmonyearstatus.Columns(0).Width = dgvmonyearstatus.Columns(0).MinimumWidth
            dgvmonyearstatus.Columns(1).Width = 175
            dgvmonyearstatus.Columns(2).Width = 90
            cn.Close()
        End Sub

        ''' <summary>
        ''' Works out the next entry code as the highest EntryCode plus one, e.g. 157 gives 158. On
        ''' an empty table ExecuteScalar returns Nothing, which Convert.ToString turns into "", and
        ''' the numbering then starts at 101.
        ''' </summary>
        Private Function getcode() As Integer
            Dim str As String
            Dim j As String
            cmd = New SqlCommand("select TOP 1 EntryCode as maxcd from TrnMonEnd order by EntryCode desc", cn)
            ' Closing first means Open does not fail if an earlier handler left the connection
            ' open.
            cn.Close()
            cn.Open()
            j = Convert.ToString(cmd.ExecuteScalar)
            If j.ToString() = "" Then
                str = "101"
            Else
                str = Convert.ToString(CDbl(j) + 1)
            End If
            cn.Close()
            Return Convert.ToInt32(str)
        End Function
        ''' <summary>
        ''' Runs when an item is picked from the list and filters by SelectedItem; the TextChanged
        ''' handler below filters by the typed text instead. The save button calls this one directly
        ''' to refresh the grid.
        ''' </summary>
        Private Sub cmbmodule_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbmodule.SelectedIndexChanged
            da = New SqlDataAdapter("select EntryCode,MonYear,Status from TrnMonEnd where modulenm=@modulenm order by EntryCode", cn)
            da.SelectCommand.Parameters.AddWithValue("@modulenm", Convert.ToString(cmbmodule.SelectedItem))
            fillGrid()
        End Sub

        Private Sub cmbmodule_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbmodule.TextChanged
            da = New SqlDataAdapter("select EntryCode,MonYear,Status from TrnMonEnd where modulenm=@modulenm order by EntryCode", cn)
            da.SelectCommand.Parameters.AddWithValue("@modulenm", cmbmodule.Text)
            fillGrid()
        End Sub

        Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            cleartextbox()
        End Sub

        ''' <summary>
        ''' Switches the form to edit mode and reads the hidden EntryCode from the current row; the
        ''' row index goes through a string and Int16 before it is used as the Rows index.
        ''' </summary>
        Private Sub dgvmonyearstatus_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvmonyearstatus.MouseDoubleClick
            lblmode.Text = "Edit Mode"
            Dim str As String
            Dim no As Integer
            str = dgvmonyearstatus.CurrentRow.Index
            str = Convert.ToString(Convert.ToInt16(str))
            no = dgvmonyearstatus.Rows(str).Cells(0).Value
            ' For an Integer, Nothing is the same as 0, so this test is true when the cell's code
            ' is 0.
            If no = Nothing Then
            Else
            End If
        End Sub

        ''' <summary>
        ''' Loads one TrnMonEnd row into the entry controls by its EntryCode; if no row matches, the
        ''' controls keep their values.
        ''' </summary>
        Private Sub FillBuildData(ByVal no As Integer)
            Dim str As String
            Dim vrbl As Boolean
            str = Convert.ToString(no)

            sql = "select entrycode,modulenm,monyear,status,remark from trnmonend where entrycode='" + str + "'"

            cmd = New SqlCommand(sql, cn)
            cn.Close()
            cn.Open()

            dr = cmd.ExecuteReader()

            vrbl = dr.Read()

            If vrbl = True Then
                txtcode.Text = Convert.ToString(no)

                ' A column is copied only when it is not DBNull and not a single space; otherwise
                ' the control keeps its current value.
                vrbl = (Convert.ToString(dr.GetValue(1))) <> " " And Not dr.IsDBNull(1)
                If vrbl = True Then cmbmodule.Text = dr.GetString(1)
                vrbl = (Convert.ToString(dr.GetValue(2))) <> " " And Not dr.IsDBNull(2)
                ' The picker is given the stored date as day/month/year text.
                If vrbl = True Then dtpmonyear.Text = Format(dr.GetDateTime(2), "dd/MM/yyyy").ToString()
                vrbl = (Convert.ToString(dr.GetValue(3))) <> " " And Not dr.IsDBNull(3)
                If vrbl = True Then cmbstatus.Text = dr.GetString(3)
                vrbl = (Convert.ToString(dr.GetValue(4))) <> " " And Not dr.IsDBNull(4)
                If vrbl = True Then txtremark.Text = dr.GetString(4)
            End If
            cn.Close()
        End Sub

        Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
            Me.Close()
        End Sub

        Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        Dim modulenm As String
        Dim monyear As String
        Dim status As String
        Dim mondate As String
        Dim sql As String

        Dim a As String = VB6.Format(ServerDateTime, "dd-mmm-yyyy hh:mm:ss")
        Dim str As String

        ' Fetches every row for the module and checks their dates here, because the month and year
        ' are compared in code and not in this query.
        sql = "select modulenm,monyear,status from trnmonend where modulenm=@modulenm "
        Dim monthRows As New DataTable
        Using selda As New SqlDataAdapter(sql, cn)
            selda.SelectCommand.Parameters.AddWithValue("@modulenm", cmbmodule.Text)
            selda.Fill(monthRows)
        End Using

        If monthRows.Rows.Count > 0 Then
            For Each row As DataRow In monthRows.Rows
                modulenm = UCase(row.Item(0).ToString)
                ' monyear holds the month number as text and y the year, e.g. a stored date of 31
                ' March 2024 gives "3" and "2024", which then match any picker date in March 2024.
                monyear = Convert.ToDateTime(row.Item(1)).Month
                Dim y As String = Convert.ToDateTime(row.Item(1)).Year
                status = UCase(row.Item(2).ToString)
                If modulenm = UCase(cmbmodule.Text) And monyear = Convert.ToDateTime(dtpmonyear.Text).Month And y = Convert.ToDateTime(dtpmonyear.Text).Year Then

                    ' Status must be exactly "YES" or "NO" before anything is written; any other
                    ' text returns the focus to the status combo and stops.
                    If cmbstatus.Text = "NO" Then
                        str = "Are You Sure Want To UnClose This Month"
                    ElseIf cmbstatus.Text = "YES" Then
                        str = "Are You Sure Want To Close This Month"
                    Else
                        cmbstatus.Focus()
                        MsgBox("Please Select YES or No on Status", MsgBoxStyle.Exclamation, devlop)
                        Exit Sub
                    End If

                    If MsgBox(str, MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                        ' Updates every row of this module in that month and year, not only the
                        ' row that matched in the loop.
                        sql = "update trnmonend set status=@status where modulenm=@modulenm and month(monyear)=@mon and year(monyear)=@yr"
                        cmd = New SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@status", cmbstatus.Text)
                        cmd.Parameters.AddWithValue("@modulenm", cmbmodule.Text)
                        cmd.Parameters.AddWithValue("@mon", Convert.ToInt32(monyear))
                        cmd.Parameters.AddWithValue("@yr", Convert.ToInt32(y))
                        cn.Close()
                        cn.Open()
                        cmd.ExecuteNonQuery()
                        cn.Close()
                        Call cmbmodule_SelectedIndexChanged(sender, e)
                        If cmbstatus.Text = "NO" Then
                            MsgBox("Month UnClose Successfull", MsgBoxStyle.Information, devlop)
                        ElseIf cmbstatus.Text = "YES" Then
                            MsgBox("Month Close Successfull", MsgBoxStyle.Information, devlop)
                        End If
                    Else
                        Exit Sub
                    End If
                    ' Leaving here after a match, whether it was confirmed or not, keeps the
                    ' insert path below from adding a second row for the same month.
                    Exit Sub
                End If

            Next
        End If
        ' Only reached when no row for this module falls in the picker's month and year, so a new
        ' month row is added.
        mondate = dtpmonyear.Text
        If cmbstatus.Text = "NO" Then
            str = "Do You Want to Add UnClose Month"
        ElseIf cmbstatus.Text = "YES" Then
            str = "Do You Want to Close New Month"
        Else
            cmbstatus.Focus()
            MsgBox("Please Select YES or No on Status", MsgBoxStyle.Exclamation, devlop)
            Exit Sub
        End If
        If MsgBox(str, MsgBoxStyle.YesNo, devlop) = MsgBoxResult.Yes Then
            sql = "insert into trnmonend (Entrycode,Modulenm,MonYear,status,remark,cduser,host) values (@entrycode,@modulenm,@monyear,@status,@remark,@cduser,@host)"
            cmd = New SqlCommand(sql, cn)
            ' Convert.ToInt32 throws when txtcode does not hold a whole number.
            cmd.Parameters.AddWithValue("@entrycode", Convert.ToInt32(txtcode.Text))
            cmd.Parameters.AddWithValue("@modulenm", cmbmodule.Text)
            ' The month is stored as year-first date text built from the picker text.
            cmd.Parameters.AddWithValue("@monyear", VB6.Format(mondate, "yyyy/mm/DD"))
            cmd.Parameters.AddWithValue("@status", cmbstatus.Text)
            cmd.Parameters.AddWithValue("@remark", txtremark.Text)
            cmd.Parameters.AddWithValue("@cduser", Convert.ToString(UserCode))
            cmd.Parameters.AddWithValue("@host", Convert.ToString(host1))
            cn.Close()
            cn.Open()
            cmd.ExecuteNonQuery()
            cn.Close()
            ' The code shown is advanced right after the insert, so the next save does not reuse
            ' the entry code that was just written.
            txtcode.Text = Convert.ToString(getcode())
            Call cmbmodule_SelectedIndexChanged(sender, e)
            If cmbstatus.Text = "NO" Then
                MsgBox("Month UnClose Successfull", MsgBoxStyle.Information, devlop)
            ElseIf cmbstatus.Text = "YES" Then
                MsgBox("Month Close Successfull", MsgBoxStyle.Information, devlop)
            End If
        End If
    End Sub

    ''' <summary>
    ''' On each paint these handlers pass the panel or form to shared redraw helpers.
    ''' </summary>
    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        Call GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel8_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint
        Call GropboxRePaint(Panel8)
    End Sub

    Private Sub Frm_MonthEnd_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Call FormRePaint(Me)
    End Sub
End Class
End Namespace
