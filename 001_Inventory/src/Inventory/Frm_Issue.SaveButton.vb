' Validates an issue entry form and then inserts or updates it. The save handler runs its checks
' in a fixed order: closed month, issue head and department, budget, account period, machine
' status, user rights, header fields, slip number, grid rows, cost heads, master-data lookups and
' date order. It stops at the first failure with a message and focus on the offending control.
' Only then does it reserve an entry number through a tempdb procedure and insert, or update when
' no return entry references the issue. All methods share the form-level connection cn, command
' cmd and reader dr, and each step closes and reopens cn before use.
Imports System.Data.SqlClient
Imports System.Math
Namespace Inventory
Partial Public Class Frm_Issue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every check below is a guard clause that exits the Sub on failure, so nothing is written to
    ''' the database until every earlier step has passed.
    ''' </summary>
    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        ' A closed month blocks the save before any other check runs. An empty date is left to
        ' the date check below.
        If mktissuedt.Text.Trim <> "/  /" AndAlso ChkMonthEnd("Issue", mktissuedt.Text) = True Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
            Exit Sub
        ElseIf CmbIssHd.Visible = True AndAlso CmbIssHd.Text = "" Then
            MsgBox("Please Select Issue Head", MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly, MsgTitle)
            CmbIssHd.Focus()
            Exit Sub
        End If
        If cmbtype.Text = "Department" Then
            If griddepart.TextBox1.Text = "" Then
                MsgBox("Please Enter The Department", MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly, MsgTitle)
                griddepart.TextBox1.Focus()
                Exit Sub
            End If
        End If


        ' The total is cumulative and is checked after every row, so the first row at which the
        ' running total fails the budget is the one that gets focus. For example, with 100 and 50
        ' in column 15, ChkBud sees 100 and then 150. This loop runs to Rows - 1, while the later
        ' row loops stop at Rows - 2.
        Dim SumIss_Qty As Double = 0
        For cnt As Integer = 1 To MSF1.Rows - 1
            If IsDBNull(MSF1.get_TextMatrix(cnt, 15)) = False And MSF1.get_TextMatrix(cnt, 15) <> "" Then
                SumIss_Qty = SumIss_Qty + CDbl(MSF1.get_TextMatrix(cnt, 15))
            End If
            If SumIss_Qty > 0 Then
                If Budget001 = 1 AndAlso mktissuedt.Text.Trim <> "/  /" Then
                    ChkBud_Val = ChkBud(SumIss_Qty)
                    ' Any positive result from ChkBud stops the save and moves focus to column 11
                    ' of the current row, but only the value 1 shows a message.
                    If ChkBud_Val > 0 Then
                        If ChkBud_Val = 1 Then
                            MsgBox("You can not enter Total Amount more then that Department of Issue Budget", MsgBoxStyle.Critical)
                        End If
                        MSF1.Row = cnt
                        MSF1.Col = 11
                        Call SetTextBox2()
                        Exit Sub
                    End If

                End If
            End If
        Next

        ' An empty date is replaced by stdate so that the period check passes here; the missing
        ' date is reported later in the required-field checks.
        Dim stdt As Date = If(mktissuedt.Text.Trim = "/  /", stdate, CDate(mktissuedt.Text))
        If stdt < stdate Then
            MsgBox("Issue Date is Out of Account Period", MsgBoxStyle.Information, MsgTitle)
            If mktissuedt.Enabled = True Then
                mktissuedt.Focus()
            Else
                txtslipno.Focus()
            End If

            Exit Sub
        ElseIf stdt > enddate Then
            MsgBox("Issue Date is Out of Account Period", MsgBoxStyle.Information, MsgTitle)
            If mktissuedt.Enabled = True Then
                mktissuedt.Focus()
            Else
                txtslipno.Focus()
            End If

            Exit Sub
        ElseIf cmbtype.Text = "Machine" Then
            ' The machine id must match Series, a hyphen and the trimmed DocNo of a current record
            ' with no end date in this branch. For example, Series M with DocNo 12 gives M-12.
            sql = "SELECT Series + '-' + LTRIM(STR(DocNo)) AS EQPNo FROM TrnEQP WHERE (Series + '-' + LTRIM(STR(DocNo)) = @MachineId) AND (Branchno = @Branchno) AND (EndDt IS NULL) AND (IsEditDel = 'C') AND (Series IS NOT NULL)"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@MachineId", gridtxtmachineid.TextBox1.Text)
            cmd.Parameters.AddWithValue("@Branchno", branchno.ToString)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = True Then
            Else
                MsgBox("This Machine End Date has Already Entered", MsgBoxStyle.Information, MsgTitle)
                gridtxtmachineid.TextBox1.Focus()
                Exit Sub
            End If
        End If
        ' Save permission is recomputed from the user's rights on every click: Add rights in
        ' insert mode and Edit rights otherwise. Without them the form is cleared and the save
        ' stops.
        If lblmode.Text.ToUpper = "INSERT MODE" Then
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        Else
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        End If
        If btnsave1.Enabled = False Then clear()
        If btnsave1.Enabled = False Then Exit Sub

        If gridtxtissueseries.TextBox1.Text = "" Then
            MsgBox("Please Enter The Issue Series", MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly, MsgTitle)
            gridtxtissueseries.TextBox1.Focus()
            Exit Sub
        ElseIf txtissueno.Text = "" Then
            MsgBox("Please Enter The Issue No.", MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly, MsgTitle)
            txtissueno.Focus()
            Exit Sub
        ElseIf mktissuedt.Text.Trim = "/  /" Then
            MsgBox("Please Enter The Issue Date", MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly, MsgTitle)
            If mktissuedt.Enabled = True Then
                mktissuedt.Focus()
            Else
                txtslipno.Focus()
            End If
            Exit Sub

        ElseIf mktissuedt.Text.Trim <> "/  /" Then
            ' The year part is compared as a string, and for four-digit years this ordering
            ' matches the numeric one. So "1945" is rejected and "1946" passes.
            Dim iso() As String = mktissuedt.Text.Split("/")
            If iso(2) <= "1945" Then
                MsgBox("Enter the Year After 1945", MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly, MsgTitle)
                If mktissuedt.Enabled = True Then
                    mktissuedt.Focus()
                Else
                    txtslipno.Focus()
                End If
                Exit Sub
            End If

        End If
        If cmbtype.Text = "Machine" Then
            If gridtxtmachineid.TextBox1.Text = "" Then
                MsgBox("Please Enter The Machine Id", MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly, MsgTitle)
                gridtxtmachineid.TextBox1.Focus()
                Exit Sub

            Else
                ' fillpackinglistitem leaves its result in the form-level flag f. When f is 1
                ' after the call, the save stops with the button left enabled.
                fillpackinglistitem(gridtxtmachineid.TextBox1.Text)
                If f = 1 Then
                    btnsave1.Enabled = True
                    Exit Sub
                End If
            End If
        End If
        If lblmode.Text = "INSERT MODE" Then
            If txtslipno.Text = "" Then
                MsgBox("Please Enter The Slip No.", MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly, MsgTitle)
                txtslipno.Focus()
                Exit Sub
            Else

                ' Only insert mode checks the slip number against current (IsEditDel = 'C')
                ' issues. Edit mode only requires the slip number to be present.
                sql = "select slipNo from TrnIssue where slipno=@SlipNo And IsEditDel='C'"
                cn.Close()

                cn.Open()
                cmd = New SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@SlipNo", txtslipno.Text)
                dr = cmd.ExecuteReader
                If dr.Read = True Then
                    MsgBox("Slip No Is Duplicate, So Please Enter The New Slip No", MsgBoxStyle.Information, MsgTitle)
                    cn.Close()
                    txtslipno.Focus()
                    Exit Sub
                End If

            End If
        Else
            If txtslipno.Text = "" Then
                MsgBox("Please Enter The Slip No.", MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly, MsgTitle)
                txtslipno.Focus()
                Exit Sub
            End If
        End If

        If gridtxtissueby.TextBox1.Text = "" Then
            MsgBox("Please Enter The Issue By", MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly, MsgTitle)
            gridtxtissueby.TextBox1.Focus()
            Exit Sub

        ElseIf rbdtnitemcode.Checked = True Then
            ' Data rows run from 1 to Rows - 2, so two or fewer rows means no item line has been
            ' entered.
            If MSF1.Rows <= 2 Then
                MsgBox("Please Enter The Item Code", MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly, MsgTitle)
                MSF1.Col = 2
                MSF1.Row = 1
                SetGridTextBox1()
                Exit Sub
            End If
        End If
        If rbdtnitemnm.Checked = True Then
            If MSF1.Rows <= 2 Then
                MsgBox("Please Enter The Item Name", MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly, MsgTitle)
                MSF1.Col = 4
                MSF1.Row = 1
                SetGridTextBox2()
                Exit Sub
            End If
        End If
        Dim i As Integer
        Dim s As Integer
        Dim qty0 As Integer
        qty0 = MSF1.Rows - 2
        s = 0
        ' If no row qualifies, the loop leaves i at qty0 + 1, and v is set from that below. For
        ' example, with Rows = 5, qty0 is 3, i ends at 4 and v becomes 5.
        For i = 1 To qty0
            ' One row with a value of zero or more in column 11 is enough to pass; a blank cell does not count.
            If MSF1.get_TextMatrix(i, 11).Trim <> "" AndAlso Val(MSF1.get_TextMatrix(i, 11)) >= 0 Then
                s = 1
                Exit For
            End If
        Next i

        If s = 0 Then
            MsgBox("Please Enter The Issue Qty.", MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly, MsgTitle)
            MSF1.Visible = True
            MSF1.Col = 11
            MSF1.Row = 1
            If panelsearch.Visible = False Then g = 1
            v = i + 1
            SetTextBox2()
            Exit Sub
        End If


        Dim ss_qty As Integer
        Dim rowNo As Integer
        ss_qty = MSF1.Rows - 2
        For rowNo = 1 To ss_qty
            ' Every data row needs a cost head. The first blank row gets focus, with v set to the
            ' row number plus one.
            If MSF1.get_TextMatrix(rowNo, 13) = "" Or MSF1.get_TextMatrix(rowNo, 13) = "" Then
                MsgBox("Please Enter The Cost Head", MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly, MsgTitle)
                MSF1.Col = 13
                MSF1.Row = rowNo
                If panelsearch.Visible = False Then g = 1
                v = rowNo + 1
                SetGridTextBox3()
                Exit Sub
            End If
        Next rowNo
        Dim str1 As String
        Dim ds2 As DataSet
        Dim dta2 As SqlDataAdapter
        Dim ItemSts As String
        Dim Item As String
        Dim Chk_Item As Integer
        ' When this setting is 1 and the issue is for a department, the code walks every active,
        ' approved finished-goods item that appears in MstFGIL. It compares each component's
        ' ItemNmE (reader column 1) with the item names in grid column 4, and any match jumps
        ' straight to label A.
        str1 = Get_Property("No_Iss_MC_Item_Dept", "Issue", "0")
        Chk_Item = 0
        ds2 = New DataSet
        dta2 = New SqlDataAdapter
        If cmbtype.Text = "Department" Then
            If str1 = 1 Then
                sql = "SELECT Distinct MstItm.ItemNo, MstItm.ItemNmE, MstItm.CdItem" _
                       & " FROM MstFGIL INNER JOIN MstItm ON MstFGIL.FGICode = MstItm.CdItem" _
                & " WHERE MstItm.Data = 'ITM' AND " _
                 & " MstItm.ItCate = 'FINISH GOODS' and MstItm.ChkActInact=0" _
                  & " and MstItm.Approve='1'" _
                 & " ORDER BY MstItm.ItemNo, MstItm.ItemNmE"
                dta2 = New SqlDataAdapter(sql, cn)
                cn.Close()
                cn.Open()
                dta2.Fill(ds2, "MstFGIL")
                For cBi As Integer = 0 To ds2.Tables(0).Rows.Count - 1
                    ItemSts = NullStr(ds2.Tables(0).Rows(cBi).Item("cditem"))
                    sql = "SELECT MstItm.ItemNo, MstItm.ItemNmE, MstItm.CdItem" _
                     & " FROM MstGen INNER JOIN MstItm ON MstGen.MstID = MstItm.PurchaseUnit INNER JOIN MstFGIL ON MstItm.CdItem = MstFGIL.CdItem" _
                    & " WHERE MstGen.MstName = 'UNIT' AND" _
                     & " MstFGIL.FGICode=@FGICode" _
                     & " ORDER BY MstFGIL.AutoNo"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@FGICode", ItemSts.ToString)
                    dr = cmd.ExecuteReader
                    Do While dr.Read
                        Item = dr.Item(1).ToString
                        For i = 1 To MSF1.Rows - 2
                            If Item = MSF1.get_TextMatrix(i, 4) Then
                                Chk_Item = 1
                                GoTo A
                            End If
                        Next
                    Loop
                    dr.Close()
                Next
            End If
        End If
