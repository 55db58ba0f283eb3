' Imports opening bill balances from an Excel workbook in two passes, and Button1's caption
' decides which pass runs. The check pass looks up each row's party name in MstLedger, writes the
' matching ledger code into column 15 and saves the workbook. If every name matched, it switches
' the caption to "Import Data" and locks the file box. The import pass then replaces earlier
' imported purchase rows and rebuilds the opening ledger entries from them. The module-level cmd,
' i, cn, dr and sql are shared and reassigned on every step.
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Public Class Frm_BillToBillOpening
    Dim cmd As New SqlClient.SqlCommand
    Dim i As Integer
    Dim ledname As String
    Dim URights As URR

    Public Sub New()
        InitializeComponent()
        frmset(Me)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        balance_Process()
    End Sub
    ''' <summary>
    ''' Both passes read rows 3 to 1000 of the first worksheet of the workbook whose path is in
    ''' TextBox1.
    ''' </summary>
    Sub balance_Process()
        Dim xlPath = "C:\Windows\Dalmetix.ini"
        Dim md As String = Get_Desktop_Path() + "\C:\Documents and Settings\pc-2\Desktop\hhhh\ZALMETRO.xls"
        Dim merror As Boolean = False
        Dim dset As DataSet = Nothing
        Dim xlapp As Excel.Application = Nothing
        Dim xlBook As Excel.Workbook = Nothing
        Dim xlSheet As Excel.Worksheet
        xlSheet = Nothing
        xlapp = New Excel.Application
        xlapp.AlertBeforeOverwriting = False
        xlapp.DisplayAlerts = False
        xlBook = xlapp.Workbooks.Open(TextBox1.Text)
        xlSheet = xlapp.Worksheets(1)
        Dim dy As Integer = 0
        Dim ml As String = ""
        Dim rm As String = ""
        Dim invsno As String = ""
        Dim invdts As String = ""
        Dim ledcode As String = ""
        Dim ps As String = ""
        Dim exno As String = ""
        Dim tbamt As String = ""
        Dim rtyp As String = ""
        Dim ctyp As String = ""
        Dim dtt As String = ""
        Dim LedCd As String = ""
        Dim cdleda As String = ""
        Dim flag As Byte = 0


        Me.Cursor = Cursors.WaitCursor
        ' The check pass sets this caption only when no name was left unmatched, so the import
        ' pass reads a column 15 that the check pass filled and saved.
        If Button1.Text = "Import Data" Then

        Else
            i = 3
            Do While i <= 1000
                ps = xlSheet.Cells(i, 2).value
                invdts = xlSheet.Cells(i, 1).value
                ' A blank name at rows 3 to 10 is skipped. Past row 10, a blank sets i to 1000,
                ' the increment makes it 1001 and the loop ends.
                If ps <> "" Then
                    cmd = New SqlClient.SqlCommand("SELECT CdLed FROM MstLedger where lednme=@lednme", cn)
                    cmd.Parameters.AddWithValue("@lednme", ps)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read = True Then
                        cdleda = dr.Item(0).ToString
                        LedCd = dr.Item(0).ToString
                        ' Column 15 is where the import pass reads the ledger code.
                        xlSheet.Cells(i, 15).value = LedCd
                    Else
                        ' Scanning continues after a miss, so every matched row still gets its
                        ' code before the warning appears.
                        flag = 1
                    End If
                Else
                    If i > 10 Then
                        i = 1000
                    End If
                End If
                i = i + 1
            Loop
            ' The save also happens when flag is set, keeping the codes found so far.
            xlBook.Save()
            xlBook.Close()

            If flag = 1 Then
                Me.Cursor = Cursors.Default
                MsgBox("Please Check xls File")
                xlapp.Workbooks.Close()
                xlapp.Quit()
                TextBox1.ReadOnly = False
                Button1.Enabled = True
            Else
                Me.Cursor = Cursors.Default
                MsgBox("Excel is OK")
                xlapp.Quit()
                Button1.Text = "Import Data"
                TextBox1.ReadOnly = True
                Button1.Enabled = True
            End If
            Exit Sub

        End If
        Me.Cursor = Cursors.WaitCursor
        ' Clears rows tagged 'xlsopn' from a previous import before new rows are inserted.
        sql = "delete from trnpur where oth1 ='xlsopn'"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        cmd.ExecuteNonQuery()
        ' Also drops trnpurl lines whose entno no longer has a trnpur header with iseditdel 'c'.
        sql = " delete from trnpurl where entno not in (select entno from trnpur where iseditdel='c')"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        cmd.ExecuteNonQuery()


        i = 3
        Do While i <= 1000
            ' Column map: 1 date, 2 party, 3 invoice number, 11 amount, 15 ledger code from the
            ' check pass.
            ledcode = xlSheet.Cells(i, 15).value
            ps = xlSheet.Cells(i, 2).value
            invdts = xlSheet.Cells(i, 1).value
            tbamt = xlSheet.Cells(i, 11).value
            invsno = xlSheet.Cells(i, 3).value
            invdts = VB6.Format(invdts, "yyyy-mm-dd")
            ' Val reads leading digits, so the invoice "12A" gives 12 and is kept, while "A12" or
            ' a blank gives 0 and is skipped. A ledger code that is not positive also skips the
            ' row.
            If Val(invsno) <> 0 And Val(ledcode) > 0 Then
                sql = "insert into TrnPur( EntNo, InvNo, InvDT, PTyp, CCtyp, CdLed, PartyNm, Oth1, RegCol, AssVal, Ta15, RndOff, PurTyp, IsEditDel) "
                ' EntNo is the sheet row number, so row 5 becomes EntNo 5.
                sql = sql & " values(" & i.ToString & ", @InvNo" & _
                ", @InvDT,'T','R',"
                sql = sql & "@CdLed, @PartyNm" & _
                ",'XlsOPN' , 'R',@Amt, @Amt, 0, 'OPN' , 'C' )"
                cmd = New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@InvNo", invsno)
                cmd.Parameters.AddWithValue("@InvDT", invdts)
                cmd.Parameters.AddWithValue("@CdLed", ledcode)
                cmd.Parameters.AddWithValue("@PartyNm", ps)
                ' The single @Amt parameter fills both AssVal and Ta15.
                cmd.Parameters.AddWithValue("@Amt", tbamt)
                cn.Close()
                cn.Open()
                cmd.ExecuteNonQuery()
            End If
            i = i + 1
        Loop

        'Reset Ledger
        sql = ""
        ' One batch deletes earlier opening entries, then a cursor sums Ta15 per CdLed over the
        ' imported rows up to the fixed cutoff date. It inserts one credit line per ledger, so two
        ' rows of 500 and 300 for one ledger give a CrAmt of 800.
        sql = sql + " delete from trnledger where LedDesc ='Opn..' and etyp='opn' and entno='0000000'"
        sql = sql + " declare @Cdopn int "
        sql = sql + " declare @CdLEd int "
        sql = sql + " declare @Amt float "
        sql = sql + " set @Cdopn =100011 "
        sql = sql + " DECLARE Entno_C CURSOR FOR "
        sql = sql + " SELECT  CdLed, SUM(Ta15) as  Amt  FROM  TrnPur  "
        sql = sql + " WHERE oth1 ='xlsopn' and (InvDT <= CONVERT(DATETIME, '2012-04-01', 102)) GROUP BY CdLed"
        sql = sql + " OPEN Entno_C; "
        sql = sql + " FETCH NEXT FROM Entno_C into @CdLEd,@Amt "
        sql = sql + " WHILE @@FETCH_STATUS = 0 "
        sql = sql + "         Begin"
        sql = sql + " insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA)"
        sql = sql + " values('0000000','Opn','1','OpnBal','2012-04-01',@CdLEd,@cdOpn,'0',@Amt,'','',Null,'0','Opn..','LED')"
        sql = sql + " FETCH NEXT FROM Entno_C into @CdLEd,@Amt"
        sql = sql + " End"
        sql = sql + " close Entno_c"
        sql = sql + " DEALLOCATE Entno_C"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close() : cn.Open()
        cmd.ExecuteNonQuery()

        cn.Close()
        ' The workbook closes unsaved because this pass writes nothing to it.
        xlBook.Close(False)
        xlapp.Quit()
        Me.Cursor = Cursors.Default
        MsgBox("Data Inserted Successfully.....")
        ' Resetting the caption makes the next click run the check pass again.
        Button1.Text = "Check Excel"
        TextBox1.ReadOnly = False
        Button1.Enabled = True
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        OpenFileDialog1.ShowDialog()
        ' balance_Process opens the path placed in this box.
        TextBox1.Text = OpenFileDialog1.FileName
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    Private Sub Frm_BillToBillOpening_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Get_Right fills URights for this form's menu tag, the user and the branch.
        Get_Right(UserCode, MDIParent1.BillToBillOpening.Tag, branch, 1, URights)
        Dim ss = ""
        ' Each granted right adds one letter in a fixed order, so Add plus View shows "AV".
        If URights.Add = 1 Then
            ss = ss & "A"
        End If
        If URights.Edit = 1 Then
            ss = ss & "E"
        End If
        If URights.Del = 1 Then
            ss = ss & "D"
        End If
        If URights.Fshow = 1 Then
            ss = ss & "F"
        End If
        If URights.VEIW = 1 Then
            ss = ss & "V"
        End If
        If URights.Printing = 1 Then
            ss = ss & "P"
        End If
        LblRight.Text = ss
    End Sub

    Private Sub Frm_BillToBillOpening_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub
End Class
End Namespace
