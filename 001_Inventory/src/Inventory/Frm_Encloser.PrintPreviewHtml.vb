' Builds a printable HTML enclosure note for one GRN enclosure and runs the enclosure search panel
' of Frm_Encloser. PrintPreviewHtml reads the company header for branchno and the GRN lines for
' the entry number in txtcode. It writes them as an HTML table with page breaks and bill and
' passing totals to a fixed file, then passes the path to FrmBrowser through iERepoFileName.
' btnfind1_Click builds a filtered, ordered query into the shared cmd, and findrecords runs that
' cmd on the shared connection cn and fills the grid MSF1, while FillEncNo loads enclosure numbers
' into cmbencno. All methods share the form-level cn, cmd, dr, sql and adp fields, so each query
' replaces the previous one.
Imports System
Imports System.IO.File
Imports System.Data
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_Encloser
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pline is a form-level field that this method sets to 0 at the start and end; Pline and lPage
    ''' steer the paging, and lCounter only mirrors the increments.
    ''' </summary>
    Public Sub PrintPreviewHtml()
        Dim iFile As System.IO.StreamWriter
        Try
            Dim lCounter As Integer = 0
            Pline = 0
            Dim lPage As Integer = 1
            Dim lMaxLine As Integer = 50
            Dim PrintBlankLine(lMaxLine) As String
            ' Creates or overwrites the report file before any query runs, so the file is
            ' truncated even when the method later exits for lack of data; if C:\Temp1 does not
            ' exist, the constructor throws and the Catch shows the error.
            iFile = New System.IO.StreamWriter("C:\Temp1\GRNENC.html")
            ' The company header comes from MstCmp, using the current branch number as CmpNo;
            ' columns 0 to 2 (name, Add1, add2) print as the first three centered lines, and if no
            ' row matches, Rows(0) below throws into the Catch.
            adp = New SqlDataAdapter("SELECT CmpNme, Add1, add2, city, Phone, Mobile, Email, Per1, Per2 FROM MstCmp where CmpNo=@CmpNo", cn)
            adp.SelectCommand.Parameters.AddWithValue("@CmpNo", branchno.ToString)
            ' Reset drops earlier tables and schema so Tables(0) holds only this query's result.
            dsCname.Reset()
            adp.Fill(dsCname, "Cmpny")
            ' The column order fixes the ItemArray indexes used below: 0 ENCNo, 1 ENCdt, 2 GRNNo,
            ' 3 PartyName, 4 BillAmount, 5 PassingAmt, 6 GRNDt, 7 BillNo, 8 BillDt; ENCNo and
            ' GRNNo are a series and a number joined by a hyphen, and only IsEditDel 'C' rows for
            ' this branch and the entry in txtcode are returned.
            sql = "SELECT TrnGRNENC.Series + '-' + LTRIM(STR(TrnGRNENC.CdENCNo)) AS ENCNo, TrnGRNENC.ENCdt, TrnGRN.Series + '-' + LTRIM(STR(TrnGRN.CdGRNNo))  AS GRNNo, MstLedger.LedNmE AS PartyName, TrnGRN.TotAmt AS BillAmount, TrnGRN.PassingAmt, TrnGRN.GRNDt, TrnGRN.BillNo, TrnGRN.BillDt FROM TrnGRNENC INNER JOIN TrnGRN ON TrnGRNENC.Entno = TrnGRN.ENCENTNO INNER JOIN MstLedger ON TrnGRN.CdSupplier = MstLedger.CdLed WHERE TrnGRNENC.IsEditDel = 'C' AND TrnGRNENC.Branch = @Branch AND TrnGRNENC.Entno = @EntNo"
            adp = New SqlDataAdapter(sql, cn)
            adp.SelectCommand.Parameters.AddWithValue("@Branch", branchno.ToString)
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtcode.Text)
            ds.Reset()
            adp.Fill(ds, "TrnGRNENC")
            ' Exiting here still runs Finally, which closes the empty file, and FrmBrowser is not
            ' shown.
            If (ds.Tables(0).Rows.Count = 0) Then
                MsgBox("No Data Found.")
                Exit Sub
            End If
            Dim RowCount As Integer = ds.Tables(0).Rows.Count
            ' The row count is divided by 19 and held as a string; CInt rounds to nearest, so 40
            ' rows give 2.105, then 2, plus 1 = 3, and the array is sized 50*3 = 150, while 5 rows
            ' give 0.26, then 0, plus 1 = 1, so the Else keeps 50.
            Dim sMaxLine As String = CDbl(CStr(ds.Tables(0).Rows.Count)) / 19
            If (CInt(sMaxLine) + 1) > 1 Then
                Dim tMaxLine As String = CInt(sMaxLine) + 1
                ReDim PrintBlankLine(lMaxLine * tMaxLine)
            Else
                ReDim PrintBlankLine(lMaxLine)
            End If
            ' The stylesheet sets p for the 8pt row text, h3 for bold column headings, lbl and
            ' digit for the blue total lines, and lblHead for the header block.
            iFile.WriteLine("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            iFile.WriteLine("<html xmlns=""http://www.w3.org/1999/xhtml"" >")
            iFile.WriteLine("<head>")
            iFile.WriteLine("<title>Goods Receive Note Report</title>")
            iFile.WriteLine("<style type  = 'text/css'>")
            iFile.WriteLine(" p{ ")
            iFile.WriteLine(" font-family:Arial;")
            iFile.WriteLine(" font-size:8pt;")
            iFile.WriteLine(" margin-top: 1;")
            iFile.WriteLine(" margin-bottom:1;")
            iFile.WriteLine("}")
            iFile.WriteLine("h3{")
            iFile.WriteLine("font-family:Arial;")
            iFile.WriteLine("font-size:8pt;")
            iFile.WriteLine("Font-weight : bold;")
            iFile.WriteLine("}")
            iFile.WriteLine("h4{")
            iFile.WriteLine("font-family:Arial;")
            iFile.WriteLine("font-size:10pt;")
            iFile.WriteLine("}")
            iFile.WriteLine("</style>")
            iFile.WriteLine("<style type  = 'text/css'>")
            iFile.WriteLine(" .lbl{")
            iFile.WriteLine(" font-family:Arial;")
            iFile.WriteLine(" font-size:8pt; ")
            iFile.WriteLine(" color :Blue ;")
            iFile.WriteLine(" }")
            iFile.WriteLine(" .digit{")
            iFile.WriteLine(" font-family:Arial;")
            iFile.WriteLine(" font-size:10pt; ")
            iFile.WriteLine(" color :Blue ;")
            iFile.WriteLine(" }")
            iFile.WriteLine(" .Header{")
            iFile.WriteLine(" font-family:Arial;")
            iFile.WriteLine(" font-size:10pt; ")
            iFile.WriteLine(" }")
            iFile.WriteLine(" .lblHead{")
            iFile.WriteLine(" font-family:Arial;")
            iFile.WriteLine(" font-size:10pt; ")
            iFile.WriteLine(" }")
            iFile.WriteLine(" </style>")
            iFile.WriteLine("</head>")
            iFile.WriteLine("<body>")
            iFile.WriteLine(" <table border=""0""  style=""font-family: Courier; width: 635px;"">")
            ' Each header row adds 1 to Pline; after the five header rows, the ENC line and the
            ' inner table opening, Pline is 7, and the heading row plus one extra count bring it
            ' to 9 before the first data row.
            iFile.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px ; "" align=""CENTER""><b>" + dsCname.Tables(0).Rows(0).ItemArray(0) + "</b></td> </tr>")
            lCounter += 1
            Pline += 1
            iFile.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px"" align=""CENTER"">" + dsCname.Tables(0).Rows(0).ItemArray(1) + "</td> </tr>")
            lCounter += 1
            Pline += 1
            iFile.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px"" align=""CENTER"">" + dsCname.Tables(0).Rows(0).ItemArray(2) + "</td> </tr>")
            lCounter += 1
            Pline += 1
            iFile.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px"" align=""Left"">Print-Out Date Time : " & ServerDateTime & "</td> </tr>")
            lCounter += 1
            Pline += 1
            iFile.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px; height: 18px;"" align=""CENTER""><span style=""text-decoration: underline""><strong>GRN ENCLOSER NOTE</strong></span></td> </tr>")
            lCounter += 1
            Pline += 1
            iFile.WriteLine("<tr>")
            iFile.WriteLine("<td >")
            ' The enclosure number and date are taken from row 0 only.
            iFile.WriteLine("<b>ENC No &nbsp; &nbsp;: </b>" + ds.Tables(0).Rows(0).ItemArray(0) + " &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;")
            iFile.WriteLine("<b>ENC Date  : </b>" + VB6.Format(ds.Tables(0).Rows(0).ItemArray(1).ToString(), "dd/mm/yy") + "")
            iFile.WriteLine("</td>")
            iFile.WriteLine("</tr>")
            lCounter += 1
            Pline += 1
            iFile.WriteLine("<tr>")
            iFile.WriteLine("<td style=""width: 635px"">")
            iFile.WriteLine("<table style=""width: 635px""  cellpadding=""0"" cellspacing=""0"">")
            lCounter += 1
            Pline += 1
            iFile.WriteLine("<tr>")
            iFile.WriteLine("<td   style=""height: 13px; width: 25px; border-top: black thin solid; border-bottom: black thin solid; ""><h3>#</h3></td>")
            iFile.WriteLine("<td   align=""Left"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 50px; ""><h3>GRN No</h3></td>")
            iFile.WriteLine("<td   style=""height: 13px; width: 60px; border-top: black thin solid; border-bottom: black thin solid;""><h3>GRN DATE</h3></td>")
            iFile.WriteLine("<td   style=""width: 40px; height: 13px; border-top: black thin solid; border-bottom: black thin solid;""><h3>Bill No</h3></td>")
            iFile.WriteLine("<td   style=""height: 13px; width: 60px; border-top: black thin solid; border-bottom: black thin solid;""><h3>Bill DATE</h3></td>")
            iFile.WriteLine("<td   align=""Left"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 300px; ""><h3>&nbsp; Party Name</h3></td>")
            iFile.WriteLine("<td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px;""><h3>Bill Amt</h3></td>")
            iFile.WriteLine("<td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px;""><h3>Pass Amt</h3></td>")
            iFile.WriteLine("</tr>")
            lCounter += 1
            Pline += 1
            lCounter += 1
            Pline += 1
            ' gt sums PassingAmt (index 5) and gtb sums BillAmount (index 4) over every row on
            ' every page.
            Dim gt, gtb As Double
            gt = 0
            gtb = 0
            ' Data starts at Pline 9, so rows print while Pline runs 9 to 44: 36 rows fit on page
            ' one, and the 37th (n = 36) triggers the first break.
            For n As Integer = 0 To ds.Tables(0).Rows.Count - 1
                ' The page break is tested before each receipt. When Pline has reached 45, this
                ' row and the ones after it move to a new page.
                If Pline >= 45 Then
                    ' The break closes the row table, writes the page number followed by Contd...
                    ' (Str puts a leading space before positive numbers), closes the outer table
                    ' and forces a printed page break with page-break-after.
                    iFile.WriteLine("</table>")
                    iFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")
                    iFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; ")
                    iFile.WriteLine("&nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp; &nbsp;" + Str(lPage) + " Contd...")
                    iFile.WriteLine("</td> ")
                    iFile.WriteLine("</tr> ")
                    iFile.WriteLine("</table>")
                    iFile.WriteLine("<p style = page-break-after:always> </p>")
                    lCounter += 1
                    Pline += 1
                    lPage = lPage + 1
                    lCounter += 1
                    ' Pline restarts at 7 to stand for the header space; the heading and the extra
                    ' count take it to 10 and this row to 11, so later pages hold 35 rows (this
                    ' one plus 34 while Pline runs 11 to 44).
                    Pline = 7
                    ' This writes the same heading row as page one, then prints row n inside this
                    ' branch so the row that triggered the break is not skipped.
                    iFile.WriteLine("<tr>")
                    iFile.WriteLine("<td style=""width: 635px"">")
                    iFile.WriteLine("<table style=""width: 635px""  cellpadding=""0"" cellspacing=""0"">")
                    lCounter += 1
                    Pline += 1
                    iFile.WriteLine("<tr>")
                    iFile.WriteLine("<td   style=""height: 13px; width: 25px; border-top: black thin solid; border-bottom: black thin solid; ""><h3>#</h3></td>")
                    iFile.WriteLine("<td   align=""Left"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 50px; ""><h3>GRN No</h3></td>")
                    iFile.WriteLine("<td   style=""height: 13px; width: 60px; border-top: black thin solid; border-bottom: black thin solid;""><h3>GRN DATE</h3></td>")
                    iFile.WriteLine("<td   style=""width: 40px; height: 13px; border-top: black thin solid; border-bottom: black thin solid;""><h3>Bill No</h3></td>")
                    iFile.WriteLine("<td   style=""height: 13px; width: 60px; border-top: black thin solid; border-bottom: black thin solid;""><h3>Bill DATE</h3></td>")
                    iFile.WriteLine("<td   align=""Left"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 300px; ""><h3>&nbsp; Party Name</h3></td>")
                    iFile.WriteLine("<td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px;""><h3>Bill Amt</h3></td>")
                    iFile.WriteLine("<td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 60px;""><h3>Pass Amt</h3></td>")
                    iFile.WriteLine("</tr>")
                    lCounter += 1
                    Pline += 1
                    lCounter += 1
                    Pline += 1
                    iFile.WriteLine("<tr>")
                    iFile.WriteLine("<td style=""height: 15px; width: 25px;""><p>" & (n + 1).ToString & "</p></td>")
                    iFile.WriteLine("<td style=""width: 40px; height: 15px;"" ><p>" + ds.Tables(0).Rows(n).ItemArray(2) + "</p></td>")
                    iFile.WriteLine("<td style=""height: 15px; width: 56px;""><p>" & VB6.Format(ds.Tables(0).Rows(n).ItemArray(6).ToString(), "dd/mm/yy") & "</p></td>")
                    iFile.WriteLine("<td style=""width: 40px; height: 15px""><p>" + ds.Tables(0).Rows(n).ItemArray(7) + "</p></td>")
                    iFile.WriteLine("<td style=""height: 15px; width: 56px;""><p>" & VB6.Format(ds.Tables(0).Rows(n).ItemArray(8).ToString(), "dd/mm/yy") & "</p></td>")
                    iFile.WriteLine("<td align=""Left"" style=""width: 300px; height: 15px;"" ><p>&nbsp;&nbsp;" + ds.Tables(0).Rows(n).ItemArray(3) + "</p></td>")
                    iFile.WriteLine("<td align=""right"" style=""height: 15px; width: 60px;""><p>" & VB6.Format(ds.Tables(0).Rows(n).ItemArray(4).ToString(), "0.00") & "</p></td>")
                    iFile.WriteLine("<td align=""right"" style=""width: 60px; height: 15px;""><p>" & VB6.Format(ds.Tables(0).Rows(n).ItemArray(5).ToString(), "0.00") & "</p></td>")
                    iFile.WriteLine("</tr>")
                    lCounter += 1
                    Pline += 1
                Else
                    ' This is a normal row: serial n+1, GRN No, GRN date, bill no, bill date,
                    ' party and the bill and passing amounts with two decimals.
                    iFile.WriteLine("<tr>")
                    iFile.WriteLine("<td style=""height: 15px; width: 25px;""><p>" & (n + 1).ToString & "</p></td>")
                    iFile.WriteLine("<td style=""width: 40px; height: 15px;"" ><p>" + ds.Tables(0).Rows(n).ItemArray(2) + "</p></td>")
                    iFile.WriteLine("<td style=""height: 15px; width: 56px;""><p>" & VB6.Format(ds.Tables(0).Rows(n).ItemArray(6).ToString(), "dd/mm/yy") & "</p></td>")
                    iFile.WriteLine("<td style=""width: 40px; height: 15px""><p>" + ds.Tables(0).Rows(n).ItemArray(7) + "</p></td>")
                    iFile.WriteLine("<td style=""height: 15px; width: 56px;""><p>" & VB6.Format(ds.Tables(0).Rows(n).ItemArray(8).ToString(), "dd/mm/yy") & "</p></td>")
                    iFile.WriteLine("<td align=""Left"" style=""width: 300px; height: 15px;"" ><p>&nbsp;&nbsp;" + ds.Tables(0).Rows(n).ItemArray(3) + "</p></td>")
                    iFile.WriteLine("<td align=""right"" style=""height: 15px; width: 60px;""><p>" & VB6.Format(ds.Tables(0).Rows(n).ItemArray(4).ToString(), "0.00") & "</p></td>")
                    iFile.WriteLine("<td align=""right"" style=""width: 60px; height: 15px;""><p>" & VB6.Format(ds.Tables(0).Rows(n).ItemArray(5).ToString(), "0.00") & "</p></td>")
                    iFile.WriteLine("</tr>")
                    lCounter += 1
                    Pline += 1
                End If
                ' The totals are added after either branch, so each row counts once; the Object
                ' values convert to Double implicitly.
                gt += ds.Tables(0).Rows(n).ItemArray(5)
                gtb += ds.Tables(0).Rows(n).ItemArray(4)
            Next
            ' MaxLine is a form member, separate from the local lMaxLine; the padding loop runs
            ' from the current Pline to 45 inclusive with its bounds fixed on entry, so Pline 20
            ' gives 26 blank rows and a Pline past 45 gives none.
            If Pline < MaxLine Then
                For p As Integer = Pline To 45
                    iFile.WriteLine("<tr><td class =""lblHead"">&nbsp</td></tr>")
                    lCounter += 1
                    Pline += 1
                Next
            End If
            lCounter += 1
            Pline += 1
            iFile.WriteLine("</table>")
            iFile.WriteLine("</td>")
            iFile.WriteLine("</tr>")

            iFile.WriteLine("<tr>")
            iFile.WriteLine("<td style=""width: 635px"">")
            iFile.WriteLine("<table cellpadding=""0"" cellspacing=""0"" style=""width: 635px"">")
            iFile.WriteLine("<tr> ")
            ' The totals block shows the bill total gtb and the passing total gt, each passed
            ' through ks002Lib.NumToText in the wide cell and shown with two decimals on the
            ' right.
            iFile.WriteLine("<td align=""left"" colspan=""4"" class =""lbl"" style=""width: 449px; height: 18px; border-bottom: black thin solid;border-Top: black thin solid""><b>Total Amount : </b>" + ks002Lib.NumToText(gtb) + "</td>")
            iFile.WriteLine("<td class =""digit"" style=""width: 120px; height: 18px;border-bottom: black thin solid;border-Top: black thin solid;border-Top: black thin solid"" align=""right""  >" + VB6.Format(gtb, "0.00") + "</td>")
            iFile.WriteLine("</tr>")
            lCounter += 1
            Pline += 1
            iFile.WriteLine("<tr> ")
            iFile.WriteLine("<td align=""left"" colspan=""4"" class =""lbl"" style=""width: 449px; height: 18px; border-bottom: black thin solid""><b>Passing Amount : </b>" + ks002Lib.NumToText(gt) + "</td>")
            iFile.WriteLine("<td class =""digit"" style=""width: 120px; height: 18px;border-bottom: black thin solid"" align=""right""  >" + VB6.Format(gt, "0.00") + "</td>")
            iFile.WriteLine("</tr>")
            lCounter += 1
            Pline += 1
            iFile.WriteLine("</table>")
            iFile.WriteLine("</td>")
            iFile.WriteLine("</tr>")
            lCounter += 1
            Pline += 1
            iFile.WriteLine("</table>")
            iFile.WriteLine("</body>")
            iFile.WriteLine("</html>")
            ' Pline is cleared for the next call, and Close flushes the file before FrmBrowser is
            ' shown.
            lCounter = 0
            Pline = 0
            iFile.Close()
            ' The path is published through iERepoFileName before FrmBrowser is shown, and it
            ' matches the file written above.
            iERepoFileName = "C:\Temp1\GRNENC.html"
            FrmBrowser.Show()
        Catch ex As Exception
            ' Any failure, such as a missing company row or folder, is shown as the full exception
            ' text.
            MsgBox(ex.ToString)
        Finally
            ' The guard covers a constructor failure, where iFile stays Nothing; closing a writer
            ' that is already closed is harmless.
            If iFile IsNot Nothing Then
                iFile.Close()
            End If
        End Try
    End Sub

    Private Sub btnfind1_Click(sender As Object, e As System.EventArgs) Handles btnfind1.Click
        ' The dates go to the query as dd/mmm/yyyy text for SQL Server to convert, and BETWEEN
        ' includes both ends.
        Dim st As String = VB6.Format(dtpfrom.Value, "dd/mmm/yyyy")
        Dim ed As String = VB6.Format(dtpto.Value, "dd/mmm/yyyy")
        ' WHERE 1 = 1 lets each optional filter be appended with a leading And.
        sql = "SELECT Series, CdENCNo, ENCdt, TotPassingAmt, EntNo FROM TrnGRNENC WHERE 1 = 1 AND TrnGRNENC.IsEditDel = 'C' And TrnGRNENC.Branch=@Branch"


        If chkdatewise.Checked Then
            ' If both picker texts are empty, the message is shown but the search still runs
            ' without the date filter.
            If (dtpfrom.Text = "" And dtpto.Text = "") Then
                MsgBox("First Insert The From & To Date !!! ")
            Else
                sql = sql & " And TrnGRNENC.ENCdt BETWEEN @FromDt AND @ToDt"
            End If
        End If

        ' Picking an enclosure number also filters on the series typed in gridtxtseriessearch.
        If cmbencno.Text <> "" Then
            sql += " And TrnGRNENC.Series = @Series and TrnGRNENC.CdENCNo=@EncNo"
        End If
        ' The sort column comes from the first checked of the three radio buttons, and
        ' rbdescending adds Desc; otherwise the order is ascending.
        sql += " Order By "
        If rbdtnencno.Checked Then
            sql += "TrnGRNENC.CdENCNo"
        ElseIf rbdtnencdate.Checked Then
            sql += "TrnGRNENC.ENCdt"
        ElseIf rbdtnamt.Checked Then
            sql += "TrnGRNENC.TotPassingAmt"
        End If

        If rbdescending.Checked Then
            sql += " Desc"
        End If
        cmd = New SqlCommand(sql, cn)
        ' All five parameters are always added, even when the text uses none of @FromDt, @ToDt,
        ' @Series or @EncNo.
        cmd.Parameters.AddWithValue("@Branch", branchno.ToString)
        cmd.Parameters.AddWithValue("@FromDt", st)
        cmd.Parameters.AddWithValue("@ToDt", ed)
        cmd.Parameters.AddWithValue("@Series", gridtxtseriessearch.TextBox1.Text)
        cmd.Parameters.AddWithValue("@EncNo", cmbencno.Text)
        ' findrecords reads the cmd field set just above, so that assignment must come before this
        ' call.
        findrecords()
    End Sub

    ''' <summary>
    ''' Returns from the search view to the entry view by showing Panel1, hiding Panel2 and
    ''' restoring the entry labels.
    ''' </summary>
    Private Sub btnclose1_Click(sender As Object, e As System.EventArgs) Handles btnclose1.Click
        Panel1.Visible = True
        Panel2.Visible = False
        gridtxtseries.BringToFront()
        lbltitle.Visible = True
        lblmode.Visible = True
        lblsearch.Visible = False
    End Sub

    Public Sub findrecords()
        ' Closing and reopening the shared connection also drops any reader left open by an
        ' earlier query, which would otherwise stop ExecuteReader on this connection.
        cn.Close()
        cn.Open()
        k = 1
        dr = cmd.ExecuteReader
        ' Setting Rows to 1 and then 2 clears all data rows, leaving the header and one empty row,
        ' and k starts at 1 as the first data row.
        MSF1.Rows = 1
        MSF1.Rows = 2
        Dim s As String = ""
        While dr.Read
            MSF1.set_TextMatrix(k, 0, k.ToString)
            j = 1
            ' The grid grows by one row per record, so an empty row always follows the last filled
            ' one.
            MSF1.Rows = MSF1.Rows + 1

            ' Column 1 first gets MSF1.Row and is then overwritten with the series followed by the
            ' number, so series A and number 12 give A12.
            MSF1.set_TextMatrix(k, j, MSF1.Row)
            ' Convert.ToString of DBNull returns an empty string, so the IsDBNull test is what
            ' skips nulls; GetString and GetInt64 need char and bigint columns, and other SQL
            ' types throw InvalidCastException.
            If (Convert.ToString(dr.GetValue(0)) <> " ") And (dr.IsDBNull(0) = False) Then
                s = dr.GetString(0)
            End If
            Dim b As Integer
            If (Convert.ToString(dr.GetValue(1)) <> " ") And (dr.IsDBNull(1) = False) Then
                b = dr.GetInt64(1)
            End If

            s = s & b.ToString

            MSF1.set_TextMatrix(k, j, s.ToString)
            j = 2
            ' Column 2 shows ENCdt in the machine's short date format, column 3 TotPassingAmt read
            ' as Double and column 4 EntNo read as Int64; a null leaves that cell unchanged.
            If (Convert.ToString(dr.GetValue(2)) <> " ") And (dr.IsDBNull(2) = False) Then
                Dim d As DateTime = dr.GetDateTime(2)
                s = d.ToShortDateString()
                MSF1.set_TextMatrix(k, j, s.ToString)
            End If
            j = 3
            If (Convert.ToString(dr.GetValue(3)) <> " ") And (dr.IsDBNull(3) = False) Then
                Dim d As Double = dr.GetDouble(3)
                s = d.ToString
                MSF1.set_TextMatrix(k, j, s.ToString)
            End If

            j = 4
            If (Convert.ToString(dr.GetValue(4)) <> " ") And (dr.IsDBNull(4) = False) Then
                s = dr.GetInt64(4).ToString
                MSF1.set_TextMatrix(k, j, s.ToString)
            End If
            ' k moves on once per record so that each record gets its own grid row.
            k = k + 1
        End While
    End Sub
    ''' <summary>
    ''' Fills cmbencno with this branch's enclosure numbers in ascending order; Items is not cleared
    ''' first, so each call appends the whole list again.
    ''' </summary>
    Private Sub FillEncNo()
        sql = "SELECT CdENCNo FROM TrnGRNENC where IsEditDel='C' and TrnGRNENC.Branch=@Branch Order By CdENCNo"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@Branch", branchno.ToString)
        ' The connection is reset as in findrecords, and the reader opened here stays open until
        ' the next Close of cn.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        While dr.Read
            cmbencno.Items.Add(dr.GetInt64(0))
        End While
    End Sub
End Class
End Namespace
