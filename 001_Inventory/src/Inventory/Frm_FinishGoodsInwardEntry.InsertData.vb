' Records finished-goods inward entries against an equipment number. IssueCheck builds a staging
' table in tempdb: it expands each staged product into its raw-material needs, adds the quantities
' issued to that equipment, then compares required against issued per part to fill MSF1 and enable
' or disable btnsave1. InsertData checks the equipment number and the inward-by employee, then
' writes a TrnFGIInward header and TrnFGIInwardL lines from MSF in one transaction on ConCommit.
' NewData resets the form after a successful save. All methods share the class-level sql, cn, cmd,
' dr, cn1, CmdCommit and Trans fields, so each query reopens cn before reading.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_FinishGoodsInwardEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each panel's Paint handler passes only its own panel to GropboxRePaint.
    ''' </summary>
    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub PanBtn_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanBtn.Paint
        GropboxRePaint(PanBtn)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)

    End Sub

    Private Sub Panel9_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel9.Paint
        GropboxRePaint(Panel9)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)

    End Sub

    Private Sub Panel10_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel10.Paint
        GropboxRePaint(Panel10)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    ''' <summary>
    ''' Clicking a row moves to column 14, which InsertData later reads as the inward quantity,
    ''' before SetTextBox runs.
    ''' </summary>
    Private Sub MSF_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSF.ClickEvent
        MSF.Col = 14
        SetTextBox()
    End Sub

    Private Sub MSF_KeyPressEvent(ByVal sender As System.Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF.KeyPressEvent
        ' Enter (key code 13) behaves like a click and opens column 14 for editing.
        If e.keyAscii = 13 Then
            MSF.Col = 14
            SetTextBox()
        End If
    End Sub
    Private Sub IssueCheck()
        Dim MatchExist As Integer
        Dim SimpStr() As String
        Dim SimpQty() As Double
        Dim ReqQty() As Double
        Dim YesNo(50) As String
        Dim k As Integer

        k = 0
        ' Columns are read by ordinal: 2 is the product name, 3 the production quantity, 5 and 7
        ' are added together as the required quantity, and 10 is the YES/NO flag.
        sql = "select * from tempdb.dbo.Inward"
        cn.Close()
        cn.Open()

        ' These arrays start with indexes 0 to 50 and grow when more staged rows are read.
        SimpStr = New String(50) {}
        SimpQty = New Double(50) {}
        ReqQty = New Double(50) {}
        cmd = New SqlClient.SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        Do While dr.Read
            ' The arrays grow one slot at a time once k passes index 50, so any number of staged
            ' rows fits.
            If k > UBound(SimpStr) Then
                ReDim Preserve SimpStr(k) : ReDim Preserve SimpQty(k) : ReDim Preserve ReqQty(k) : ReDim Preserve YesNo(k)
            End If
            SimpStr(k) = dr.GetString(2)  'Product Array Set Here
            SimpQty(k) = dr.GetDouble(3)  'Production Quantity .....Also Array Set here for Product
            ' For example, values of 10 in column 5 and 2 in column 7 give a required quantity of
            ' 12, which later multiplies each MstFGIL.Qty.
            ReqQty(k) = dr.GetDouble(5) + dr.GetDouble(7)
            YesNo(k) = dr.GetString(10)
            k = k + 1
        Loop
        cn.Close()

        ' This trims the arrays to the rows actually read; with no rows, k is 0, the arrays become
        ' empty and the loop below does nothing.
        ReDim Preserve SimpStr(k - 1)
        ReDim Preserve SimpQty(k - 1)
        ReDim Preserve ReqQty(k - 1)
        ReDim Preserve YesNo(k - 1)
        For k = 0 To SimpStr.Length - 1
            ' Only products flagged "NO" are expanded into raw-material rows.
            If YesNo(k) = "NO" Then
                ' Each component's quantity is scaled by the product's required quantity; a Qty of
                ' 0.5 with ReqQty 12 gives an RMIQTY of 6.
                sql = "SELECT MstFGIL.CdItem, MstItm_1.ItemNo, MstItm_1.ItemNmE, MstGen.Name As Unit, MstFGIL.Qty * " & ReqQty(k).ToString & " as RMIQTY,'RMI' As Data FROM MstFGIL INNER JOIN MstItm ON MstFGIL.FGICode = MstItm.CdItem INNER JOIN MstItm MstItm_1 ON MstFGIL.CdItem = MstItm_1.CdItem INNER JOIN MstGen ON MstItm_1.PurchaseUnit = MstGen.MstID WHERE MstItm.ItemNmE = @ItemNm AND MstGen.MstName = 'UNIT' ORDER BY MstFGIL.AutoNo"
                cn.Close()
                cn.Open()
                cmd = New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@ItemNm", SimpStr(k).ToString)
                dr = cmd.ExecuteReader
                Do While dr.Read
                    ' Single quotes in the part number and name are doubled so the inline SQL
                    ' string literals stay valid.
                    sql = "insert into TempDB.Dbo.Inward(PartNo,FGNM,ReqQty,FGCODE,data) values('" & Replace(dr.GetString(1), "'", "''") & "','" & Replace(dr.GetString(2), "'", "''") & "','" & dr.GetDouble(4).ToString & "','" & dr.GetInt64(0).ToString & "','RMI')"
                    cn1.Execute(sql)
                Loop
                cn.Close()
            End If
        Next

        ' Null returns become 0 so that Issue - ISSRETURN in the next query gives a number, not
        ' NULL.
        sql = "UPDATE TrnSubIssueL SET ISSRETURN=0 WHERE ISSRETURN IS NULL"
        cn1.Execute(sql)
        ' Issued quantity net of returns, limited to issues whose MachineId equals the entered
        ' equipment number and whose IsEditDel is C or P.
        sql = "SELECT DISTINCT TrnSubIssueL.CdItem, MstItm.ItemNo, MstItm.ItemNmE, TrnSubIssueL.Issue - TrnSubIssueL.ISSRETURN, TrnIssue.MachineId, TrnSubIssueL.AutoNo FROM TrnIssue INNER JOIN MstItm INNER JOIN TrnSubIssueL ON MstItm.CdItem = TrnSubIssueL.CdItem ON TrnIssue.EntNo = TrnSubIssueL.EntNo WHERE TrnIssue.MachineId = @MachineId AND (TrnIssue.IsEditDel = 'C' Or TrnIssue.IsEditDel = 'P')"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@MachineId", gridtxtFGNo.TextBox1.Text)
        dr = cmd.ExecuteReader
        Do While dr.Read
            sql = "insert into TempDB.Dbo.Inward(PartNo,FGNM,IssQty,FGCODE,data) values('" & Replace(dr.GetString(1), "'", "''") & "','" & Replace(dr.GetString(2), "'", "''") & "','" & dr.GetDouble(3).ToString & "','" & dr.GetInt64(0).ToString & "','ISS')"
            cn1.Execute(sql)
        Loop
        cn.Close()
        ' Staged rows marked 'NO' in YesORNo are removed before totals are taken, so they are not
        ' counted.
        sql = "Delete TempDB.Dbo.Inward where YesORNo='NO'"
        cn1.Execute(sql)
        sql = "SELECT PartNo, FGNM, SUM(ReqQty) AS Req, SUM(IssQty) AS Iss FROM TempDB.Dbo.Inward GROUP BY FGNM, PartNo"

        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        dr = cmd.ExecuteReader

        ' Setting Rows to 1 and then 2 clears old results and leaves one blank data row. Each read
        ' fills the current row and then adds a row, so one blank row always trails the data.
        MSF1.Rows = 1
        MSF1.Rows = 2
        Do While dr.Read
            MSF1.Visible = True
            MSF1.TextMatrix(MSF1.Row, 0) = MSF1.Row
            ' Values that are null or a single space are skipped, which leaves the cell empty.
            If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then MSF1.TextMatrix(MSF1.Row, 1) = dr.GetString(0)
            If Convert.ToString(dr.GetValue(1)) <> " " And dr.IsDBNull(1) = False Then MSF1.TextMatrix(MSF1.Row, 2) = dr.GetString(1)
            If Convert.ToString(dr.GetValue(2)) <> " " And dr.IsDBNull(2) = False Then MSF1.TextMatrix(MSF1.Row, 3) = VB6.Format(dr.GetDouble(2), "0.00") 'ReqQty
            If Convert.ToString(dr.GetValue(3)) <> " " And dr.IsDBNull(3) = False Then MSF1.TextMatrix(MSF1.Row, 4) = VB6.Format(dr.GetDouble(3), "0.00") 'IssQty
            MSF1.Rows = MSF1.Rows + 1
            MSF1.Row = MSF1.Row + 1
        Loop
        cn.Close()
        ' A part that has only issue rows gets a required total of 0, so it passes the comparison
        ' below.
        sql = "update TempDB.Dbo.Inward set ReqQty=0 where ReqQty is null"
        cn1.Execute(sql)
        ' The issued total is rounded to 3 decimals, so tiny floating-point leftovers do not make
        ' a part look short.
        sql = "SELECT PartNo, FGNM, SUM(ReqQty) AS Req, round(SUM(IssQty),3) AS Iss FROM TempDB.Dbo.Inward GROUP BY FGNM, PartNo"
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        Do While dr.Read
            ' A part with both totals is short when Req > Iss. For example, Req 6 and Iss 5.5 sets
            ' MatchExist to 1 and stops the scan, while 6 and 6 passes.
            If Convert.ToString(dr.GetValue(3)) <> " " And dr.IsDBNull(3) = False And Convert.ToString(dr.GetValue(2)) <> " " And dr.IsDBNull(2) = False Then
                If dr.GetDouble(2) <= dr.GetDouble(3) Then
                    MatchExist = 0
                Else
                    MatchExist = 1
                    Exit Do
                End If
            ElseIf Convert.ToString(dr.GetValue(2)) <> " " And dr.IsDBNull(2) = False Then
                If Convert.ToString(dr.GetValue(3)) <> " " And dr.IsDBNull(3) = False Then
                    If dr.GetDouble(2) <= dr.GetDouble(3) Then
                        MatchExist = 0
                    Else
                        MatchExist = 1
                        Exit Do
                    End If
                Else
                    MatchExist = 1
                    Exit Do
                End If
            Else
                ' A part with no required total never blocks saving. Because MatchExist starts at
                ' 0, an empty result also enables saving.
                MatchExist = 0
            End If
        Loop
        cn.Close()
        ' Saving stays disabled while any part has less issued than required.
        If MatchExist = 1 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True
        End If
    End Sub

    Private Sub NewData()
        ' Each lookup box is cleared and then has gridvis called on it.
        gridtxtFGNo.TextBox1.Text = "" : gridtxtFGNo.gridvis()
        txtqty.Text = ""
        GridtxtmacNo.TextBox1.Text = "" : GridtxtmacNo.gridvis()
        Gridtxtmacname.TextBox1.Text = "" : Gridtxtmacname.gridvis()
        GridtxtInwBy.TextBox1.Text = "" : GridtxtInwBy.gridvis()
        lblmode.Text = "INSERT MODE"
        MSF.Rows = 1
        MSF.Rows = 2
        MSF1.Rows = 1
        MSF1.Rows = 2
        MSF1.Visible = False
        txtchlnno.Text = "" : txtpackno.Text = "" : mtbdate.Text = ""
        ' codegenerate runs on every reset to prepare the entry number for the next record.
        codegenerate()

        gridtxtFGNo.Enabled = True
        GridtxtmacNo.Enabled = True
        Gridtxtmacname.Enabled = True
        mtbdate.Enabled = True
        txtchlnno.Enabled = True
        ' The default inward date comes from ServerDateTime rather than the local clock.
        mtbdate.Text = Convert.ToString(ServerDateTime)
        gridtxtFGNo.TextBox1.Focus()
    End Sub

    Private Sub InsertData()
        Dim inD As Integer
        Dim ar1() As String
        Dim str As String = ""
        Dim str1 As String = ""
        Dim j As Integer
        Dim y As Integer
        Try
            If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
            ' The transaction starts before validation, but only CmdCommit runs inside it; the
            ' lookups use cn outside it.
            Trans = ConCommit.BeginTransaction()
            CmdCommit.Transaction = Trans
            ' The equipment number is entered as Series-DocNo and is matched against the same text
            ' built from TrnEQP.
            sql = "select Series + '-' + LTRIM(STR(DocNo)) AS MacNo FROM TrnEQP where Series + '-' + LTRIM(STR(DocNo))=@EqpNo"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@EqpNo", gridtxtFGNo.TextBox1.Text)
            dr = cmd.ExecuteReader
            If dr.Read Then
                ' The empty Then branch means a non-empty, non-null match passes; anything else
                ' shows the message and leaves the method.
                If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                Else
                    MsgBox("Equipment No Is Not In The DataBase, So Enter Correct Equipment No", MsgBoxStyle.Information, MsgTitle)
                    gridtxtFGNo.TextBox1.Focus()
                    gridtxtFGNo.gridvis()
                    ' Exit Sub inside the Try block still runs the Finally block, which disposes
                    ' CmdCommit and closes ConCommit.
                    Exit Sub
                End If
            Else
                MsgBox("Equipment No Is Not In The DataBase, So Enter Correct Equipment No", MsgBoxStyle.Information, MsgTitle)
                gridtxtFGNo.TextBox1.Focus()
                gridtxtFGNo.gridvis()
                Exit Sub
            End If
            sql = "SELECT empid FROM MstEmp where status= 'Y' and  EmpNm=@EmpNm"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@EmpNm", GridtxtInwBy.TextBox1.Text)
            dr = cmd.ExecuteReader
            If dr.Read Then
                If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then
                    ' The employee's id is kept as text in str and stored later as InwBy.
                    str = dr.GetInt64(0)
                Else
                    str = ""
                    MsgBox("IndBy Name Is Not In The DataBase, So Correct IndBy Name Enter", MsgBoxStyle.Information, MsgTitle)
                    GridtxtInwBy.TextBox1.Focus()
                    GridtxtInwBy.gridvis()
                    Exit Sub
                End If
            Else
                MsgBox("IndBy Name Is Not In The DataBase, So Correct IndBy Name Enter", MsgBoxStyle.Information, MsgTitle)
                GridtxtInwBy.TextBox1.Focus()
                GridtxtInwBy.gridvis()
                Exit Sub
            End If

            cmd = New SqlClient.SqlCommand("select EntNo from TrnFGIInward where EntNo=@EntNo", cn)
            cmd.Parameters.AddWithValue("@EntNo", txtfgicode.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            ' If the entry number in txtfgicode is already in TrnFGIInward, codegenerate is called
            ' to produce another before the insert.
            If dr.Read Then
                cn.Close()
                codegenerate()
            End If
            cn.Close()
            CmdCommit.Parameters.Clear()
            CmdCommit.CommandText = "insert Into TrnFGIInward(Entno,EQPNo,InwDate,ChallanNo,PackingNo,InwBy,CdUser,Host,IsEditDel,Data,Branchno,remarks) values(@EntNo,@EQPNo,@InwDate,@ChallanNo,@PackingNo,@InwBy,@CdUser,@Host,'C','INW',@Branchno,@Remarks)"
            CmdCommit.Parameters.AddWithValue("@EntNo", txtfgicode.Text)
            CmdCommit.Parameters.AddWithValue("@EQPNo", gridtxtFGNo.TextBox1.Text)
            ' A date mask left blank ("/  /") is stored as NULL; otherwise the text is formatted
            ' as day, abbreviated month and year.
            CmdCommit.Parameters.AddWithValue("@InwDate", IIf(mtbdate.Text.Trim.Equals("/  /") = True, DBNull.Value, VB6.Format(mtbdate.Text, "dd/mmm/yyyy")))
            CmdCommit.Parameters.AddWithValue("@ChallanNo", txtchlnno.Text)
            CmdCommit.Parameters.AddWithValue("@PackingNo", txtpackno.Text)
            CmdCommit.Parameters.AddWithValue("@InwBy", str.ToString)
            CmdCommit.Parameters.AddWithValue("@CdUser", UserCode.ToString)
            CmdCommit.Parameters.AddWithValue("@Host", host1.ToString)
            CmdCommit.Parameters.AddWithValue("@Branchno", branchno.ToString)
            CmdCommit.Parameters.AddWithValue("@Remarks", txtremarks.Text)
            CmdCommit.Connection = ConCommit
            inD = CmdCommit.ExecuteNonQuery
            ' Splitting on "-" gives the Series in ar1(0) and the DocNo in ar1(1), which the next
            ' query uses.
            ar1 = gridtxtFGNo.TextBox1.Text.Split("-"c)

            ' This query runs on cn with read-uncommitted isolation, outside the ConCommit
            ' transaction.
            sql = "Set Transaction Isolation Level Read Uncommitted select EntNo from TrnEQP where Series=@Series and DocNo=@DocNo"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@Series", ar1(0).ToString)
            cmd.Parameters.AddWithValue("@DocNo", ar1(1).ToString)
            dr = cmd.ExecuteReader
            If dr.Read Then
                If Convert.ToString(dr.GetValue(0)) <> " " And dr.IsDBNull(0) = False Then str1 = dr.GetInt64(0)
            End If
            ' Rows 1 to Rows-2 skip the header and the trailing blank row. Only rows with an
            ' inward quantity in column 14 are saved, with the item code from column 12, the
            ' required quantity from column 6 and the flag from column 16.
            For j = 1 To MSF.Rows - 2
                If MSF.TextMatrix(j, 14) <> "" Then
                    sql = "insert into TrnFGIInwardL(EntNo,CdItem,ReqQty,InwQty,YesOrNo) values(@EntNo,@CdItem,@ReqQty,@InwQty,@YesOrNo)"
                    CmdCommit.CommandText = sql
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Parameters.AddWithValue("@EntNo", txtfgicode.Text)
                    CmdCommit.Parameters.AddWithValue("@CdItem", MSF.TextMatrix(j, 12))
                    CmdCommit.Parameters.AddWithValue("@ReqQty", MSF.TextMatrix(j, 6))
                    CmdCommit.Parameters.AddWithValue("@InwQty", MSF.TextMatrix(j, 14))
                    CmdCommit.Parameters.AddWithValue("@YesOrNo", MSF.TextMatrix(j, 16))
                    CmdCommit.Connection = ConCommit
                    y = CmdCommit.ExecuteNonQuery
                End If
            Next
            ' y holds only the row count from the last line insert. If no row had a quantity, y
            ' stays 0 and the header insert is rolled back as well.
            If y > 0 Then
                Trans.Commit()
            Else
                Trans.Rollback()
            End If
        Catch ex As Exception
            Try
                ' Rollback is attempted only while the transaction still has a connection, which
                ' is not the case after a commit or rollback.
                If Trans.Connection IsNot Nothing Then
                    Trans.Rollback()
                End If
            Catch exError As SqlClient.SqlException
                If Trans.Connection IsNot Nothing Then
                    MsgBox("An exception of type " & exError.GetType().ToString() & " was encountered while attempting to roll back the transaction.")
                End If
            End Try
            MsgBox("Data Not Inserted " & Chr(13) & "An exception of type " & ex.GetType().ToString() & " was encountered while inserting the data.")
            Exit Sub
        Finally
            CmdCommit.Parameters.Clear()
            ' Parameters are cleared and the command, connection and transaction are released on
            ' every path, including the early validation exits.
            CmdCommit.Dispose() : ConCommit.Close() : Trans.Dispose()
        End Try

        ' Success needs both the header insert and the last line insert to have affected rows;
        ' only then is the form reset for the next entry.
        If inD > 0 And y > 0 Then
            MsgBox("Record Is Successfully Inserted !!", , MsgTitle)
            NewData()
        Else
            MsgBox("Record Is Not Inserted !!", , MsgTitle)
        End If
    End Sub

End Class
End Namespace