' A machine item found in a department issue clears the whole form, restores the save button from
' Add rights and reloads the issue heads, so the user starts over.
A:      If Chk_Item = 1 Then
            MsgBox("You can not Issue item used in Machine", , )
            Call clear()
            gridtxtentno.Visible = False
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)
            cn.Close()
            Call FillCmbIssHd()
            Exit Sub
        End If

        Dim r As Integer
        Dim q As Integer

        Dim u_id As Integer
        q = MSF1.Rows - 2
        ' chkname and the insert depend only on the machine id text, not on the row. A cost head
        ' named after the machine is therefore created at most once, and later iterations skip the
        ' insert. Each row's column 13 must still name an existing COST HEAD.
        For r = 1 To q
            If chkname() <= 0 Then
                u_id = getid()
                cmd = New SqlCommand("insert into MstGen(MstID,Name,MstName)" _
                                   & " values(@MstID,@Name,'COST HEAD')", cn)
                cmd.Parameters.AddWithValue("@MstID", Convert.ToString(u_id))
                cmd.Parameters.AddWithValue("@Name", gridtxtmachineid.TextBox1.Text)
                cn.Close()
                cn.Open()
                cmd.ExecuteNonQuery()
                cn.Close()
            End If
            cmd = New SqlCommand("select name from mstgen where name= @Name and mstname='COST HEAD'", cn)
            cmd.Parameters.AddWithValue("@Name", MSF1.get_TextMatrix(r, 13))
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = False Then
                MsgBox("Please Enter The Valid Cost Head", MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly, MsgTitle)
                MSF1.Col = 13
                MSF1.Row = r
                If panelsearch.Visible = False Then g = 1
                v = r + 1
                SetGridTextBox3()
                cn.Close()
                Exit Sub
            Else
                cn.Close()
            End If
        Next r

        If cmbtype.Text = "Department" Then
            ' The department must exist under DEPARTMENT in MstGen, and the name NONE is rejected
            ' even if it is stored there.
            cmd = New SqlCommand("select name from mstgen where name = @Name and mstname='DEPARTMENT' and name<>'NONE'", cn)
            cmd.Parameters.AddWithValue("@Name", griddepart.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = False Then
                MsgBox("Please Enter The Valid Department Name", , )
                griddepart.TextBox1.Focus()
                cn.Close()
                Exit Sub
            Else
                cn.Close()
            End If
        End If

        ' Issue By and Issue To are each checked separately for an exact employee name match in
        ' MstEmp.
        cmd = New SqlCommand("select empnm from MstEmp where empnm = @EmpNm", cn)
        cmd.Parameters.AddWithValue("@EmpNm", gridtxtissueby.TextBox1.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read = False Then
            MsgBox("Please Enter The Valid Name Of Issue By", MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly, MsgTitle)
            gridtxtissueby.TextBox1.Focus()
            cn.Close()
            Exit Sub
        Else
            cn.Close()
        End If
        cmd = New SqlCommand("select empnm from MstEmp where empnm = @EmpNm", cn)
        cmd.Parameters.AddWithValue("@EmpNm", gridtxtissueto.TextBox1.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read = False Then
            MsgBox("Please Enter The Valid Name Of Issue To", MsgBoxStyle.OkOnly + MsgBoxStyle.OkOnly, MsgTitle)
            gridtxtissueto.TextBox1.Focus()
            cn.Close()
            Exit Sub
        Else
            cn.Close()
        End If
        ' issu_date_check reports through datestate. The values 2, 0 and any negative value let
        ' the save continue, while any other positive value stops it with lastdate shown in the
        ' message.
        issu_date_check()
        If datestate = 2 Then
        Else
            If datestate = 0 Then
            ElseIf datestate < 0 Then
            Else
                If mktissuedt.Enabled = True Then
                    mktissuedt.Focus()
                Else
                    txtslipno.Focus()
                End If

                MsgBox("Enter Date is Less Than '" & lastdate & "' Issue Date, So Please Enter Correct Date", MsgBoxStyle.Information, MsgTitle)
                Exit Sub
            End If
        End If

        If lblmode.Text = "INSERT MODE" Then

            If MsgBox("Are You Sure Want To Insert The Data", MsgBoxStyle.YesNo, MsgTitle) = vbYes Then

                ' The series and issue number are checked again per branch, immediately before
                ' inserting, against current records.
                cmd = New SqlCommand("select CdIssueNo from TrnIssue where Series=@Series and CdIssueNo=@CdIssueNo and TrnIssue.IsEditdel='C' and TrnIssue.Branchno=@Branchno", cn)
                cmd.Parameters.AddWithValue("@Series", gridtxtissueseries.TextBox1.Text)
                cmd.Parameters.AddWithValue("@CdIssueNo", txtissueno.Text)
                cmd.Parameters.AddWithValue("@Branchno", branchno)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read = True Then
                    MsgBox("CdIssue No. Is Already Stored of " & gridtxtissueseries.TextBox1.Text & " Series", MsgBoxStyle.OkOnly, )
                    txtissueno.Focus()
                    cn.Close()
                    Exit Sub
                Else

                    ' io_count limits the number-reservation loop to three attempts in all. A
                    ' mismatch takes io_count to 1, then 2, retrying each time, and the third
                    ' mismatch makes it 3 and stops with a message.
                    Dim io_count = 0
gogo_ent3:
                    ' codegenerate and fillseries refresh txtcode before each attempt, so every
                    ' retry submits a freshly generated code to the procedure.
                    codegenerate()
                    fillseries()
                    ' cmd is reused from the duplicate check, so its parameters are cleared before
                    ' the procedure's own are added.
                    sql = "use tempdb " & vbCrLf & " exec NEw_entno 'issue',@Code,@DbName "
                    cmd.CommandText = sql
                    cmd.Connection = cn
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@Code", txtcode.Text)
                    cmd.Parameters.AddWithValue("@DbName", DbName)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    ' If the procedure returns no row, neither the insert nor the retry happens,
                    ' and control falls through to closing the connection.
                    If dr.Read = True Then
                        ' The insert runs only when the procedure hands back the same code that
                        ' was submitted. Afterwards this host's reservation row for the database
                        ' and the type issue is removed.
                        If dr(0) = txtcode.Text Then
                            Call insertproc()
                            ' The table is named with its full tempdb.dbo prefix, so the delete
                            ' targets tempdb whichever database the connection is using.
                            sql = "delete from tempdb.dbo.ins_Entno_Dup_Cheking where db=@DbName and typ='issue' and host=host_name()"
                            cmd.CommandText = sql
                            cmd.Connection = cn
                            cmd.Parameters.Clear()
                            cmd.Parameters.AddWithValue("@DbName", DbName)
                            cn.Close()
                            cn.Open()
                            cmd.ExecuteNonQuery()
                        Else
                            io_count += 1
                            If io_count < 3 Then GoTo gogo_ent3
                            MsgBox("Please try after sometime", , )
                            Exit Sub
                        End If
                    End If
                End If

                cn.Close()
            End If
        ElseIf lblmode.Text = "EDIT MODE" Then
            If MsgBox("Are You Sure Want To Updated The Data", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                '---CHECK BEFORE UPDATE ISSUE IF RETURN ENTRY ALREADY DONE---
                cmd = New SqlCommand("select IssNo from TrnReturn where IssNo=@IssNo and TrnReturn.iseditdel='C' and TrnReturn.Branch=@Branch", cn)
                ' txtcode holds the issue code matched against TrnReturn.IssNo. The update goes
                ' ahead only when no current return exists for it in this branch.
                cmd.Parameters.AddWithValue("@IssNo", txtcode.Text)
                cmd.Parameters.AddWithValue("@Branch", branchno)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader()
                If dr.Read = True Then
                    MsgBox("You Can't Update Beacause Return Entry Was Done Of Given Issue No.", MsgBoxStyle.OkOnly, MsgTitle)
                    cn.Close()
                    Exit Sub
                Else
                    cn.Close()
                    updateproc()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Counts COST HEAD entries in MstGen whose name equals the machine id text. The save handler
    ''' treats zero as the signal to create one, and this function leaves cn open when it returns.
    ''' </summary>
    Function chkname() As Integer
        cn.Close()
        cn.Open()
        Dim i As Integer
        cmd = New SqlCommand("select count(MstID) from MstGen where Name=@Name and MstName='COST HEAD'", cn)
        cmd.Parameters.AddWithValue("@Name", gridtxtmachineid.TextBox1.Text)
        i = Convert.ToInt32(cmd.ExecuteScalar)


        Return i
    End Function

    ''' <summary>
    ''' Cost head ids for a branch form a block in which MstID divided by 10000 equals the branch.
    ''' The next id is the highest in the block plus one, or the branch digits followed by 0001 when
    ''' the block is empty. For example, branch 3 starts at 30001, and a highest id of 30007 yields
    ''' 30008.
    ''' </summary>
    Function getid() As Integer
        Dim id As String
        cmd = New SqlCommand("select TOP 1 MstID as maxid from MstGen where MstName='COST HEAD' and MstID/10000=@Branch order by MstID desc", cn)
        cmd.Parameters.AddWithValue("@Branch", Convert.ToString(branch))
        cn.Close()
        cn.Open()
        ' A separate reader dr1 is used so that the shared dr is not replaced while the caller may
        ' still rely on it.
        Dim dr1 As SqlDataReader = cmd.ExecuteReader()
        If dr1.Read() = False Then
            id = Convert.ToString(branch) & "0001"
        Else
            id = Convert.ToString(dr1.GetInt32(0) + 1)
        End If
        cn.Close()
        Return Convert.ToInt32(id)
    End Function
    ''' <summary>
    ''' Builds a per-day log file path under the application's IssueLogFiles folder and stores it in
    ''' Issfileloc for other code. The file name is the current date formatted as dd-mm-yy with a
    ''' .txt extension.
    ''' </summary>
    Private Sub LogForIssue()
        Dim fileLocation As String
        fileLocation = "" & Microsoft.VisualBasic.Compatibility.VB6.Format(DateTime.Now.ToString, "dd-mm-yy").ToString & ".txt"
        Issfileloc = String.Concat(Application.StartupPath, "\\IssueLogFiles\", fileLocation, "")
        ' The folder is created on first use so that the append below has a directory to write
        ' into.
        If My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\IssueLogFiles") = False Then
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\IssueLogFiles")
        End If
        ' Appending an empty string creates the file when it is missing and leaves an existing
        ' day's log unchanged.
        If My.Computer.FileSystem.FileExists(String.Concat(Application.StartupPath, "\IssueLogFiles\", fileLocation, "")) = False Then
            System.IO.File.AppendAllText(Issfileloc, "")
        End If
    End Sub
End Class
End Namespace
