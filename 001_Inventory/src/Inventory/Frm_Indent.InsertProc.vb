' Saves an indent and its item lines from this form into TrnIndent and TrnIndentL. It first runs
' lookups on the shared connection cn. On the "Indent" screen it checks the entry and indent
' numbers, then resolves the department and employee names to ids. All writes then run on
' ConCommit inside one transaction. The header is written first as an approved insert, a pending
' insert or an approval update, chosen by appindoff and lbltitle. Each grid row is then inserted
' or updated, and the transaction commits before the form is reset. Any failure rolls back and
' reports, and the commit connection is always closed.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_Indent
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region
    Sub insertproc()
        Dim CloseIndent As String
        Dim DisAmt, TotAmt As Double
        Dim i1, c As Integer
        If lbltitle.Text = "Indent" Then
            ' Only the "Indent" screen runs these checks, because the "Approve Indent" screen
            ' updates a row that already exists.
            cmd1 = New SqlCommand("select EntNo from TrnIndent where EntNo=@EntNo", cn)
            cmd1.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
            ' cn is closed and then reopened, so the lookup starts from a closed connection
            ' whatever earlier code left open.
            cn.Close()
            cn.Open()
            dr = cmd1.ExecuteReader
            If dr.Read Then
                ' An EntNo already present in TrnIndent makes the method call codegenerate before
                ' going on. The connection is closed first, so the open reader no longer holds cn.
                cn.Close()
                codegenerate()
            End If
            cn.Close()
            ' Only rows with IsEditDel='C' count as duplicates, and the match needs the same
            ' series, indent number and branch.
            cmd1 = New SqlCommand("select series,CdIndNo from TrnIndent where IsEditDel='C' and Series=@Series and CdIndNo=@CdIndNo AND Branchno=@Branchno", cn)
            cmd1.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
            cmd1.Parameters.AddWithValue("@CdIndNo", txtindentno.Text)
            cmd1.Parameters.AddWithValue("@Branchno", branchno)
            cn.Open()
            dr = cmd1.ExecuteReader
            If dr.Read Then
                ' Column 1 (CdIndNo) is read with GetInt64, so the column must be a 64-bit integer
                ' or the read throws.
                MsgBox("Indent No. " & dr.GetInt64(1).ToString() & " Of " & dr.GetString(0).ToString & " Is Already Exits", MsgBoxStyle.OkOnly, MsgTitle)
                cn.Close()
                txtindentno.Focus()
                ' The method leaves before any transaction is started, so a duplicate writes
                ' nothing.
                Exit Sub
            End If
            cn.Close()
        End If
        '------------------------------------------------------------------New Condition Added For Close Indent Checkbox

        If lbltitle.Text = "Indent" Then
            ' A new indent always starts open. Only the approval screen takes the close-indent
            ' checkbox into account.
            CloseIndent = "N"
        Else
            If chkcloseindent.Checked = True Then
                CloseIndent = "Y"
            Else
                CloseIndent = "N"
            End If
        End If

        ' Turns the department name in the grid textbox into its mstid from mstgen, matching only
        ' rows whose mstname is DEPARTMENT.
        cmd1 = New SqlCommand("select mstid from mstgen where name=@name and mstname='DEPARTMENT'", cn)
        cmd1.Parameters.AddWithValue("@name", gridtxtdepartment.TextBox1.Text)
        cn.Close()
        cn.Open()
        dr = cmd1.ExecuteReader
        If dr.Read Then
            ' VB's And evaluates both sides. Convert.ToString turns DBNull into an empty string,
            ' so this line cannot throw on a null. When no row matches, depid keeps whatever value
            ' it held before this call.
            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                ' GetInt32 requires mstid to be a 32-bit integer column.
                depid = dr.GetInt32(0)
            Else
                depid = ""
            End If
        End If
        cn.Close()
        ' The employee is looked up by name within the department found above, so the same name in
        ' another department does not match.
        cmd1 = New SqlCommand("select empid from mstemp where empnm=@empnm and depid=@depid", cn)
        cmd1.Parameters.AddWithValue("@empnm", gridtxtindentby.TextBox1.Text)
        ' If(depid, "") sends an empty string when depid is Nothing, because AddWithValue cannot
        ' take a Nothing value.
        cmd1.Parameters.AddWithValue("@depid", If(depid, ""))
        cn.Open()
        dr = cmd1.ExecuteReader
        If dr.Read Then
            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                ' Unlike mstid, empid is read as a 64-bit integer. As with depid, depid1 is left
                ' unchanged when no employee row matches.
                depid1 = dr.GetInt64(0)
            Else
                depid1 = ""
            End If
        End If
        cn.Close()
        ' ConCommit is kept separate from cn and is opened only when closed. The Finally block
        ' closes it again, so this check reopens it on each call.
        If ConCommit.State = ConnectionState.Closed Then
            ConCommit.Open()
        End If
        Trans = ConCommit.BeginTransaction
        Try
            ' A single transaction covers every header and line statement below. Each statement
            ' clears Parameters and replaces CommandText before it runs.
            CmdCommit.Transaction = Trans
            ' With appindoff equal to 1, the indent is stored already approved: Status is 'A' and
            ' the approval fields are filled from the same user, host and employee. No separate
            ' approval step follows.
            If appindoff = 1 Then
                Dim scdt As String
                ' VB6.Format turns the picker text into day, abbreviated month name and four-digit
                ' year. The value is passed as text and SQL Server converts it.
                indentdt = VB6.Format(dtpicker.Text, "dd/mmm/yyyy")
                scdt = VB6.Format(ServerDateTime, "dd-mmm-yyyy hh:mm:ss")
                CmdCommit.Parameters.Clear()
                ' AppUserDt takes the database server's GetDate() rather than a value from the
                ' client.
                CmdCommit.CommandText = "insert into TrnIndent(EntNo,IndTyp,CdDept,Series,CdIndNo,IndDate,Remk,IndBy,Status," & _
                                      "CdUser,Host,IsEditDel,data,Branchno,CloseIndent,Appdt,AppBy,AppCdUser,AppUserDt,AppHost,IndentHead) values(" & _
                                      "@EntNo,@IndTyp,@CdDept,@Series,@CdIndNo,@IndDate,@Remk,@IndBy,'A',@CdUser," & _
                                      "@Host,'C','Ind',@Branchno,@CloseIndent,@Appdt,@AppBy,@AppCdUser,GetDate(),@AppHost,@IndentHead)"
                CmdCommit.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
                CmdCommit.Parameters.AddWithValue("@IndTyp", cmbindenttype.Text)
                CmdCommit.Parameters.AddWithValue("@CdDept", If(depid, ""))
                CmdCommit.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@CdIndNo", txtindentno.Text)
                CmdCommit.Parameters.AddWithValue("@IndDate", indentdt)
                CmdCommit.Parameters.AddWithValue("@Remk", txtremarks.Text)
                CmdCommit.Parameters.AddWithValue("@IndBy", If(depid1, ""))
                CmdCommit.Parameters.AddWithValue("@CdUser", Convert.ToString(UserCode))
                CmdCommit.Parameters.AddWithValue("@Host", Convert.ToString(host1))
                CmdCommit.Parameters.AddWithValue("@Branchno", branchno)
                CmdCommit.Parameters.AddWithValue("@CloseIndent", CloseIndent.ToString())
                CmdCommit.Parameters.AddWithValue("@Appdt", VB6.Format(dtpickerapproveddt.Text, "dd/mmm/yyyy"))
                CmdCommit.Parameters.AddWithValue("@AppBy", If(depid1, ""))
                CmdCommit.Parameters.AddWithValue("@AppCdUser", Convert.ToString(UserCode))
                CmdCommit.Parameters.AddWithValue("@AppHost", Convert.ToString(host1))
                CmdCommit.Parameters.AddWithValue("@IndentHead", Convert.ToString(cmbIndentHead.SelectedItem))
                CmdCommit.Connection = ConCommit
                i = CmdCommit.ExecuteNonQuery()
            Else
                indentdt = VB6.Format(dtpicker.Text, "dd/mmm/yyyy")
                If lbltitle.Text = "Indent" Then
                    Dim scdt As String
                    scdt = VB6.Format(ServerDateTime, "dd-mmm-yyyy hh:mm:ss")
                    CmdCommit.Parameters.Clear()
                    ' A normal new indent is inserted with Status 'P' and no approval columns, and
                    ' waits for the "Approve Indent" screen.
                    CmdCommit.CommandText = "insert into TrnIndent(EntNo,IndTyp,CdDept,Series,CdIndNo,IndDate,Remk,IndBy,Status," & _
                                            "CdUser,Host,IsEditDel,data,Branchno,CloseIndent,IndentHead) values(" & _
                                            "@EntNo,@IndTyp,@CdDept,@Series,@CdIndNo,@IndDate,@Remk," & _
                                            "@IndBy,'P',@CdUser,@Host,'C','Ind',@Branchno,@CloseIndent,@IndentHead)"
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
                    CmdCommit.Parameters.AddWithValue("@IndTyp", cmbindenttype.Text)
                    CmdCommit.Parameters.AddWithValue("@CdDept", If(depid, ""))
                    CmdCommit.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
                    CmdCommit.Parameters.AddWithValue("@CdIndNo", txtindentno.Text)
                    CmdCommit.Parameters.AddWithValue("@IndDate", indentdt)
                    CmdCommit.Parameters.AddWithValue("@Remk", txtremarks.Text)
                    CmdCommit.Parameters.AddWithValue("@IndBy", If(depid1, ""))
                    CmdCommit.Parameters.AddWithValue("@CdUser", Convert.ToString(UserCode))
                    CmdCommit.Parameters.AddWithValue("@Host", Convert.ToString(host1))
                    CmdCommit.Parameters.AddWithValue("@Branchno", branchno)
                    CmdCommit.Parameters.AddWithValue("@CloseIndent", CloseIndent.ToString())
                    CmdCommit.Parameters.AddWithValue("@IndentHead", Convert.ToString(cmbIndentHead.SelectedItem))
                    CmdCommit.Connection = ConCommit
                    i = CmdCommit.ExecuteNonQuery()
                ElseIf lbltitle.Text = "Approve Indent" Then
                    Dim scudt As String
                    scudt = VB6.Format(ServerDateTime, "dd-mmm-yyyy hh:mm:ss")
                    CmdCommit.Parameters.Clear()
                    ' Approval rewrites the header found by EntNo and branch, sets Status 'A' and
                    ' stamps the server time. IndentHead is not part of the update, so it keeps
                    ' its inserted value.
                    CmdCommit.CommandText = "update TrnIndent set IndTyp=@IndTyp,CdDept=@CdDept,Series=@Series,CdIndNo=@CdIndNo,Appdt=@Appdt," & _
                                            "Remk=@Remk,AppBy=@AppBy,Status='A',AppCdUser=@AppCdUser,AppUserDt=GetDate(),AppHost=@AppHost,IsEditDel='C',data='Ind'," & _
                                            "Branchno=@Branchno, CloseIndent=@CloseIndent where EntNo=@EntNo and Branchno=@Branchno"
                    CmdCommit.Parameters.AddWithValue("@IndTyp", cmbindenttype.Text)
                    CmdCommit.Parameters.AddWithValue("@CdDept", If(depid, ""))
                    CmdCommit.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
                    CmdCommit.Parameters.AddWithValue("@CdIndNo", txtindentno.Text)
                    CmdCommit.Parameters.AddWithValue("@Appdt", VB6.Format(dtpickerapproveddt.Text, "dd/mmm/yyyy"))
                    CmdCommit.Parameters.AddWithValue("@Remk", txtremarks.Text)
                    CmdCommit.Parameters.AddWithValue("@AppBy", If(depid1, ""))
                    CmdCommit.Parameters.AddWithValue("@AppCdUser", Convert.ToString(UserCode))
                    CmdCommit.Parameters.AddWithValue("@AppHost", Convert.ToString(host1))
                    CmdCommit.Parameters.AddWithValue("@Branchno", branchno)
                    CmdCommit.Parameters.AddWithValue("@CloseIndent", CloseIndent.ToString())
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
                    CmdCommit.Connection = ConCommit
                    i = CmdCommit.ExecuteNonQuery()
                End If
            End If

            ' Grid rows 1 through Rows-2 are saved, so row 0 and the last row are skipped. For
            ' example, Rows = 5 gives c = 3, and rows 1, 2 and 3 are written. With two rows or
            ' fewer, the loop body never runs.
            c = MSF.Rows
            TotAmt = 0
            DisAmt = 0
            c = c - 2
            For i1 = 1 To c
                If lbltitle.Text = "Indent" Then
                ElseIf lbltitle.Text = "Approve Indent" Then
                End If
                If appindoff = 1 Then
                    Dim expdel, itmcode As String
                    ' Column 20 holds the required date and column 22 the item code, which is the
                    ' key for both insert and update.
                    expdel = VB6.Format(MSF.TextMatrix(i1, 20), "dd/mmm/yyyy")
                    itmcode = MSF.TextMatrix(i1, 22).ToString
                    CmdCommit.Parameters.Clear()
                    ' On the auto-approve path, IQty, AppQty and AppqtyPo all take column 13, so
                    ' the approved quantity equals the indented one.
                    CmdCommit.CommandText = "insert into TrnIndentL(EntNo,CdItem,PendPOQty,PIQty,IQty,AppQty,days,ReqDate,AppqtyPo,Rate,Amount) " & _
                                            "Values(@EntNo,@CdItem,@PendPOQty,@PIQty,@IQty,@AppQty,@days,@ReqDate,@AppqtyPo,@Rate,@Amount)"
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtcodeno.Text.ToString())
                    CmdCommit.Parameters.AddWithValue("@CdItem", itmcode)
                    CmdCommit.Parameters.AddWithValue("@PendPOQty", MSF.TextMatrix(i1, 8))
                    CmdCommit.Parameters.AddWithValue("@PIQty", MSF.TextMatrix(i1, 12))
                    CmdCommit.Parameters.AddWithValue("@IQty", MSF.TextMatrix(i1, 13))
                    CmdCommit.Parameters.AddWithValue("@AppQty", MSF.TextMatrix(i1, 13))
                    CmdCommit.Parameters.AddWithValue("@days", MSF.TextMatrix(i1, 18).ToString())
                    CmdCommit.Parameters.AddWithValue("@ReqDate", expdel)
                    CmdCommit.Parameters.AddWithValue("@AppqtyPo", MSF.TextMatrix(i1, 13))
                    CmdCommit.Parameters.AddWithValue("@Rate", MSF.TextMatrix(i1, 14))
                    CmdCommit.Parameters.AddWithValue("@Amount", MSF.TextMatrix(i1, 15))
                    CmdCommit.Connection = ConCommit
                    i = CmdCommit.ExecuteNonQuery()
                Else
                    If lbltitle.Text = "Indent" Then
                        Dim expdel, itmcode As String
                        expdel = VB6.Format(MSF.TextMatrix(i1, 20), "dd/mmm/yyyy")
                        itmcode = MSF.TextMatrix(i1, 22).ToString
                        CmdCommit.Parameters.Clear()
                        ' A pending line takes AppQty from column 16 and leaves AppqtyPo out.
                        CmdCommit.CommandText = "insert into TrnIndentL(EntNo,CdItem,PendPOQty,PIQty,IQty,AppQty,days,ReqDate,Rate,Amount) " & _
                                                "Values(@EntNo,@CdItem,@PendPOQty,@PIQty,@IQty,@AppQty,@days,@ReqDate,@Rate,@Amount)"
                        CmdCommit.Parameters.AddWithValue("@EntNo", txtcodeno.Text.ToString())
                        CmdCommit.Parameters.AddWithValue("@CdItem", itmcode)
                        CmdCommit.Parameters.AddWithValue("@PendPOQty", MSF.TextMatrix(i1, 8))
                        CmdCommit.Parameters.AddWithValue("@PIQty", MSF.TextMatrix(i1, 12))
                        CmdCommit.Parameters.AddWithValue("@IQty", MSF.TextMatrix(i1, 13))
                        CmdCommit.Parameters.AddWithValue("@AppQty", MSF.TextMatrix(i1, 16))
                        CmdCommit.Parameters.AddWithValue("@days", MSF.TextMatrix(i1, 18).ToString())
                        CmdCommit.Parameters.AddWithValue("@ReqDate", expdel)
                        CmdCommit.Parameters.AddWithValue("@Rate", MSF.TextMatrix(i1, 14))
                        CmdCommit.Parameters.AddWithValue("@Amount", MSF.TextMatrix(i1, 15))
                        CmdCommit.Connection = ConCommit
                        i = CmdCommit.ExecuteNonQuery()

                    ElseIf lbltitle.Text = "Approve Indent" Then
                        Dim itmcode, expdel As String
                        expdel = VB6.Format(MSF.TextMatrix(i1, 20), "dd/mmm/yyyy")
                        itmcode = MSF.TextMatrix(i1, 22).ToString
                        CmdCommit.Parameters.Clear()
                        ' The existing line is found by EntNo and the item code in column 22.
                        ' CdItem is set to that same value, so the item on a line never changes. A
                        ' grid row with no matching line updates nothing and adds no row.
                        CmdCommit.CommandText = "UPDATE TrnIndentL set CdItem=@CdItem,PendPOQty=@PendPOQty,PIQty=@PIQty,IQty=@IQty,AppQty=@AppQty," & _
                                                "days=@days,ReqDate=@ReqDate,AppqtyPo=@AppqtyPo,Rate=@Rate,Amount=@Amount " & _
                                                "where EntNo=@EntNo and CdItem=@WhereCdItem"
                        CmdCommit.Parameters.AddWithValue("@CdItem", itmcode)
                        CmdCommit.Parameters.AddWithValue("@PendPOQty", MSF.TextMatrix(i1, 8))
                        CmdCommit.Parameters.AddWithValue("@PIQty", MSF.TextMatrix(i1, 12))
                        CmdCommit.Parameters.AddWithValue("@IQty", MSF.TextMatrix(i1, 13))
                        CmdCommit.Parameters.AddWithValue("@AppQty", MSF.TextMatrix(i1, 16))
                        CmdCommit.Parameters.AddWithValue("@days", MSF.TextMatrix(i1, 18))
                        CmdCommit.Parameters.AddWithValue("@ReqDate", expdel)
                        ' On approval, column 16 feeds both AppQty and AppqtyPo.
                        CmdCommit.Parameters.AddWithValue("@AppqtyPo", MSF.TextMatrix(i1, 16))
                        CmdCommit.Parameters.AddWithValue("@Rate", MSF.TextMatrix(i1, 14))
                        CmdCommit.Parameters.AddWithValue("@Amount", MSF.TextMatrix(i1, 15))
                        CmdCommit.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
                        CmdCommit.Parameters.AddWithValue("@WhereCdItem", MSF.TextMatrix(i1, 22))
                        CmdCommit.Connection = ConCommit
                        ' The affected-row count is stored in u, so i still holds the count from
                        ' the header update.
                        u = CmdCommit.ExecuteNonQuery()
                    End If
                End If
            Next

            ' The commit runs only after the header and every line statement have succeeded. Any
            ' exception before it sends control to the rollback below.
            Trans.Commit()

            If lbltitle.Text = "Indent" Then
                ' This test sees only the count from the last statement that stored into i. That
                ' is the last line insert, or the header insert when the grid had no rows to save.
                If i > 0 Then
                    MsgBox("Data Is Inserted Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                    ' Printing and the form reset each have their own Try, so their errors do not
                    ' reach the outer handler after the commit has already been made.
                    Try
                        If chksaveprint.Checked = True Then
                            PrintPeview()
                        End If
                    Catch ex As Exception
                        MsgBox("Error in Document Generation" & vbCr & ex.ToString)
                    End Try
                    Try
                        ' clear() runs before cn is closed and codegenerate is called, so the new
                        ' code is generated on an emptied form.
                        clear()
                        cn.Close()
                        codegenerate()
                    Catch ex As Exception
                        MsgBox("Error in New Code Generation " & vbCr & ex.ToString)
                    End Try
                End If
            ElseIf lbltitle.Text = "Approve Indent" Then
                MsgBox("Indent Is Approved Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)

                Try
                    ' After an approval, the form is cleared and a new code is generated. Panel2
                    ' is then shown and searching() runs.
                    clear()
                    codegenerate()
                    Panel2.Show()
                    searching()
                Catch ex As Exception
                    MsgBox("Error in New Code Generation " & vbCr & ex.ToString)
                End Try
            End If
            ' The text is converted and added to numerically, so "41" becomes 42. A non-numeric
            ' value throws and is caught below.
            txtindentno.Text = txtindentno.Text + 1
        Catch ex As Exception
            Try
                ' Trans.Connection becomes Nothing once the transaction has committed or rolled
                ' back. This check skips Rollback in those cases, for example after a failure past
                ' the commit.
                If Trans.Connection IsNot Nothing Then Trans.Rollback()
            Catch ex2 As SqlException
                If Trans.Connection IsNot Nothing Then
                    MsgBox("An exception of type " & ex2.GetType().ToString() & " was encountered while attempting to roll back the transaction.")
                End If
            End Try
            ' Only the exception type is shown here. The message text and stack trace are not
            ' included.
            MsgBox("Data Not Inserted " & vbCr & "An exception of type " & ex.GetType().ToString() & _
               " was encountered while inserting the data.")
        Finally
            ' Runs on success and failure alike. ConCommit is closed and the transaction disposed,
            ' so the next call reopens the connection and starts a fresh transaction.
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
        End Try
    End Sub
End Class
End Namespace
