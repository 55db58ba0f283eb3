' Builds a printable gate pass return slip and handles a few entry-form events. PrintPreviewHtml
' reads the company row, the gate pass header and its item lines from SQL Server, writes them as
' an HTML page to a fixed file, and opens FrmBrowser after storing that path in iERepoFileName.
' Only gate passes still marked IsEditDel = 'C' are found. btndelete1_Click sets that mark to 'D',
' after which the preview reports no data for the pass. The remaining handlers switch between
' entering items by code or by name, and filter keystrokes in the gate pass number search box.
Imports System.Data.SqlClient
Imports System.IO
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_GetPassReturn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the return slip for txtgatecode to a fixed HTML file and opens it in the browser
    ''' form. layout chooses between the signed layout (0) and the plain layout.
    ''' </summary>
    Public Sub PrintPreviewHtml(ByVal layout As Integer)
        ' Every failure inside the method, including a missing C:\Temp1 folder or an empty company
        ' table, ends in the Catch below, which shows the full exception text in a message box.
        Try

            Dim sr As StreamWriter, i As Integer, C As Integer, D As Integer, Str() As String, j As Integer, K As Integer
            Dim TotalPage As String, TotalPage1 As String
            Dim page2 As Integer
            Dim Notpage As Integer
            Dim NoOfitemsfirstpage, NoOfitemspage2 As Integer
            Dim sqty, samt As Double, i2 As Integer
            i = 0
            ' Pline counts the rows written to the current printed page. The item loop breaks the
            ' page at 27 and the blank padding fills up to 26. It is reset here and again at the
            ' end so that each preview starts from zero.
            Pline = 0
            C = 1
            D = MaxLine
            ' The StreamWriter opens C:\Temp1\GetPass1.html with append off, so each preview
            ' replaces the previous file's content.
            ReDim Str(D) : sr = New System.IO.StreamWriter("C:\Temp1\GetPass1.html")

            ' Company header lines come from MstCmp for the current branch. Concatenating branchno
            ' with "" turns Nothing into an empty string before it is bound as a parameter.
            adp = New SqlDataAdapter("SELECT CmpNme, Add1, add2, city, Phone, Mobile, Email, Per1, Per2 FROM MstCmp where CmpNo=@CmpNo", cn)
            adp.SelectCommand.Parameters.AddWithValue("@CmpNo", branchno & "")
            ' Reset drops any tables from an earlier fill, so Tables(0) below always refers to
            ' this query's result.
            dsCname.Reset()
            adp.Fill(dsCname, "Cmpny")

            ' This fetches the single header row for the entered entry number. Columns are read by
            ' position later: 0 Series, 1 GPNo, 2 GPDt, 3 party name, 4 and 5 the address lines, 6
            ' Purpose, 7 VehicleNo.
            adp = New SqlDataAdapter("SELECT dbo.TrnGPR.Series, dbo.TrnGPR.GPNo, dbo.TrnGPR.GPDt, dbo.MstLedger.LedNmE, dbo.MstLedger.Address1, dbo.MstLedger.Address2, dbo.TrnGPR.Purpose, dbo.TrnGPR.VehicleNo FROM dbo.TrnGPR INNER JOIN dbo.MstLedger ON dbo.TrnGPR.CdPartyNm = dbo.MstLedger.CdLed WHERE dbo.TrnGPR.EntNo = @EntNo AND dbo.TrnGPR.IsEditDel = 'C' AND dbo.TrnGPR.branchno = @branchno", cn)
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtgatecode.Text)
            adp.SelectCommand.Parameters.AddWithValue("@branchno", branchno & "")
            ds.Reset()
            adp.Fill(ds, "TrnGPR")

            ' Item lines use the same entry, status and branch filters as the header. Their column
            ' order (ItemNo, ItemNmE, Unit, Qty) must match the ItemArray indexes 0 to 3 used in
            ' the item loop.
            adp = New SqlDataAdapter("SELECT dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, dbo.TrnGPRL.Unit, dbo.TrnGPRL.Qty FROM dbo.TrnGPR INNER JOIN dbo.TrnGPRL ON dbo.TrnGPR.EntNo = dbo.TrnGPRL.EntNo INNER JOIN dbo.MstItm ON dbo.TrnGPRL.CdItem = dbo.MstItm.CdItem WHERE (dbo.TrnGPR.EntNo = @EntNo) AND (dbo.TrnGPR.IsEditDel = 'C') AND (dbo.TrnGPR.branchno = @branchno)", cn)
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtgatecode.Text)
            adp.SelectCommand.Parameters.AddWithValue("@branchno", branchno & "")
            dset.Reset()
            adp.Fill(dset, "TrnGPRL")
            ' Only the header is checked. A header with no item lines still prints, with the item
            ' table made entirely of blank padding rows. On this early exit the output file has
            ' been created but nothing has been written to it.
            If ds.Tables(0).Rows.Count = 0 Then
                MsgBox("No Data Found.")
                sr.Close()
                Exit Sub
            Else
            End If

            ' The page estimate is the item count plus MaxLine, divided by 50 and held as text.
            ' For example, 30 items with MaxLine at 40 give "70" and then "1.4".
            i2 = dset.Tables(0).Rows.Count
            TotalPage1 = dset.Tables(0).Rows.Count + D
            TotalPage = (TotalPage1 / 50)

            ' An estimate above one page sizes Str with five extra slots per estimated page beyond
            ' MaxLine plus the item count. Otherwise Str gets exactly MaxLine plus the item count.
            If TotalPage > 1 Then

                Notpage = InStr(".", (TotalPage))
                TotalPage1 = Mid(TotalPage, 1, Notpage.ToString.Length)
                ReDim Str(D + dset.Tables(0).Rows.Count + ((CInt(TotalPage1) + 1) * 5))
            Else
                ReDim Str(D + dset.Tables(0).Rows.Count)
            End If

            ' The head holds the style rules. In the body, only p, h3 and the lblHead class are
            ' referenced.
            sr.WriteLine(" <!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            sr.WriteLine(" <html xmlns=""http://www.w3.org/1999/xhtml"" >")
            sr.WriteLine(" <head>")

            sr.WriteLine(" <title>Get Pass Report</title>")
            sr.WriteLine(" <style type  = 'text/css'>")
            sr.WriteLine(" p{ ")
            sr.WriteLine(" font-family:Arial;")
            sr.WriteLine(" font-size:8pt;")
            sr.WriteLine(" margin-top: 1;")
            sr.WriteLine(" margin-bottom:1;")
            sr.WriteLine(" }")
            sr.WriteLine("h3{")
            sr.WriteLine("font-family:Arial;")
            sr.WriteLine("font-size:8pt;")
            sr.WriteLine("Font-weight : bold;")
            sr.WriteLine("}")
            sr.WriteLine("h4{")
            sr.WriteLine("font-family:Arial;")
            sr.WriteLine("font-size:10pt;")
            sr.WriteLine("}")
            sr.WriteLine(" </style>")
            sr.WriteLine(" <style type  = 'text/css'>")
            sr.WriteLine(" .lbl{")
            sr.WriteLine(" font-family:Arial;")
            sr.WriteLine(" font-size:8pt; ")
            sr.WriteLine(" color :Blue ;")
            sr.WriteLine(" }")
            sr.WriteLine(" .digit{")
            sr.WriteLine(" font-family:Arial;")
            sr.WriteLine(" font-size:10pt; ")
            sr.WriteLine(" color :Blue ;")
            sr.WriteLine(" }")
            sr.WriteLine(" .Header{")
            sr.WriteLine(" font-family:Arial;")
            sr.WriteLine(" font-size:10pt; ")
            sr.WriteLine(" }")
            sr.WriteLine(" .lblHead{")
            sr.WriteLine(" font-family:Arial;")
            sr.WriteLine(" font-size:10pt; ")
            sr.WriteLine(" }")

            sr.WriteLine(" </style>")

            sr.WriteLine(" </head>")
            sr.WriteLine(" <body>")
            ' Everything on the slip is a row of this 635px outer table: the company lines, the
            ' title, the party block, the item table and the footer.
            sr.WriteLine(" <table border=""0""  style=""font-family: Courier; width: 635px;"">")

            ' Each logical printed row advances both i and Pline. Pline alone drives the page
            ' break and the padding, so any row added or removed above the items changes how many
            ' items fit on the first page.
            i += 1 : Pline += 1
            ' If MstCmp had no row for the branch, Rows(0) throws here and the Catch reports it.
            sr.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px ; "" align=""CENTER""><b>" + dsCname.Tables(0).Rows(0).ItemArray(0) + "</b></td> </tr>")
            i += 1 : Pline += 1
            sr.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px"" align=""CENTER"">" + dsCname.Tables(0).Rows(0).ItemArray(1) + "</td> </tr>")
            i += 1 : Pline += 1
            sr.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px"" align=""CENTER"">" + dsCname.Tables(0).Rows(0).ItemArray(2) + "</td> </tr>")
            i += 1 : Pline += 1

            ' layout = 0 adds the print timestamp here, and the receiver, prepared-by and gate
            ' keeper lines in the footer. Any other value prints blank rows and a single combined
            ' signature line.
            If layout = 0 Then
                ' The print timestamp row exists only in layout 0, so that layout reaches the
                ' page-break threshold one item earlier than the other layout.
                sr.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px"" align=""Left"">Print-Out Date Time : " & ServerDateTime & "</td> </tr>")
                i += 1 : Pline += 1
            End If

            sr.WriteLine(" <tr> <td class =""lblHead"" style=""width: 635px; height: 18px;"" align=""CENTER""><span style=""text-decoration: underline""><strong>GatePass " & cmbgatepass.Text & "</strong></span></td> </tr>")
            i += 1 : Pline += 1
            sr.WriteLine(" <tr> ")
            sr.WriteLine(" <td class =""lblHead"" style=""width: 635px; height: 29px"">")
            sr.WriteLine(" <table border=""0"" cellpadding=""0"" cellspacing=""0"" style=""width: 635px""> ")
            sr.WriteLine(" <tr> ")
            ' The gate pass number joins Series and GPNo with a hyphen. For example, Series "GR"
            ' and GPNo 15 print as "GR-15".
            sr.WriteLine(" <td class =""lblHead"" align=""left"" style=""height: 4px; width: 435px;"">Party Name : " + ds.Tables(0).Rows(0).ItemArray(3) + " </td> ")
            sr.WriteLine(" <td class =""lblHead"" align=""left""   style=""height: 4px; width: 200px;"">GatePassNo. : " & ds.Tables(0).Rows(0).ItemArray(0).ToString & "-" & ds.Tables(0).Rows(0).ItemArray(1).ToString & "</td> ")
            sr.WriteLine(" </tr>")
            i += 1 : Pline += 1
            sr.WriteLine(" <tr>")
            sr.WriteLine(" <td class =""lblHead"" align=""left"" style=""width: 435px"">")
            sr.WriteLine(" Address    : " + ds.Tables(0).Rows(0).ItemArray(4) + "</td>")
            ' GPDt is formatted as day/month/year, for example 05/03/2024.
            sr.WriteLine(" <td class =""lblHead"" align=""left"" style=""width: 200px"">Date        : " & Format(ds.Tables(0).Rows(0).ItemArray(2), "dd/MM/yyyy") & "</td>")
            sr.WriteLine(" </tr>")
            i += 1 : Pline += 1
            ' The second address line gets its own full-width row and a Pline count only when it
            ' is non-empty. A blank second line therefore leaves room for one more item on the
            ' page.
            If ds.Tables(0).Rows(0).ItemArray(5).ToString = "" Then

            Else
                sr.WriteLine(" <tr>")
                sr.WriteLine(" <td class =""lblHead"" align=""left"" style=""width: 635px"" colspan =""2"">")
                sr.WriteLine(" " & ds.Tables(0).Rows(0).ItemArray(5).ToString & "")
                sr.WriteLine(" </td>")
                sr.WriteLine(" </tr>")
                i += 1 : Pline += 1
            End If

            sr.WriteLine(" </table>")
            sr.WriteLine(" </td>")
            sr.WriteLine(" </tr>")
            i += 1 : Pline += 1
            sr.WriteLine(" <tr>")
            sr.WriteLine(" <td style=""width: 635px"">")
            ' The item grid has a top and bottom border on its header cells and a bottom border on
            ' the whole table. Its column widths are repeated exactly in each item row.
            sr.WriteLine(" <table style=""width: 635px ; border-bottom: black thin solid;""  cellpadding=""0"" cellspacing=""0"" >")
            sr.WriteLine(" <tr>")
            sr.WriteLine(" <td   style=""height: 13px; width: 15px; border-top: black thin solid; border-bottom: black thin solid; ""><h3>#</h3></td>")
            sr.WriteLine(" <td   style=""width: 50px; height: 13px; border-top: black thin solid; border-bottom: black thin solid;""><h3>&nbsp;ItemNo</h3></td>")
            sr.WriteLine(" <td   style=""height: 13px; width: 390px; border-top: black thin solid; border-bottom: black thin solid;""><h3>&nbsp;Item Name</h3></td>")
            sr.WriteLine(" <td   style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 80px; ""><h3>&nbsp;Unit</h3></td>")
            sr.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 80px;""><h3>Qty</h3></td>")
            sr.WriteLine(" </tr>")
            i += 1 : Pline += 1

            ' This extra count reserves a line before the first item. Traced for layout 0 with no
            ' second address line, Pline is 11 when the loop starts, so items 1 to 16 take it to
            ' 27 and the 17th item takes the page-break branch.
            i += 1 : Pline += 1
            For j = 0 To dset.Tables(0).Rows.Count - 1

                ' The break is decided before the row is written, so the row that triggers it is
                ' printed after the repeated party block and a fresh column header. C counts the
                ' pages started.
                If Pline >= 27 Then
                    C += 1
                    sr.WriteLine(" <table border=""0"" cellpadding=""0"" cellspacing=""0"" style=""width: 635px""> ")
                    sr.WriteLine(" <tr> ")
                    sr.WriteLine(" <td class =""lblHead"" align=""left"" style=""height: 4px; width: 435px;"">Party Name : " + ds.Tables(0).Rows(0).ItemArray(3) + " </td> ")
                    sr.WriteLine(" <td class =""lblHead"" align=""left""   style=""height: 4px; width: 200px;"">GatePassNo. : " & ds.Tables(0).Rows(0).ItemArray(0).ToString & "-" & ds.Tables(0).Rows(0).ItemArray(1).ToString & "</td> ")
                    sr.WriteLine(" </tr>")
                    i = i + 1 : Pline += 1

                    sr.WriteLine(" <tr>")
                    sr.WriteLine(" <td class =""lblHead"" align=""left"" style=""width: 435px"">")
                    sr.WriteLine(" Address    : " + ds.Tables(0).Rows(0).ItemArray(4) + "</td>")
                    sr.WriteLine(" <td class =""lblHead"" align=""left"" style=""width: 200px"">Date        : " & Format(ds.Tables(0).Rows(0).ItemArray(2), "dd/MM/yyyy") & "</td>")
                    sr.WriteLine(" </tr>")
                    i = i + 1 : Pline += 1

                    sr.WriteLine(" </table>")
                    sr.WriteLine(" </td>")
                    sr.WriteLine(" </tr>")
                    i = i + 1 : Pline += 1
                    sr.WriteLine(" <tr>")
                    sr.WriteLine(" <td style=""width: 635px"">")
                    sr.WriteLine(" <table style=""width: 635px ; border-bottom: black thin solid;""  cellpadding=""0"" cellspacing=""0"" >")
                    sr.WriteLine(" <tr>")
                    sr.WriteLine(" <td   style=""height: 13px; width: 15px; border-top: black thin solid; border-bottom: black thin solid; ""><h3>#</h3></td>")
                    sr.WriteLine(" <td   style=""width: 50px; height: 13px; border-top: black thin solid; border-bottom: black thin solid;""><h3>&nbsp;ItemNo</h3></td>")
                    sr.WriteLine(" <td   style=""height: 13px; width: 390px; border-top: black thin solid; border-bottom: black thin solid;""><h3>&nbsp;Item Name</h3></td>")
                    sr.WriteLine(" <td   style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 80px; ""><h3>&nbsp;Unit</h3></td>")
                    sr.WriteLine(" <td   align=""right"" style=""height: 13px; border-top: black thin solid; border-bottom: black thin solid; width: 80px;""><h3>Qty</h3></td>")
                    sr.WriteLine(" </tr>")
                    i = i + 1 : Pline += 1
                    i = i + 1 : Pline += 1
                    sr.WriteLine(" <tr>")
                    ' Row numbers are j + 1, so the printed numbering runs 1 to N in query order
                    ' across pages.
                    sr.WriteLine(" <td style=""height: 15px; width: 15px;""><p>" & (j + 1).ToString & "</p></td>")

                    sr.WriteLine(" <td style=""width: 50px; height: 15px""><p>&nbsp;" + dset.Tables(0).Rows(j).ItemArray(0) + "</p></td>")
                    sr.WriteLine(" <td style=""height: 15px; width: 390px;""><p>&nbsp;" + dset.Tables(0).Rows(j).ItemArray(1) + "</p></td>")
                    sr.WriteLine(" <td style=""width: 80px; height: 15px;"" ><p>&nbsp;" + dset.Tables(0).Rows(j).ItemArray(2) + "</p></td>")
                    ' The quantity is turned into text and formatted with two decimals, so 5
                    ' prints as 5.00 and 2.5 as 2.50.
                    sr.WriteLine(" <td align=""right"" style=""height: 15px; width: 80px;""><p>" & VB6.Format((dset.Tables(0).Rows(j).ItemArray(3).ToString), "0.00") & "</p></td>")
                    sr.WriteLine(" </tr>")
                    i = i + 1 : Pline += 1
                Else
                    sr.WriteLine(" <tr>")
                    sr.WriteLine(" <td style=""height: 15px; width: 15px;""><p>" & (j + 1).ToString & "</p></td>")
                    sr.WriteLine(" <td style=""width: 50px; height: 15px""><p>&nbsp;" + dset.Tables(0).Rows(j).ItemArray(0) + "</p></td>")
                    sr.WriteLine(" <td style=""height: 15px; width: 390px;""><p>&nbsp;" + dset.Tables(0).Rows(j).ItemArray(1) + " </p></td>")
                    sr.WriteLine(" <td style=""width: 80px; height: 15px;"" ><p>&nbsp;" + dset.Tables(0).Rows(j).ItemArray(2) + "</p></td>")
                    sr.WriteLine(" <td align=""right"" style=""height: 15px; width: 80px;""><p>" & VB6.Format((dset.Tables(0).Rows(j).ItemArray(3).ToString), "0.00") & "</p></td>")
                    sr.WriteLine(" </tr>")
                    i = i + 1 : Pline += 1

                End If
            Next

            ' Blank rows are added from Pline through 26 inclusive, so a short slip still places
            ' its footer at a fixed height. For example, Pline 20 writes seven blank rows and
            ' leaves Pline at 27; at 26 or above nothing is added.
            If Pline < 26 Then
                For K = Pline To 26
                    sr.WriteLine("<tr><td class =""lblHead"">&nbsp</td></tr>")
                    i = i + 1 : Pline += 1
                Next
            End If

            ' One more line is counted for the footer block that follows. This happens after
            ' padding, so it does not affect the padding arithmetic.
            i = i + 1 : Pline += 1
            sr.WriteLine(" </table>")
            sr.WriteLine(" </td>")
            sr.WriteLine(" </tr>")
            sr.WriteLine(" <tr>")
            sr.WriteLine(" <td class =""lblHead"">")
            sr.WriteLine(" <table width=""635px"" >")

            sr.WriteLine("<tr>")
            sr.WriteLine("<td class ='lblHead' style='width: 867px' align='left'>")
            ' Purpose and vehicle number come from header columns 6 and 7 and are printed as
            ' stored, with ToString turning a null into an empty cell.
            sr.WriteLine("<b>Purpose       : </b>" & ds.Tables(0).Rows(0).ItemArray(6).ToString & "")
            sr.WriteLine("</td>")

            sr.WriteLine("<td class ='lblHead'  style='width: 301px' align='left' >")
            sr.WriteLine("<b>Vehicle No. : </b>" & ds.Tables(0).Rows(0).ItemArray(7).ToString & "")
            sr.WriteLine("</td>")
            sr.WriteLine("</tr>")

            sr.WriteLine(" <tr>")
            ' Layout 0 writes three named signature rows: receiver with signature, prepared by,
            ' and gate keeper.
            If layout = 0 Then
                sr.WriteLine(" <td class =""lblHead"" style=""width: 365px"" align=""left"" >")
                sr.WriteLine(" <b>Receiver Name&nbsp;: </b>_________________")
                sr.WriteLine(" </td>")
                sr.WriteLine(" <td class =""lblHead""  style=""width: 316px"" align=""left"" >")
                sr.WriteLine(" <b>Signature : </b>________________")
                sr.WriteLine(" </td>")
                sr.WriteLine(" </tr>  ")

                sr.WriteLine(" <tr>")
                sr.WriteLine(" <td class =""lblHead"" style=""width: 635px"" align=""left"" colspan =""2"" >")
                sr.WriteLine(" <b>Prepared By&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;: </b>_________________")
                sr.WriteLine(" </td>")
                sr.WriteLine(" </tr>")

                sr.WriteLine(" <tr>")
                sr.WriteLine(" <td class =""lblHead"" style=""width: 635px"" align=""left"" colspan =""2"">")
                sr.WriteLine(" <b>Gate Keeper&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;: </b>_________________")
                sr.WriteLine(" </td>")
                sr.WriteLine(" </tr>")

            Else

                ' The non-zero layout writes four rows of empty bold cells as vertical spacing. It
                ' then writes one row that carries the prepared-by, received-by and authorised
                ' signature captions.
                sr.WriteLine(" <td class =""lblHead"" style=""width: 365px"" align=""left"" >")
                sr.WriteLine(" <b>  ")
                sr.WriteLine(" </td>")
                sr.WriteLine(" <td class =""lblHead""  style=""width: 316px"" align=""left"" >")
                sr.WriteLine(" <b>")
                sr.WriteLine(" </td>")
                sr.WriteLine(" </tr>  ")

                sr.WriteLine(" <td class =""lblHead"" style=""width: 365px"" align=""left"" >")
                sr.WriteLine(" <b>  ")
                sr.WriteLine(" </td>")
                sr.WriteLine(" <td class =""lblHead""  style=""width: 316px"" align=""left"" >")
                sr.WriteLine(" <b>")
                sr.WriteLine(" </td>")
                sr.WriteLine(" </tr>  ")

                sr.WriteLine(" <td class =""lblHead"" style=""width: 365px"" align=""left"" >")
                sr.WriteLine(" <b>  ")
                sr.WriteLine(" </td>")
                sr.WriteLine(" <td class =""lblHead""  style=""width: 316px"" align=""left"" >")
                sr.WriteLine(" <b>")
                sr.WriteLine(" </td>")
                sr.WriteLine(" </tr>  ")

                sr.WriteLine(" <td class =""lblHead"" style=""width: 365px"" align=""left"" >")
                sr.WriteLine(" <b>  ")
                sr.WriteLine(" </td>")
                sr.WriteLine(" <td class =""lblHead""  style=""width: 316px"" align=""left"" >")
                sr.WriteLine(" <b>")
                sr.WriteLine(" </td>")
                sr.WriteLine(" </tr>  ")

                sr.WriteLine(" <td class =""lblHead"" style=""width: 365px"" align=""left"" >")
                sr.WriteLine(" <b>Prepaired By &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; Recieved By  ")
                sr.WriteLine(" </td>")
                sr.WriteLine(" <td class =""lblHead""  style=""width: 316px"" align=""left"" >")
                sr.WriteLine(" <b>Authorised Signature ")
                sr.WriteLine(" </td>")
                sr.WriteLine(" </tr>  ")

            End If

            sr.WriteLine(" </table>")
            sr.WriteLine(" </td>")
            sr.WriteLine(" </tr>")


            sr.WriteLine(" </table>")


            sr.WriteLine(" </body>")
            sr.WriteLine(" </html>")
            '------------------------------------------------------------
            ' End table & page.
            '------------------------------------------------------------

            i = 0
            ' Clearing Pline here means a later caller that reads it sees zero rather than the
            ' last page position.
            Pline = 0
            ' The writer is closed before the path is published, so all buffered HTML is on disk
            ' when the browser form is shown.
            sr.Close()
            ' iERepoFileName is assigned before FrmBrowser.Show, so the path is already in place
            ' when that form appears.
            iERepoFileName = "C:\Temp1\GetPass1.html"
            FrmBrowser.Show()
        Catch ex As Exception
            ' ex.ToString includes the exception type, message and stack trace, not just the
            ' message.
            MsgBox(ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Choosing entry by item code makes the code text box visible and hides the name control. It
    ''' also copies the name box's current text into MSF.Text.
    ''' </summary>
    Private Sub rbitemcode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbitemcode.CheckedChanged
        If rbitemcode.Checked = True Then
            gridtxtitemcode.TextBox1.Visible = True
            gridtxtitemname.Visible = False
            MSF.Text = gridtxtitemname.TextBox1.Text

        End If
    End Sub

    ''' <summary>
    ''' This mirrors the item-code handler: the name text box is shown, the code box's text is
    ''' copied into MSF.Text, and the code control is hidden.
    ''' </summary>
    Private Sub rbitemname_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbitemname.CheckedChanged
        If rbitemname.Checked = True Then
            gridtxtitemname.TextBox1.Visible = True
            MSF.Text = gridtxtitemcode.TextBox1.Text
            gridtxtitemcode.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Deletion is refused outright when ChkMonthEnd returns True for the date in msktextbox.
    ''' Outside EDIT MODE the click does nothing.
    ''' </summary>
    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        If ChkMonthEnd("Gate Pass", msktextbox.Text) = True Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, devlop)
            Exit Sub
        End If
        If lblmode.Text = "EDIT MODE" Then
            Dim billed As String = ""
            Dim value As Double
            ' This reads MinStus for every line of this return pass. The ascending ORDER BY means
            ' the loop below leaves value holding the largest one, and a pass with no matching
            ' lines leaves value at 0.
            billed = "SELECT TrnGPRL.MinStus, TrnGPR.Series + '-' + LTRIM(STR(TrnGPR.GPNo)) AS GPNo FROM TrnGPRL INNER JOIN TrnGPR ON TrnGPRL.EntNo = TrnGPR.EntNo WHERE (TrnGPR.IsEditDel = 'C') AND (TrnGPR.GPTyp = 'R') AND TrnGPRL.EntNo = @EntNo ORDER BY TrnGPRL.MinStus"
            cmd = New SqlCommand(billed, cn)
            cmd.Parameters.AddWithValue("@EntNo", txtgatecode.Text)
            ' The connection is opened only for this read. The Finally closes it even if the
            ' reader throws, so the later Open on the same cn does not find it already open.
            cn.Open()
            Try
                Using rdr As SqlDataReader = cmd.ExecuteReader()
                    If rdr.HasRows = True Then
                        While rdr.Read
                            value = rdr.Item(0)
                        End While
                    End If
                End Using
            Finally
                cn.Close()
            End Try
            ' And evaluates both sides, so the confirmation box is shown before the MinStus result
            ' is considered. With a nonzero value the ElseIf message follows whatever the user
            ' answers.
            If MsgBox("Are You Sure Want To Delete The Data", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes And value = 0 Then
                ' The delete is a soft delete: the header row stays, marked 'D' with the deleting
                ' user, server time and host. Queries filtering on IsEditDel = 'C' then no longer
                ' see it.
                cmd = New SqlCommand("Update TrnGPR set IsEditDel='D' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost Where EntNo=@EntNo", cn)
                cmd.Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
                cmd.Parameters.AddWithValue("@DelHost", host1.ToString)
                cmd.Parameters.AddWithValue("@EntNo", txtgatecode.Text)
                cn.Open()
                del = cmd.ExecuteNonQuery()
                cn.Close()

                ' The message and the form reset run only when at least one row was updated. They
                ' happen in this order: clear, then codegenerate, then fillseries.
                If del > 0 Then
                    MsgBox("Your Data Is Deleted Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                    clear()
                    codegenerate()
                    fillseries()
                End If
            ElseIf value <> 0 Then
                ' A nonzero MinStus on any line blocks the delete, and the stored row is left
                ' unchanged.
                MsgBox("That Gate Pass Data use in another, You can't Delete That")

            End If

        Else

        End If
    End Sub

    Private Sub txtsrchgpno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtsrchgpno.KeyPress
        ' Each typed character is replaced by the character whose code onlynum returns for the
        ' typed character's code.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
    End Sub

End Class
End Namespace
