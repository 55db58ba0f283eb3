' Builds a finished-goods inward report over a chosen date range and sends it to a browser view, a
' text printout or Excel. Load presets the date pickers from the server date and the
' fromdate/todate range, shows the user's rights as letters, and restores the saved output type
' from an INI file, which the combo box handler writes back on every change. The print handler
' checks the printing right, reads the company name for the header, runs the grouped inward query,
' rebuilds the column layout rows in R_Set1, then exports the query result in the chosen format.
Imports KS002.Class1
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Public Class Frm_FinishGoodsInwardEntryReport
    Dim URights As URR
    ''' <summary>
    ''' INI file shared by Load, which reads the output type, and ComboBox1_TextChanged, which saves
    ''' it.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Private sValue As String
    Private Sub Frm_FnishGoodsInwardEntryReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        chkeqp.Hide()
        lblFGno.Hide()
        gridtxtFGNo.Hide()
        ServerDate()
        ' If the server date lies inside fromdate..todate, the "to" picker shows today; otherwise
        ' both pickers show the range ends. For a range 1 Apr to 31 Mar and a server date of 10
        ' Jun, the pickers show 1 Apr to 10 Jun.
        If CDate(ServerDateTime) >= fromdate And CDate(ServerDateTime) <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If

        Call Get_Right(UserCode, MDIParent1.FINISHGOODSINWARDREPORTToolStripMenuItem.Tag, branch, 1, URights)
        ' One letter is added for each granted right, so Add plus Printing gives "AP".
        Dim RightStr As String
        RightStr = ""
        If URights.Add = 1 Then RightStr = RightStr & "A"
        If URights.Edit = 1 Then RightStr = RightStr & "E"
        If URights.Del = 1 Then RightStr = RightStr & "D"
        If URights.Fshow = 1 Then RightStr = RightStr & "F"
        If URights.VEIW = 1 Then RightStr = RightStr & "V"
        If URights.Printing = 1 Then RightStr = RightStr & "P"
        LblRight.Text = RightStr


        ' A missing or empty value falls back to WIN; any other stored value is shown as it is.
        sValue = INIRead(sPath, "Production_RPT_Type", "Production RPT Type", "")
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            ComboBox1.Text = "WIN"
        Else
            ComboBox1.Text = sValue
        End If

    End Sub


    ''' <summary>
    ''' frmset runs after InitializeComponent, so it receives a form whose controls already exist.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Call frmset(Me)
    End Sub
    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        ' An emptied combo box is saved as WIN, matching the default used in Load. Setting the
        ' text in Load also raises this handler whenever the text changes.
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "Production_RPT_Type", "Production RPT Type", "WIN")
        Else
            INIWrite(sPath, "Production_RPT_Type", "Production RPT Type", ComboBox1.Text)
        End If
    End Sub
    Dim cmd As SqlClient.SqlCommand
    Dim dr As SqlClient.SqlDataReader
    Dim hfqry As String
    ''' <summary>
    ''' Header lines for the export: t1 company name, t2 date range, t3 print time, t5 title; t4 is
    ''' never assigned in this class.
    ''' </summary>
    Dim t1, t2, t3, t4, t5 As String
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' Without the printing right the button stays disabled after this click, so later clicks
        ' do nothing.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If Not btnprint1.Enabled Then Exit Sub
        Dim AcRSet, AcRSet2 As New ADODB.Recordset
        Dim cTDate, cFDate As String
        hfqry = ""
        ' The same dd/mmm/yyyy strings appear in the header text t2 and as literals in the date
        ' filter.
        cTDate = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        cFDate = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp  "
        AcRSet.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        t2 = "DATE : " & cFDate & " TO " & cTDate & ""
        If AcRSet.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            AcRSet.Close()
            Exit Sub
        End If
        t1 = AcRSet.Fields("CmpNme").Value
        AcRSet.Close()
        ' hfqry was just reset to empty, so the first branch is the one taken whenever both
        ' pickers hold text.
        If Not dtpickerto.Text = "" And Not dtpickerfrom.Text = "" Then
            If hfqry = "" Then
                hfqry = " where TrnFGIInward.InwDate between '" & cFDate & "' and '" & cTDate & "'"
            Else

                hfqry = hfqry & " and TrnFGIInward.InwDate between '" & cFDate & "' and '" & cTDate & "'"
            End If
        End If
        ' Total is weight times quantity, for example 2.5 x 40 = 100. Lines for the same machine,
        ' date and item appear once, with their quantities added together.
        sql = "SELECT  TrnFGIInward.EQPNo, TrnFGIInward.InwDate, MstItm.ItemNmE, MstItm.ItWeight, SUM(TrnFGIInwardL.InwQty) AS InwQty,  MstItm.ItWeight * SUM(TrnFGIInwardL.InwQty) AS Total,TrnEQP.Series,TrnEQP.DocNo " & _
        "FROM TrnFGIInward INNER JOIN TrnFGIInwardL ON TrnFGIInward.Entno = TrnFGIInwardL.EntNo " & _
        "INNER JOIN TrnEQP ON TrnFGIInward.EQPNo = LTRIM(RTRIM(TrnEQP.Series)) + '-' + LTRIM(RTRIM(TrnEQP.DocNo)) " & _
        "Inner Join MstItm ON TrnFGIInwardL.CdItem = MstItm.CdItem  " & hfqry & _
        " AND TrnFGIInward.IsEditDel = 'C'  AND (TrnFGIInward.EQPNo IN (SELECT Series + '-' + LTRIM(STR(DocNo)) AS MacNo FROM TrnEQP  WHERE  (Series IS NOT NULL) AND (DocNo IS NOT NULL))) " & _
        "GROUP BY TrnEQP.Series,TrnEQP.DocNo,TrnFGIInward.EQPNo, MstItm.ItemNmE, MstItm.ItWeight, TrnFGIInward.InwDate ORDER BY TrnEQP.Series,TrnEQP.DocNo,TrnFGIInward.InwDate"

        ' The query matches EQPNo against the trimmed Series and DocNo joined by "-". For example,
        ' Series "M" with DocNo 5 gives "M-5". It keeps only entries whose IsEditDel is 'C' and
        ' sorts them by machine, then by date.
        AcRSet.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

        If AcRSet.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            AcRSet.Close()
            Exit Sub
        Else
            ' The layout rows are deleted first, so the read below normally finds none and the
            ' five column rows are inserted fresh.
            cn1.Execute("Delete From R_Set1 where ReportName='FIGINWARDRpt'")
            sql = "select * from R_Set1 where ReportName='FIGINWARDRpt'"
            cn.Close()
            cn.Open()
            cmd = New SqlClient.SqlCommand(sql, cn)
            dr = cmd.ExecuteReader
            If dr.Read Then
            Else
                ' Each call names a result column with its heading. The three numeric columns also
                ' carry "0.00" and EQPNo where the two text columns leave those arguments blank.
                Inst_RSet1("InwDate", "Inword Date", 20, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "FIGINWARDRpt", "N", "")
                Inst_RSet1("ItemNmE", "Item Name", 30, 1, "T", "L", 1, "", "", "", "", "", "Y", "", "", "FIGINWARDRpt", "N", "")
                Inst_RSet1("ItWeight", "Item Weight", 13, 1, "N", "R", 1, "0.00", "EQPNo", "", "EQPNo", "", "Y", "", "", "FIGINWARDRpt", "N", "")
                Inst_RSet1("InwQty", "Quantity", 8, 1, "N", "R", 1, "0.00", "EQPNo", "", "EQPNo", "", "Y", "", "", "FIGINWARDRpt", "N", "")
                Inst_RSet1("Total", "Total Weight", 13, 1, "N", "R", 1, "0.00", "EQPNo", "", "EQPNo", "", "Y", "", "", "FIGINWARDRpt", "N", "")
            End If
            ' The layout is read back ordered by AutoNo and passed to Set_Repot_Format before any
            ' export uses AcRSet.
            sql = "select * from R_Set1 where ReportName='FIGINWARDRpt' order By AutoNo"
            AcRSet2.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            If AcRSet2.EOF Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                AcRSet2.Close()
                AcRSet.Close()
                Exit Sub
            End If
            ks002Lib.Set_Repot_Format(AcRSet2)
            iERepoFileName = "C:\temp1\2.html"
            t5 = "Production Report"

            ServerDate()
            ' WIN writes C:\temp1\2.html and opens FrmBrowser. DOS writes C:\temp1\2.txt and
            ' starts dpnt.exe on it. EXCEL exports directly. Any other value produces no output,
            ' but both recordsets are still closed.
            If ComboBox1.Text = "WIN" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.HTML_Export(AcRSet, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
                FrmBrowser.PL = "L"
                FrmBrowser.Show()
            ElseIf ComboBox1.Text = "DOS" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.Text_Rpt(AcRSet, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
            ElseIf ComboBox1.Text = "EXCEL" Then
                t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                ks002Lib.Excel_Export(AcRSet, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
            End If
            AcRSet.Close()
            AcRSet2.Close()
        End If
    End Sub

    ''' <summary>
    ''' Each panel redraws its group-box style through GropboxRePaint on every paint.
    ''' </summary>
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        Call GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        Call GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        Call GropboxRePaint(Panel5)
    End Sub

    ''' <summary>
    ''' The form background is redrawn through FormRePaint on every paint.
    ''' </summary>
    Private Sub Frm_FinishGoodsInwardEntryReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Call FormRePaint(Me)
    End Sub

End Class
End Namespace
