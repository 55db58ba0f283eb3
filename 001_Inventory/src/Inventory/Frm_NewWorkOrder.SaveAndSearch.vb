' Saves a work order as a header row in TrnTender plus one TrnTenderL row per grid line, and lets
' the user search current orders and load one back for editing. The save button validates the
' form, then calls InsertProc directly in INSERT mode, or updateproc in EDIT mode, which records
' the old entry number before InsertProc runs. InsertProc does its lookups on cn and its writes on
' ConCommit under one transaction, so the header, the lines and the flag on the replaced version
' commit or roll back together. The search button switches to EDIT mode and shows the search
' panel, and double-clicking a result loads that order into the form.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_NewWorkOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves the party and department names to their codes, then writes everything in one
    ''' transaction. In EDIT mode it depends on oldentno having been set by updateproc.
    ''' </summary>
    Private Sub InsertProc()
        Try
            Dim result As Integer
            Dim orderdt, enddt, startdt As String


            cmd = New SqlCommand("select EntNo from TrnTender where EntNo=@EntNo", cn)
            cmd.Parameters.AddWithValue("@EntNo", txtcode.Text)
            ' cn is closed first because SqlConnection.Open throws if the connection is already
            ' open, and earlier readers may have left it open.
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            ' When the entry number is already in TrnTender, codegenerate runs before txtcode.Text
            ' is read for the inserts below.
            If dr.Read Then
                cn.Close()
                codegenerate()
            End If
            cn.Close()

            Dim cdled1 As String = ""
            cmd = New SqlCommand("select CdLed from MstLedger where LedNme=@LedNme", cn)
            cmd.Parameters.AddWithValue("@LedNme", GridtxtPartyNm.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader

            If dr.Read Then
                ' A single-space or DBNull code leaves cdled1 empty, and so does an unknown party
                ' name (no row read). Otherwise the bigint code is stored as its string form.
                If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                    cdled1 = dr.GetInt64(0)
                Else
                    cdled1 = ""
                End If
            End If
            cn.Close()

            Dim dep As String
            dep = ""
            cmd = New SqlCommand("select MstId from mstgen where name = @name and mstname='DEPARTMENT'", cn)
            cmd.Parameters.AddWithValue("@name", gridtxtDepartment.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader

            If dr.Read Then
                If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                    ' An unknown department name leaves dep as an empty string, while a blank or
                    ' null code gives "0".
                    dep = dr.GetInt32(0)
                Else
                    dep = 0
                End If
            End If

            ' The start date keeps its time of day, but the end and order dates are reduced to
            ' day, month and year.
            startdt = VB6.Format(DTPStart.Value.ToString, "dd-mmm-yyyy hh:mm:ss")

            enddt = VB6.Format(DTPEnd.Value.ToString, "dd/mmm/yyyy")

            orderdt = VB6.Format(DTPOrder.Value.ToString, "dd/mmm/yyyy")

            ' BeginTransaction needs an open connection. ConCommit may still be open from an
            ' earlier save.
            If ConCommit.State = ConnectionState.Closed Then
                ConCommit.Open()
            End If

            Trans = ConCommit.BeginTransaction
            CmdCommit.Transaction = Trans
            ' The old entry is flagged inside the transaction, so a failure in the inserts below
            ' also undoes the flag.
            If lblmode.Text = "EDIT" Then
                CmdCommit.Parameters.Clear()
                CmdCommit.CommandText = "update trntender set iseditdel='E' where entno =@entno"
                CmdCommit.Parameters.AddWithValue("@entno", oldentno.ToString)
                CmdCommit.Connection = ConCommit
                CmdCommit.ExecuteNonQuery()
            End If
            Dim str1 As String
            str1 = ""

            ' IsEditDel 'C' marks the current version of an order. Btnfind lists only 'C' rows,
            ' and in EDIT mode the replaced row moves to 'E' in this same transaction.
            str1 = "INSERT INTO TrnTender " & _
                                     "(Entno, OrderNo,OrderDt,CdDepartment,StartDt, EndDt, CdLed, CdUser, CdHost,IsEditDel,BranchNo, T1, T2, T3, T4, T5, T6," & _
                                     "T7, T8, T9, T10, TotAmt, RefNo,oldentno) "

            str1 = str1 & " values(@Entno,@OrderNo,@OrderDt,@CdDepartment,@StartDt,@EndDt,@CdLed, @CdUser,@CdHost,'C',@BranchNo,@T1,@T2,@T3,@T4,@T5,@T6,@T7,@T8,@T9,@T10,@TotAmt, @RefNo,@oldentno)"

            ' CmdCommit is reused across statements, so parameters left from the EDIT update must
            ' be cleared before binding the insert's parameters.
            CmdCommit.Parameters.Clear()
            CmdCommit.Parameters.AddWithValue("@Entno", txtcode.Text)
            CmdCommit.Parameters.AddWithValue("@OrderNo", txtOrderno.Text)
            CmdCommit.Parameters.AddWithValue("@OrderDt", orderdt)
            CmdCommit.Parameters.AddWithValue("@CdDepartment", dep.ToString)
            CmdCommit.Parameters.AddWithValue("@StartDt", startdt)
            CmdCommit.Parameters.AddWithValue("@EndDt", enddt)
            CmdCommit.Parameters.AddWithValue("@CdLed", cdled1)
            CmdCommit.Parameters.AddWithValue("@CdUser", Convert.ToString(UserCode))
            CmdCommit.Parameters.AddWithValue("@CdHost", Convert.ToString(host1))
            CmdCommit.Parameters.AddWithValue("@BranchNo", branchno.ToString)
            CmdCommit.Parameters.AddWithValue("@T1", gridtxtpo1.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@T2", gridtxtpo2.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@T3", gridtxtpo3.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@T4", gridtxtpo4.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@T5", gridtxtpo5.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@T6", gridtxtpo6.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@T7", gridtxtpo7.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@T8", gridtxtpo8.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@T9", gridtxtpo9.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@T10", gridtxtpo10.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@TotAmt", Txttotamt.Text.ToString)
            CmdCommit.Parameters.AddWithValue("@RefNo", TxtRefNo.Text)
            CmdCommit.Parameters.AddWithValue("@oldentno", oldentno.ToString)
            CmdCommit.CommandText = str1
            CmdCommit.Connection = ConCommit
            result = CmdCommit.ExecuteNonQuery()

            Dim str2 As String
            Dim loop1 As Integer
            ' Grid row 0 and the last row are not saved. For example, with 5 rows loop1 becomes 3,
            ' and rows 1 to 3 are written, with columns 1 to 5 going to NmOWork, Unit, Rate, Qty
            ' and Amount.
            loop1 = MSF1.Rows
            loop1 = loop1 - 2

            Dim rowNo As Integer
            rowNo = 1

            While loop1 > 0

                str2 = "INSERT INTO TrnTenderL (Entno, NmOWork,Unit,Rate,Qty,Amount) values"
                str2 = str2 & "(@Entno,@NmOWork,@Unit,@Rate,@Qty,@Amount)"
                CmdCommit.Parameters.Clear()
                CmdCommit.Parameters.AddWithValue("@Entno", txtcode.Text)
                CmdCommit.Parameters.AddWithValue("@NmOWork", MSF1.TextMatrix(rowNo, 1))
                CmdCommit.Parameters.AddWithValue("@Unit", MSF1.TextMatrix(rowNo, 2))
                CmdCommit.Parameters.AddWithValue("@Rate", MSF1.TextMatrix(rowNo, 3))
                CmdCommit.Parameters.AddWithValue("@Qty", MSF1.TextMatrix(rowNo, 4))
                CmdCommit.Parameters.AddWithValue("@Amount", MSF1.TextMatrix(rowNo, 5))
                CmdCommit.CommandText = str2
                CmdCommit.Connection = ConCommit
                result = CmdCommit.ExecuteNonQuery()
                ' This closes only cn, which the department lookup left open. ConCommit and its
                ' transaction are untouched.
                cn.Close()
                loop1 = loop1 - 1
                rowNo = rowNo + 1
            End While

            ' After Commit, result holds the count from the last insert run: the last line, or the
            ' header when there are no lines. Only a positive count shows the message and clears
            ' the form.
            Trans.Commit()
            If result > 0 Then
                If lblmode.Text = "INSERT" Then
                    MsgBox("Data Inserted Successfully...", MsgBoxStyle.Information)
                Else
                    MsgBox("Data Updated Successfully...", MsgBoxStyle.Information)
                End If
                clr()
            End If
        Catch ex As Exception
            ' A SqlTransaction's Connection becomes Nothing once it is committed or rolled back,
            ' so this check avoids rolling back a finished transaction.
            If Trans IsNot Nothing AndAlso Trans.Connection IsNot Nothing Then
                Trans.Rollback()
            End If
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the current entry number into oldentno before codegenerate runs. InsertProc then
    ''' flags that number 'E' and saves the new version under txtcode.Text.
    ''' </summary>
    Private Sub updateproc()

        Try
            oldentno = txtcode.Text
            ' The old row is flagged 'E' inside InsertProc's transaction, together with the insert.
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        codegenerate()

        InsertProc()

    End Sub
    ''' <summary>
    ''' Check_WorkOrder_Date sets datestate. The values 2, 0 and anything negative pass. Any other
    ''' value means the order date is earlier than lastdate: focus moves back to the date or order
    ''' number, INSERT mode stops here, and EDIT mode goes on.
    ''' </summary>
    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        If txtOrderno.Text = "" Then
            MsgBox("Please Enter Orderno..")
        Else
            Check_WorkOrder_Date()
            If datestate = 2 Then
            ElseIf datestate = 0 Then
            ElseIf datestate < 0 Then
            Else
                If DTPOrder.Enabled = True Then
                    DTPOrder.Focus()
                Else
                    txtOrderno.Focus()
                End If
                If lblmode.Text = "EDIT" Then
                Else
                    MsgBox("Enter Date is Less Than '" & lastdate & "' Work Order Date, So Please Enter Correct Date", MsgBoxStyle.Information, MsgTitle)
                    Exit Sub
                End If
            End If

            ' These checks run in order and only the first failure is reported. The line check
            ' uses the same Rows - 2 count that InsertProc saves, and Val of an empty total is 0.
            If DTPStart.Value > DTPEnd.Value Then
                MsgBox("Please Enter Valid Start Date and End Date")
            ElseIf gridtxtDepartment.TextBox1.Text = "" Then
                MsgBox("Please Select Department..")
            ElseIf GridtxtPartyNm.TextBox1.Text = "" Then
                MsgBox("Please Select Party Name..")
            ElseIf MSF1.Rows - 2 = 0 Then
                MsgBox("Please Enter Name Of Work..")
            ElseIf Val(Txttotamt.Text) = 0 Then
                MsgBox("Please Fill The Data")
            Else
                ' Only the branch matching lblmode runs, and only after the user answers Yes.
                If lblmode.Text = "INSERT" Then
                    If MsgBox("Are U Sure Want To Insert..?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        InsertProc()
                    End If
                End If

                If lblmode.Text = "EDIT" Then
                    If MsgBox("Are U Sure Want To Update..?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        updateproc()
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' When the current column is Amount (5), it is recomputed as Rate (3) times Qty (4). For
    ''' example, "12.5" and "4" give "50". Val reads a leading number and treats non-numeric text as
    ''' 0.
    ''' </summary>
    Private Sub txtset1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtset1.TextChanged
        Dim Amt As Double
        If MSF1.Col = 5 Then
            Amt = Val(MSF1.TextMatrix(MSF1.Row, 3)) * Val(MSF1.TextMatrix(MSF1.Row, 4))
            MSF1.TextMatrix(MSF1.Row, 5) = Amt.ToString
        End If

    End Sub
    ''' <summary>
    ''' Only columns 1 to 4 open the editing box. Amount in column 5 is filled by
    ''' txtset1_TextChanged.
    ''' </summary>
    Private Sub MSF1_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSF1.ClickEvent
        If MSF1.Col = 1 Or MSF1.Col = 2 Or MSF1.Col = 3 Or MSF1.Col = 4 Then
            Call SetTextBox1()
        End If
    End Sub
    ''' <summary>
    ''' Clears the form, switches to EDIT mode, lays the search panel exactly over Panel1, and lists
    ''' orders with whatever filters are currently set.
    ''' </summary>
    Private Sub btnsearch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsearch1.Click
        clr()
        lblmode.Text = "EDIT"
        PnlSrch.Left = Panel1.Left
        PnlSrch.Top = Panel1.Top
        PnlSrch.Visible = True
        PnlSrch.Width = Panel1.Width
        PnlSrch.Height = Panel1.Height
        Btnfind_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Hiding the search panel returns the form to INSERT mode, so a later save inserts a new
    ''' order.
    ''' </summary>
    Private Sub Btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnclose.Click
        PnlSrch.Visible = False
        lblmode.Text = "INSERT"
    End Sub
    ''' <summary>
    ''' Lists only current ('C') orders. The inner joins also drop any order whose ledger code or
    ''' department id has no match.
    ''' </summary>
    Private Sub Btnfind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnfind.Click
        Try
            Dim rowNo As Integer
            sql = "SELECT     TrnTender.Entno,  TrnTender.OrderNo,TrnTender.OrderDt, MstLedger.LedNmE,TrnTender.TotAmt, MstGen.Name"
            sql = sql & " FROM TrnTender INNER JOIN "
            sql = sql & " MstLedger ON TrnTender.CdLed = MstLedger.CdLed INNER JOIN "
            sql = sql & " MstGen ON TrnTender.CdDepartment = MstGen.MstID "
            sql = sql & " WHERE MstGen.MstName = 'DEPARTMENT' and iseditdel='C' "

            ' Each filter is added only when its box is checked and its text is non-empty. The
            ' amount filter is a minimum total, not an exact match.
            If ChkPartyNm.Checked = True And Not Gridtxtledsrch.TextBox1.Text = "" Then
                sql = sql & " and Mstledger.lednme=@lednme"
            End If
            If chkOrderno.Checked = True And Not txtOrdnosrch.Text = "" Then
                sql = sql & " and TrnTender.Orderno=@orderno"
            End If
            If ChkAmt.Checked = True And Not txtamountsrch.Text = "" Then
                sql = sql & " and TrnTender.Totamt>=@totamt"
            End If
            sql = sql & " order by TrnTender.Orderno"

            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@lednme", Gridtxtledsrch.TextBox1.Text)
            cmd.Parameters.AddWithValue("@orderno", txtOrdnosrch.Text)
            cmd.Parameters.AddWithValue("@totamt", txtamountsrch.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            rowNo = 0
            ' The grid is cleared first so that rowNo, counted from 0, stays equal to the index of
            ' the row just added.
            DGV.Rows.Clear()

            While dr.Read
                DGV.Rows.Add()
                ' Only the first five query columns are copied to the grid. Null or single-space
                ' values leave the cell empty.
                If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                    DGV.Item(0, rowNo).Value = dr.GetValue(0)
                End If
                If Not Convert.ToString(dr.GetValue(1)) = " " And Not dr.IsDBNull(1) Then
                    DGV.Item(1, rowNo).Value = dr.GetValue(1)
                End If
                If Not Convert.ToString(dr.GetValue(2)) = " " And Not dr.IsDBNull(2) Then
                    DGV.Item(2, rowNo).Value = dr.GetValue(2)
                End If
                If Not Convert.ToString(dr.GetValue(3)) = " " And Not dr.IsDBNull(3) Then
                    DGV.Item(3, rowNo).Value = dr.GetValue(3)
                End If
                If Not Convert.ToString(dr.GetValue(4)) = " " And Not dr.IsDBNull(4) Then
                    DGV.Item(4, rowNo).Value = dr.GetValue(4)
                End If
                rowNo = rowNo + 1
            End While
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Takes the entry number from column 0 of the chosen row and loads that order through
    ''' Fil_Textbox. An entry number of 0 stops without loading. The form stays in the EDIT mode set
    ''' by btnsearch1_Click, so the next save goes through updateproc.
    ''' </summary>
    Private Sub DGV_DoubleClick(ByVal sender As Object, _
       ByVal e As System.EventArgs) Handles DGV.DoubleClick
        Try
            Dim rowIndex As Integer = DGV.CurrentRow.Index
            rowIndex = Convert.ToString(Convert.ToInt16(rowIndex))
            entno = DGV.Rows(rowIndex).Cells.Item(0).Value
            If entno = 0 Then
                Exit Sub
            End If
            Fil_Textbox(entno)
            PnlSrch.Visible = False
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
