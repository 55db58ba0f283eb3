' Builds and prints indent reports. The first tab runs one of seven fixed register layouts chosen
' by radio button, and the second tab runs a custom listing whose columns are picked with
' checkboxes. Load sets up the lookup queries, the default dates, the saved output type and the
' user's rights, and Shown may lock the department filter to the user's own department. The print
' handler builds a SQL filter from the dates and lookup boxes, runs the report query, rewrites
' that report's column rows in R_Set1 and reads them back. It then passes both record sets to an
' HTML, text or Excel exporter. The checkbox and tab handlers keep the date pickers and lookup
' boxes in step with the chosen options, and every change to the output type is saved to an INI
' file.
Imports System.Data.SqlClient
Imports ADODB
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Public Class Frm_IndentReport
    ''' <summary>
    ''' Heading lines passed to the exporters. t1 is the company name, t2 the date-range text, t3
    ''' the print-out time and t5 the report title, and the print handler sets each of these on
    ''' every run.
    ''' </summary>
    Dim t1, t2, t3, t4, t5 As String
    ''' <summary>
    ''' The print handler and the Shown handler share this command and reader, and each use replaces
    ''' the previous object.
    ''' </summary>
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim i, j As Integer
    ''' <summary>
    ''' hfqry collects the WHERE fragment of the report query. It is emptied at the start of each
    ''' print, so filters from an earlier run never carry over.
    ''' </summary>
    Dim hfqry, sql11 As String
    ''' <summary>
    ''' INI file that keeps the chosen output type between sessions. Load reads it and
    ''' ComboBox1_TextChanged writes it.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    ''' <summary>
    ''' Shown sets this to True only when the logged-in user is linked to an employee with a
    ''' non-blank name, and only then does it try to lock the department filter.
    ''' </summary>
    Dim EmpInUser As Boolean = False

    ''' <summary>
    ''' Read right after the Get_Right call in Load and again by the print handler. Its Add, Edit,
    ''' Del, Fshow, VEIW and Printing fields are compared with 1 or 0.
    ''' </summary>
    Dim URights As URR

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent, so the designer-created controls already exist when the
        ' form is passed on.
        frmset(Me)
    End Sub

    Private Sub Frm_IndentReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ServerDate is called here before ServerDateTime is read, and the print handler calls it
        ' again just before export.
        ServerDate()
        ' Each lookup box gets the query that fills its drop-down, plus a field name and a table
        ' name. All three lists are distinct and sorted by name, and the item list is limited to
        ' rows whose Data is ITM, the same condition the report queries apply.
        GridtxtItmName.DbQuery = "Select distinct(ItemNmE) FROM MstItm where Data = 'ITM' order by ItemNmE"
        GridtxtItmName.fieldnm = "ItemNmE"
        GridtxtItmName.TabNm = "MstItm"
        GridtxtDept.DbQuery = "select distinct(name) from mstgen where mstname='Department' order by name"
        GridtxtDept.fieldnm = "name"
        GridtxtDept.TabNm = "MstGen"
        GridtxtIndentHead.DbQuery = "select distinct(name) from mstgen where mstname='grn head' order by name"
        GridtxtIndentHead.fieldnm = "name"
        GridtxtIndentHead.TabNm = "mstgen"

        ' The all-dates checkbox starts hidden and unticked. Only choosing the pending register
        ' radio button shows it.
        ChkPndReg.Visible = False
        ChkPndReg.Checked = False

        ' The from date is fromdate in both branches. The to date is today when the server date
        ' lies inside fromdate to todate, otherwise it is todate, so a server date after the range
        ' still defaults to todate.
        If Convert.ToDateTime(ServerDateTime).Date >= fromdate And Convert.ToDateTime(ServerDateTime).Date <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If

        ' A blank entry or WIN selects HTML output, and any other stored text is put back into the
        ' combo as it is. Setting Text here can raise ComboBox1_TextChanged, which writes the
        ' value straight back to the INI file.
        sValue = INIRead(sPath, "IND_RPT_Type", "INDENT RPT Type", "")
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            ComboBox1.Text = "WIN"
        Else
            ComboBox1.Text = sValue
        End If

        ' Rights are looked up for the current user code and branch, keyed by the menu item's Tag.
        ' URights is read right after this call and is assigned nowhere else in this form.
        Get_Right(UserCode, MDIParent1.ToolStripMenuItem6.Tag, branch, 1, URights)

        ' Builds a short rights code for LblRight, one letter per granted right, in the fixed
        ' order A, E, D, F, V, P. For example, Add = 1 and Printing = 1 with all other rights 0
        ' gives AP.
        Dim str As String = ""

        If URights.Add = 1 Then
            str = str & ("A")
        End If

        If URights.Edit = 1 Then
            str = str & ("E")
        End If

        If URights.Del = 1 Then
            str = str & ("D")
        End If

        If URights.Fshow = 1 Then
            str = str & ("F")
        End If

        If URights.VEIW = 1 Then
            str = str & ("V")
        End If

        If URights.Printing = 1 Then
            str = str & ("P")
        End If

        LblRight.Text = str

        ' Only Printing = 0 disables the print button. Any other value leaves it enabled.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)

        If URights.Edit = 0 And URights.Add = 0 Then Exit Sub

    End Sub
    Private Sub rbIndentRegister_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbIndentRegister.CheckedChanged
        ' Choosing the indent register hides the choices for approved quantity, received quantity,
        ' pending quantity, required date and approval date.
        If rbIndentRegister.Checked = True Then
            chkappqty.Visible = False
            chkrecdqty.Visible = False
            chkpendqty.Visible = False
            chkreqdate.Visible = False
            chkApproveDate.Visible = False
        End If
    End Sub
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click


        ' Works out the button state again from URights at click time, and leaves without printing
        ' when Printing is 0.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)

        If btnprint1.Enabled = False Then
            Exit Sub
        End If

        ' RsCmp is reused. It first holds the company row and then the report rows that are
        ' exported. rs1 holds the column layout read back from R_Set1.
        Dim RsCmp, rs1 As New Recordset
        Dim Q1, Q2, hd, cm, dpt As String
        hfqry = ""
        ' Both bounds are formatted as day, abbreviated month name and four-digit year, then
        ' placed in the SQL as quoted text literals.
        Dim todat As String = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        Dim frmdat As String
        ' When the all-dates box is ticked, the lower bound becomes a fixed early date and the
        ' heading reads All Date. The upper bound still comes from the to picker.
        If ChkPndReg.Checked = True Then
            frmdat = "01/01/2000"
            t2 = "DATE : All Date"
        Else
            frmdat = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
            t2 = "DATE : " & frmdat & " TO " & todat & ""
        End If

        ' Only the first company row is used: its CmpNme becomes heading t1. An empty company
        ' table stops the report before any other query runs.
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp  "
        RsCmp.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        If RsCmp.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            RsCmp.Close()
            Exit Sub
        Else
            t1 = RsCmp("CmpNme").Value
            RsCmp.Close()
            ' Q1 holds extra SELECT columns on the first tab and the sort list on the second. cm
            ' is the first tab's sort prefix. dpt and hd carry grouping column names into the
            ' layout. Q2 is the second tab's SELECT list.
            Q1 = ""
            cm = "" : dpt = "" : hd = ""
            Q2 = ""
            t5 = ""
            ' Tab index 0 runs the fixed reports. Tab index 1 builds its SELECT list, filter and
            ' sort order from the column checkboxes.
            If TabControl1.SelectedIndex = 0 Then
                ' Starting with a condition that is always true lets each later filter be appended
                ' with a leading and, whatever mix of filters is present.
                hfqry = " Where 1=1 "
                If dtpickerto.Text <> "" And dtpickerfrom.Text <> "" Then
                    hfqry = hfqry + " and IndDate between '" & frmdat & "' and '" & todat & "' "
                End If
                ' cm goes in front of the ORDER BY of the register and pending register queries,
                ' and each piece ends with a comma and a space. With item, department and indent
                ' head all ticked it reads MstItm.ItemAliasE, MstGen.Name, TrnIndent.IndentHead,
                ' followed by the fixed date and number keys.
                If ChkItmName.Checked = True Then
                    cm = cm + "MstItm.ItemAliasE, "
                End If
                ' Filters are exact matches on the trimmed lookup text, with single quotes doubled
                ' so a name containing an apostrophe still forms a valid literal. A filter applies
                ' whenever text is present, and the checkbox handlers clear that text when a box
                ' is unticked.
                If GridtxtItmName.TextBox1.Text.Trim.Length > 0 Then
                    hfqry = hfqry + " and MstItm.ItemAliasE='" & GridtxtItmName.TextBox1.Text.Trim.Replace("'", "''") & "' "
                End If
                If ChkDept.Checked = True Then
                    cm = cm + "MstGen.Name, "
                End If
                If GridtxtDept.TextBox1.Text.Trim.Length > 0 Then
                    hfqry = hfqry + " and MstGen.Name='" & GridtxtDept.TextBox1.Text.Trim.Replace("'", "''") & "' "
                End If
                ' Q1 puts IndentHead into the SELECT list just before MstItm.ItemNo. Its trailing
                ' comma keeps the list valid, and an empty Q1 leaves the list unchanged.
                If ChkIndentHead.Checked = True Then
                    If Q1 = "" Then
                        Q1 = "TrnIndent.IndentHead, "
                    Else
                        Q1 &= "TrnIndent.IndentHead, "
                    End If
                End If
                If ChkIndentHead.Checked = True Then
                    cm = cm + "TrnIndent.IndentHead, "
                End If
                If GridtxtIndentHead.TextBox1.Text.Trim.Length > 0 Then
                    hfqry = hfqry + " and TrnIndent.IndentHead='" & GridtxtIndentHead.TextBox1.Text.Trim.Replace("'", "''") & "' "
                End If

                If rbindreg.Checked = True Then
                    If ChkDept.Checked = True Then
                        t5 = "Department Wise Indent Register Report"
                    End If
                    If ChkIndentHead.Checked = True Then
                        t5 = "Indent Head Wise Indent Register Report"
                    End If
                    If ChkDept.Checked = True And ChkIndentHead.Checked = True Then
                        t5 = "Department and Indent Head Wise Indent Register Report"
                    End If
                    If t5 = "" Then
                        t5 = "Pending Indent Register Report"
                    End If
                    t5 = "Indent Register Report"
                    ' IndNo joins the series and the number. STR pads the number on the left and
                    ' LTRIM removes the padding, so series IND with number 42 gives IND-42. Only
                    ' lines whose indent header has IsEditDel C and belongs to the current branch
                    ' are listed.
                    sql = "SELECT TrnIndent.Series + '-' + LTRIM(STR(TrnIndent.CdIndNo)) AS IndNo, TrnIndent.IndDate, MstGen.Name AS Department," & Q1 & " MstItm.ItemNo, MstItm.ItemAliasE As ItemName,MstItm.Unit,  MstItm.ItemDesc, " & _
                    "TrnIndentL.IQty " & _
                    "FROM TrnIndent INNER JOIN TrnIndentL ON TrnIndent.EntNo = TrnIndentL.EntNo INNER JOIN MstGen " & _
                    "ON TrnIndent.CdDept = MstGen.MstID INNER JOIN MstItm ON TrnIndentL.CdItem = MstItm.CdItem " & _
                    "" & hfqry & " And MstGen.MstName = 'DEPARTMENT' AND MstItm.Data = 'ITM' AND " & _
                    "TrnIndent.IsEditDel = 'C' And TrnIndent.Branchno='" & branchno.ToString & "' " & _
                    "ORDER BY  " & cm & " TrnIndent.IndDate,TrnIndent.CdIndNo, TrnIndent.AutoNo"
                ElseIf rbpendindreg.Checked = True Then
                    ' The title follows the grouping checkboxes. With both ticked, the combined
                    ' title wins because it is tested last, and with neither ticked the plain
                    ' pending title is used.
                    If ChkDept.Checked = True Then
                        t5 = "Department Wise Pendig Indent Register Report"
                    End If
                    If ChkIndentHead.Checked = True Then
                        t5 = "Indent Head Wise Pending Indent Register Report"
                    End If
                    If ChkDept.Checked = True And ChkIndentHead.Checked = True Then
                        t5 = "Department and Indent Head Wise Pending Indent Register Report"
                    End If
                    If t5 = "" Then
                        t5 = "Pending Indent Register Report"
                    End If
                    ' Keeps only lines with a positive AppqtyPo on indents whose CloseIndent is
                    ' not Y. POQty is AppQty minus AppqtyPo, and AppqtyPo itself is shown as
                    ' PendIndQty: AppQty 10 with AppqtyPo 4 gives POQty 6 and PendIndQty 4.
                    sql = "SELECT TrnIndent.Series + '-' + LTRIM(STR(TrnIndent.CdIndNo)) AS IndNo, TrnIndent.IndDate, MstGen.Name AS Department," & Q1 & _
                    " MstItm.ItemNo, MstItm.ItemAliasE AS ItemName, MstItm.Unit, MstItm.ItemDesc, TrnIndentL.IQty, TrnIndentL.AppQty, TrnIndentL.AppQty - TrnIndentL.AppqtyPo AS POQty," & _
                    "TrnIndentL.AppqtyPo AS PendIndQty, TrnIndentL.ReqDate,TrnIndent.AppDt " & _
                    "FROM TrnIndent INNER JOIN TrnIndentL ON TrnIndent.EntNo = TrnIndentL.EntNo INNER JOIN MstGen " & _
                    "ON TrnIndent.CdDept = MstGen.MstID INNER JOIN MstItm ON TrnIndentL.CdItem = MstItm.CdItem " & "" & hfqry & " AND MstGen.MstName = 'DEPARTMENT' AND MstItm.Data = 'ITM' AND " & _
                    " TrnIndent.IsEditDel = 'C' AND TrnIndent.Branchno = '" & branchno.ToString & "' AND TrnIndent.CloseIndent <> 'Y' AND TrnIndentL.AppqtyPo > 0" & _
                    " ORDER BY " & cm & " TrnIndent.IndDate,TrnIndent.CdIndNo, TrnIndent.AutoNo"
                ElseIf rbindregdept.Checked = True Then
                    t5 = "Indent Register DepartmentWise Report"
                    ' Always grouped by department name. This query uses neither cm nor Q1, so the
                    ' grouping checkboxes affect only its filters.
                    sql = "SELECT TrnIndent.Series + '-' + LTRIM(STR(TrnIndent.CdIndNo)) AS IndNo, TrnIndent.IndDate, MstGen.Name AS Department, MstItm.ItemNo, MstItm.ItemAliasE As ItemName,MstItm.Unit,  MstItm.ItemDesc,  TrnIndentL.IQty " & _
                    "FROM TrnIndent INNER JOIN TrnIndentL ON TrnIndent.EntNo = TrnIndentL.EntNo INNER JOIN MstGen " & _
                    "ON TrnIndent.CdDept = MstGen.MstID INNER JOIN MstItm ON TrnIndentL.CdItem = MstItm.CdItem " & "" & hfqry & " And MstGen.MstName = 'DEPARTMENT' AND MstItm.Data = 'ITM' AND TrnIndent.IsEditDel = 'C' And TrnIndent.Branchno='" & branchno.ToString & "' " & _
                    "ORDER BY MstGen.Name,TrnIndent.IndDate, TrnIndent.CdIndNo, TrnIndent.AutoNo"
                ElseIf rbindregitem.Checked = True Then
                    ' Sorted by item number and then item name before date and indent number, so
                    ' all lines for one item come together.
                    t5 = "Indent Register ItemWise Report"
                    sql = "SELECT TrnIndent.Series + '-' + LTRIM(STR(TrnIndent.CdIndNo)) AS IndNo, TrnIndent.IndDate, MstGen.Name AS Department, MstItm.ItemNo, MstItm.ItemAliasE As ItemName,MstItm.Unit,  MstItm.ItemDesc,  TrnIndentL.IQty " & _
                    "FROM TrnIndent INNER JOIN TrnIndentL ON TrnIndent.EntNo = TrnIndentL.EntNo INNER JOIN MstGen " & _
                    "ON TrnIndent.CdDept = MstGen.MstID INNER JOIN MstItm ON TrnIndentL.CdItem = MstItm.CdItem " & "" & hfqry & " And MstGen.MstName = 'DEPARTMENT' AND MstItm.Data = 'ITM' AND TrnIndent.IsEditDel = 'C' And TrnIndent.Branchno='" & branchno.ToString & "' " & _
                    "ORDER BY MstItm.ItemNo,MstItm.ItemAliasE,TrnIndent.IndDate, TrnIndent.CdIndNo, TrnIndent.AutoNo"
                ElseIf rbIndRegItemGroup.Checked = True Then
                    t5 = "Indent Register Item GroupWise Report"
                    ' MstGen is joined a second time as Itgrp, limited to ITEM GROUP entries, to
                    ' get the item's group. The group name comes back under the plain column name
                    ' Name, which the layout rows below refer to.
                    sql = "SELECT TrnIndent.Series + '-' + LTRIM(STR(TrnIndent.CdIndNo)) AS IndNo, TrnIndent.IndDate, MstGen.Name AS Department, MstItm.ItemNo, MstItm.ItemAliasE As ItemName,ItGrp.Name,MstItm.Unit,  MstItm.ItemDesc,  TrnIndentL.IQty " & _
                    "FROM TrnIndent INNER JOIN TrnIndentL ON TrnIndent.EntNo = TrnIndentL.EntNo INNER JOIN MstGen " & _
                    "ON TrnIndent.CdDept = MstGen.MstID INNER JOIN MstItm ON TrnIndentL.CdItem = MstItm.CdItem  Inner Join MstGen As Itgrp on Itgrp.MstId=MstItm.ItGrCd " & "" & hfqry & " And MstGen.MstName = 'DEPARTMENT' and Itgrp.MstName='ITEM GROUP' AND MstItm.Data = 'ITM' AND TrnIndent.IsEditDel = 'C' And TrnIndent.Branchno='" & branchno.ToString & "' " & _
                    "ORDER BY Itgrp.Name,MstItm.ItemNo,MstItm.ItemAliasE,TrnIndent.IndDate, TrnIndent.CdIndNo, TrnIndent.AutoNo"
                ElseIf rbindregreqdate.Checked = True Then
                    t5 = "Pending Indent Register Req. DateWise Report"
                    ' Uses the same open-line rule as the pending register but sorts by required
                    ' date. CONVERT style 3 turns ReqDate into day/month/two-digit-year text with
                    ' a period added, so it reaches the exporter as text, not as a date.
                    sql = "SELECT TrnIndent.Series + '-' + LTRIM(STR(TrnIndent.CdIndNo)) AS IndNo, TrnIndent.IndDate, MstGen.Name AS Department, MstItm.ItemNo, MstItm.ItemAliasE As ItemName,MstItm.Unit,  MstItm.ItemDesc,  TrnIndentL.IQty, TrnIndentL.AppQty, convert(Varchar,TrnIndentL.ReqDate,3) + '.' As ReqDate " & _
                    "FROM TrnIndent INNER JOIN TrnIndentL ON TrnIndent.EntNo = TrnIndentL.EntNo INNER JOIN MstGen " & _
                    "ON TrnIndent.CdDept = MstGen.MstID INNER JOIN MstItm ON TrnIndentL.CdItem = MstItm.CdItem " & "" & hfqry & " And MstGen.MstName = 'DEPARTMENT' AND MstItm.Data = 'ITM' AND TrnIndent.IsEditDel = 'C' And TrnIndent.Branchno='" & branchno.ToString & "'  " & _
                    "AND TrnIndent.CloseIndent <> 'Y' AND TrnIndentL.AppqtyPo > 0 " & _
                    "ORDER BY TrnIndentL.ReqDate,TrnIndent.IndDate, TrnIndent.CdIndNo, TrnIndent.AutoNo"
                ElseIf rbindpo.Checked = True Then
                    t5 = "Indent Po Report"
                    ' Matches each indent line to purchase-order lines by indent number, series
                    ' and item. An indent line therefore appears once for each matching PO line,
                    ' and the inner joins leave out lines that have no PO. Only PO headers and
                    ' indents with IsEditDel c are kept.
                    sql = " SELECT     TrnIndent.Series + '-' + LTRIM(STR(TrnIndent.CdIndNo)) AS IndNo, TrnIndent.IndDate, MstGen.Name AS Department, TrnIndentL.IQty, TrnIndentL.AppQty, " & _
                    " TrnIndentL.AppQty - TrnIndentL.AppqtyPo AS POQty, TrnIndentL.AppqtyPo AS PendIndQty, TrnIndentL.ReqDate, TrnIndent.EntNo, TrnIndentL.CdItem, MstGen.MstName, MstItm.ItemAliasE AS ItemName, " & _
                    " TrnPurchaseOrder.Series +'-'+ LTRIM(STR( TrnPurchaseOrder.CdPoNo)) as PoNo, TrnPOL.RemainPO, TrnPurchaseOrder.PODate,TrnIndent.AppDt" & _
                    " FROM TrnIndent INNER JOIN " & _
                    " TrnIndentL ON TrnIndent.EntNo = TrnIndentL.EntNo INNER JOIN " & _
                    " MstGen ON TrnIndent.CdDept = MstGen.MstID INNER JOIN " & _
                    " TrnPOL ON TrnIndent.CdIndNo = TrnPOL.indentno AND TrnIndent.Series = TrnPOL.indseries AND TrnIndentL.CdItem = TrnPOL.CdItem INNER JOIN " & _
                    " TrnPurchaseOrder ON TrnPOL.EntNo = TrnPurchaseOrder.EntNo INNER JOIN " & _
                    " MstItm ON TrnIndentL.CdItem = MstItm.CdItem  " & hfqry & " AND(TrnPurchaseOrder.IsEditDel = 'c') AND (TrnIndent.IsEditDel = 'c') AND (MstGen.MstName = 'department') " & _
                    " ORDER BY TrnIndent.IndDate, TrnIndent.CdIndNo, TrnIndent.AutoNo "
                End If

                ' Report rows are fetched before any layout work, so an empty result stops here
                ' and leaves R_Set1 untouched.
                RsCmp.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
                If RsCmp.EOF = True Then
                    MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                    RsCmp.Close()
                    Exit Sub
                End If

                If rbindreg.Checked = True Then
                    ' Each fixed report owns one ReportName in R_Set1. Its rows are deleted and
                    ' then queried, so the reader normally finds nothing and the layout is rebuilt
                    ' from the current options on every print.
                    cn1.Execute("Delete From R_Set1 where ReportName='INDReg'")
                    sql = "select * from R_Set1 where ReportName='INDReg'"
                    ' Closing and then opening cn gives the reader an open connection, whatever
                    ' state an earlier use left it in.
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    dr = cmd.ExecuteReader
                    ' dpt and hd get the grouping column names Department and IndentHead only when
                    ' the matching checkbox is ticked. Otherwise they stay empty and reach the
                    ' quantity columns as blanks.
                    If Not dr.Read Then
                        If ChkDept.Checked = True Then
                            If dpt = "" Then
                                dpt = "Department"
                            End If
                        End If
                        If ChkIndentHead.Checked = True Then
                            If hd = "" Then
                                hd = "IndentHead"
                            End If
                        End If
                        ' The first argument of each call matches a column alias of the report
                        ' query (IndNo, IndDate, Department, ItemNo, ItemName, Unit, IQty). The
                        ' calls are made in the order the columns are meant to appear.
                        Inst_RSet1("IndNo", "IndNo", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "INDReg", "Y", "IndNo")
                        Inst_RSet1("IndDate", "Ind Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "INDReg", "Y", "IndNo")
                        ' When the report is grouped by department, the department column is left
                        ' out of the layout.
                        If ChkDept.Checked = False Then
                            Inst_RSet1("Department", "Dept Name", 9, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "INDReg", "Y", "IndNo")
                        End If
                        Inst_RSet1("ItemNo", "ItemNo", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "INDReg", "N", "")
                        Inst_RSet1("ItemName", "Item Name", 35, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "INDReg", "N", "")
                        Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "INDReg", "N", "")
                        Inst_RSet1("IQty", "Qty.", 8, 1, "N", "R", 1, "0.00", hd, dpt, "", "", "Y", "", "", "INDReg", "N", "")
                    End If
                ElseIf rbpendindreg.Checked = True Then
                    cn1.Execute("Delete From R_Set1 where ReportName='PendINDReg'")
                    sql = "select * from R_Set1 where ReportName='PendINDReg'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    dr = cmd.ExecuteReader
                    If Not dr.Read Then
                        If ChkDept.Checked = True Then
                            If dpt = "" Then
                                dpt = "Department"
                            End If
                        End If
                        If ChkIndentHead.Checked = True Then
                            If hd = "" Then
                                hd = "IndentHead"
                            End If
                        End If
                        Inst_RSet1("IndNo", "IndNo", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PendINDReg", "Y", "IndNo")
                        Inst_RSet1("IndDate", "Ind Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "PendINDReg", "N", "")
                        If ChkDept.Checked = False Then
                            Inst_RSet1("Department", "Dept Name", 9, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PendINDReg", "Y", "IndNo")
                        End If
                        Inst_RSet1("ItemNo", "ItemNo", 12, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PendINDReg", "N", "")
                        Inst_RSet1("ItemName", "Item Name", 50, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PendINDReg", "N", "")
                        Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PendINDReg", "N", "")
                        ' The four quantity columns of the pending register all get the same
                        ' grouping names in dpt and hd, matching the aliases IQty, AppQty, POQty
                        ' and PendIndQty in its query.
                        Inst_RSet1("IQty", "IndQty.", 10, 1, "N", "R", 1, "0.00", hd, dpt, "", "", "Y", "", "", "PendINDReg", "N", "")
                        Inst_RSet1("AppQty", "AppQty.", 10, 1, "N", "R", 1, "0.00", hd, dpt, "", "", "Y", "", "", "PendINDReg", "N", "")
                        Inst_RSet1("POQty", "POQty.", 10, 1, "N", "R", 1, "0.00", hd, dpt, "", "", "Y", "", "", "PendINDReg", "N", "")
                        Inst_RSet1("PendIndQty", "PenIndQty.", 10, 1, "N", "R", 1, "0.00", hd, dpt, "", "", "Y", "", "", "PendINDReg", "N", "")
                        Inst_RSet1("ReqDate", "Req Dt.", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "PendINDReg", "N", "")
                    End If
                ElseIf rbindregdept.Checked = True Then
                    cn1.Execute("Delete From R_Set1 where ReportName='INDRegDept'")
                    sql = "select * from R_Set1 where ReportName='INDRegDept'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    dr = cmd.ExecuteReader
                    If Not dr.Read Then
                        Inst_RSet1("IndNo", "IndNo", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "INDRegDept", "Y", "IndNo")
                        Inst_RSet1("IndDate", "Ind Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "INDRegDept", "N", "")
                        Inst_RSet1("Department", "Dept Name", 9, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "INDRegDept", "Y", "IndNo")
                        Inst_RSet1("ItemNo", "ItemNo", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "INDRegDept", "N", "")
                        Inst_RSet1("ItemName", "Item Name", 35, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "INDRegDept", "N", "")
                        Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "INDRegDept", "N", "")
                        ' The name passed here, Department, is the alias of this report's leading
                        ' sort column. The item-wise, group-wise and required-date reports pass
                        ' ItemName, Name and ReqDate in the same place, each matching its own
                        ' ORDER BY.
                        Inst_RSet1("IQty", "IndQty.", 10, 1, "N", "R", 1, "0.00", "Department", "", "Y", "", "Y", "", "", "INDRegDept", "N", "")
                    End If
                ElseIf rbindregitem.Checked = True Then
                    cn1.Execute("Delete From R_Set1 where ReportName='INDRegItm'")
                    sql = "select * from R_Set1 where ReportName='INDRegItm'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    dr = cmd.ExecuteReader
                    If Not dr.Read Then
                        Inst_RSet1("IndNo", "IndNo", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "INDRegItm", "Y", "IndNo")
                        Inst_RSet1("IndDate", "Ind Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "INDRegItm", "N", "")
                        Inst_RSet1("Department", "Dept Name", 9, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "INDRegItm", "Y", "IndNo")
                        Inst_RSet1("ItemNo", "ItemNo", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "INDRegItm", "N", "")
                        Inst_RSet1("ItemName", "Item Name", 35, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "INDRegItm", "N", "")
                        Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "INDRegItm", "N", "")
                        Inst_RSet1("IQty", "IndQty.", 10, 1, "N", "R", 1, "0.00", "ItemName", "", "Y", "", "Y", "", "", "INDRegItm", "N", "")
                    End If
                ElseIf rbIndRegItemGroup.Checked = True Then
                    cn1.Execute("Delete From R_Set1 where ReportName='INDRegItmGrp'")
                    sql = "select * from R_Set1 where ReportName='INDRegItmGrp'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    dr = cmd.ExecuteReader
                    If Not dr.Read Then
                        ' The item group name column is added only for Excel output. Other output
                        ' types show the group only through the Name passed to the quantity
                        ' column.
                        If ComboBox1.Text = "EXCEL" Then
                            Inst_RSet1("Name", "Item Group Name", 9, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "INDRegItmGrp", "Y", "IndNo")
                        End If
                        Inst_RSet1("IndNo", "IndNo", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "INDRegItmGrp", "Y", "IndNo")
                        Inst_RSet1("IndDate", "Ind Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "INDRegItmGrp", "N", "")
                        Inst_RSet1("Department", "Dept Name", 9, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "INDRegItmGrp", "Y", "IndNo")
                        Inst_RSet1("ItemNo", "ItemNo", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "INDRegItmGrp", "N", "")
                        Inst_RSet1("ItemName", "Item Name", 35, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "INDRegItmGrp", "N", "")
                        Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "INDRegItmGrp", "N", "")
                        Inst_RSet1("IQty", "IndQty.", 10, 1, "N", "R", 1, "0.00", "Name", "", "Y", "", "Y", "", "", "INDRegItmGrp", "N", "")
                    End If
                ElseIf rbindregreqdate.Checked = True Then
                    cn1.Execute("Delete From R_Set1 where ReportName='PendINDRegreqdt'")
                    sql = "select * from R_Set1 where ReportName='PendINDRegreqdt'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    dr = cmd.ExecuteReader
                    If Not dr.Read Then
                        Inst_RSet1("IndNo", "IndNo", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PendINDRegreqdt", "Y", "IndNo")
                        Inst_RSet1("IndDate", "Ind Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "PendINDRegreqdt", "N", "")
                        Inst_RSet1("Department", "Dept Name", 9, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PendINDRegreqdt", "Y", "IndNo")
                        Inst_RSet1("ItemNo", "ItemNo", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PendINDRegreqdt", "N", "")
                        Inst_RSet1("ItemName", "Item Name", 35, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PendINDRegreqdt", "N", "")
                        Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PendINDRegreqdt", "N", "")
                        Inst_RSet1("IQty", "IndQty.", 15, 1, "N", "R", 1, "0.00", "ReqDate", "", "Y", "", "Y", "", "", "PendINDRegreqdt", "N", "")
                        Inst_RSet1("AppQty", "AppQty.", 15, 1, "N", "R", 1, "0.00", "ReqDate", "", "Y", "", "Y", "", "", "PendINDRegreqdt", "N", "")
                        Inst_RSet1("ReqDate", "Req Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "PendINDRegreqdt", "N", "")
                    End If
                ElseIf rbindpo.Checked = True Then
                    cn1.Execute("Delete From R_Set1 where ReportName='IndentPoReport'")
                    sql = "select * from R_Set1 where ReportName='IndentPoReport'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    dr = cmd.ExecuteReader
                    If Not dr.Read Then
                        ' The PO report layout passes no grouping names, because its query is
                        ' sorted only by date and indent number.
                        Inst_RSet1("IndNo", "IndNo", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IndentPoReport", "Y", "IndNo")
                        Inst_RSet1("IndDate", "IndDate", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "IndentPoReport", "N", "")
                        Inst_RSet1("PoNo", "PoNo", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IndentPoReport", "N", "")
                        Inst_RSet1("PODate", "PODate", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "IndentPoReport", "N", "")
                        Inst_RSet1("ItemName", "ItemName", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IndentPoReport", "N", "")
                        Inst_RSet1("IQty", "IndQty.", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "IndentPoReport", "N", "")
                        Inst_RSet1("POQty", "POQty.", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "IndentPoReport", "N", "")
                    End If
                End If

                ' The layout for the chosen report is read back in AutoNo order, and that record
                ' set goes to the exporter.
                If rbindreg.Checked = True Then
                    sql = "select * from R_Set1 where ReportName='INDReg' order By AutoNo"
                ElseIf rbpendindreg.Checked = True Then
                    sql = "select * from R_Set1 where ReportName='PendINDReg' order By AutoNo"
                ElseIf rbindregdept.Checked = True Then
                    sql = "select * from R_Set1 where ReportName='INDRegDept' order By AutoNo"
                ElseIf rbindregitem.Checked = True Then
                    sql = "select * from R_Set1 where ReportName='INDRegItm' order By AutoNo"
                ElseIf rbIndRegItemGroup.Checked = True Then
                    sql = "select * from R_Set1 where ReportName='INDRegItmGrp' order By AutoNo"
                ElseIf rbindregreqdate.Checked = True Then
                    sql = "select * from R_Set1 where ReportName='PendINDRegreqdt' order By AutoNo"
                ElseIf rbindpo.Checked = True Then
                    sql = "select * from R_Set1 where ReportName='IndentPoReport' order By AutoNo"
                End If
            ElseIf TabControl1.SelectedIndex = 1 Then
                ' On this tab hfqry starts empty, so the first filter added supplies the where
                ' keyword and later ones are appended with and. When both dates are set, the where
                ' comes from the date range.
                If dtpickerto.Text <> "" And dtpickerfrom.Text <> "" Then
                    If hfqry = "" Then
                        hfqry = " where IndDate between '" & frmdat & "' and '" & todat & "'"
                    Else
                        hfqry = hfqry & " and IndDate between '" & frmdat & "' and '" & todat & "'"
                    End If
                End If
                ' Limits rows to open lines with a positive AppqtyPo on indents not closed, the
                ' same rule the pending register on the first tab uses.
                If rbPendingIndentRegister.Checked = True Then
                    If hfqry = "" Then
                        hfqry = " TrnIndentL.AppqtyPo > 0 AND TrnIndent.CloseIndent <> 'Y' "
                    Else
                        hfqry = hfqry & " and TrnIndentL.AppqtyPo > 0 AND TrnIndent.CloseIndent <> 'Y'"
                    End If
                End If

                If GridtxtDept.TextBox1.Text.Trim.Length > 0 Then
                    If hfqry = "" Then
                        hfqry = " where MstGen.Name='" & GridtxtDept.TextBox1.Text.Trim.Replace("'", "''") & "'"
                    Else
                        hfqry = hfqry & " AND MstGen.Name='" & GridtxtDept.TextBox1.Text.Trim.Replace("'", "''") & "' "
                    End If
                End If
                ' From here Q1 is the ORDER BY list: department first when either department box
                ' is ticked, then indent head, indent date, indent number and finally item name.
                If ChkDept.Checked = True Then
                    If Q1 = "" Then
                        Q1 = "MstGen.Name "
                    Else
                        Q1 = Q1 & ", MstGen.Name "
                    End If
                Else
                    If chkdepartmentname.Checked = True Then
                        If Q1 = "" Then
                            Q1 = " MstGen.Name "
                        Else
                            Q1 = Q1 & ", MstGen.Name "
                        End If
                    End If
                End If

                If GridtxtIndentHead.TextBox1.Text.Trim.Length > 0 Then
                    If hfqry = "" Then
                        hfqry = " where TrnIndent.IndentHead='" & GridtxtIndentHead.TextBox1.Text.Trim.Replace("'", "''") & "'"
                    Else
                        hfqry = hfqry & " AND TrnIndent.IndentHead='" & GridtxtIndentHead.TextBox1.Text.Trim.Replace("'", "''") & "'"
                    End If
                End If
                ' On this tab, indent head becomes a sort key only through ChkIndntHd.
                If ChkIndntHd.Checked = True Then
                    If Q1 = "" Then
                        Q1 = " TrnIndent.IndentHead "
                    Else
                        Q1 = Q1 & ", TrnIndent.IndentHead "
                    End If
                Else
                    If ChkIndntHd.Checked = True Then
                        If Q1 = "" Then
                            Q1 = "TrnIndent.IndentHead "
                        Else
                            Q1 = Q1 & ", TrnIndent.IndentHead "
                        End If
                    End If
                End If

                If GridtxtItmName.TextBox1.Text.Trim.Length > 0 Then
                    If hfqry = "" Then
                        hfqry = " where MstItm.ItemAliasE='" & GridtxtItmName.TextBox1.Text.Trim.Replace("'", "''") & "'"
                    Else
                        hfqry = hfqry & " AND MstItm.ItemAliasE='" & GridtxtItmName.TextBox1.Text.Trim.Replace("'", "''") & "' "
                    End If
                End If
                If chkinddate.Checked = True Then
                    If Q1 = "" Then
                        Q1 = "TrnIndent.IndDate "
                    Else
                        Q1 = Q1 & ", TrnIndent.IndDate "
                    End If
                End If
                If chkIndno.Checked = True Then
                    If Q1 = "" Then
                        Q1 = "TrnIndent.Series, TrnIndent.CdIndNo "
                    Else
                        Q1 = Q1 & ", TrnIndent.Series, TrnIndent.CdIndNo "
                    End If
                End If
                ' Item name is part of the sort in both branches. When ChkItmName is ticked but
                ' neither department nor indent head grouping is, Q1 is replaced by item name
                ' alone. With only date and number ticked and ChkItmName unticked, Q1 reads
                ' TrnIndent.IndDate, TrnIndent.Series, TrnIndent.CdIndNo, MstItm.ItemAliasE.
                If ChkItmName.Checked = True And ChkDept.Checked = False And ChkIndentHead.Checked = False Then
                    Q1 = "MstItm.ItemAliasE"
                Else
                    If Q1 = "" Then
                        Q1 = " MstItm.ItemAliasE"
                    Else
                        Q1 = Q1 & ", MstItm.ItemAliasE"
                    End If
                End If
                ' Q2 is the SELECT list. Each ticked column is appended in a fixed order, with a
                ' comma before every column but the first. Each alias is the field name used by
                ' the matching layout row below.
                If chkIndno.Checked = True Then
                    If Q2 = "" Then
                        Q2 = "TrnIndent.Series + '-' + LTRIM(STR(TrnIndent.CdIndNo)) AS IndNo "
                    Else
                        Q2 = Q2 & ", TrnIndent.Series + '-' + LTRIM(STR(TrnIndent.CdIndNo)) AS IndNo "
                    End If
                End If
                If chkinddate.Checked = True Then
                    If Q2 = "" Then
                        Q2 = "TrnIndent.IndDate "
                    Else
                        Q2 = Q2 & ", TrnIndent.IndDate "
                    End If
                End If
                ' Department and indent head are selected when either their column box or their
                ' grouping box is ticked, so a grouped column is present in the rows even when the
                ' layout leaves it out.
                If chkdepartmentname.Checked = True Or ChkDept.Checked = True Then
                    If Q2 = "" Then
                        Q2 = "MstGen.Name AS Department "
                    Else
                        Q2 = Q2 & ",MstGen.Name AS Department "
                    End If
                End If
                If ChkIndntHd.Checked = True Or ChkIndentHead.Checked = True Then
                    If Q2 = "" Then
                        Q2 = "TrnIndent.IndentHead "
                    Else
                        Q2 = Q2 & ", TrnIndent.IndentHead "
                    End If
                End If
                If ChkItemNo.Checked = True Then
                    If Q2 = "" Then
                        Q2 = "MstItm.ItemNo "
                    Else
                        Q2 = Q2 & ", MstItm.ItemNo "
                    End If
                End If
                If chkitemname.Checked = True Then
                    If Q2 = "" Then
                        Q2 = "MstItm.ItemAliasE AS ItemName "
                    Else
                        Q2 = Q2 & ", MstItm.ItemAliasE AS ItemName "
                    End If
                End If

                If ChkUnit.Checked = True Then
                    If Q2 = "" Then
                        Q2 = "MstItm.Unit "
                    Else
                        Q2 = Q2 & ", MstItm.Unit "
                    End If
                End If
                If chkitemdesc.Checked = True Then
                    If Q2 = "" Then
                        Q2 = "MstItm.ItemDesc "
                    Else
                        Q2 = Q2 & ", MstItm.ItemDesc "
                    End If
                End If
                ' The Qty column shows the approved quantity, not the quantity asked for on the
                ' indent.
                If chkqty.Checked = True Then
                    If Q2 = "" Then
                        Q2 = "TrnIndentL.AppQty AS Qty "
                    Else
                        Q2 = Q2 & ", TrnIndentL.AppQty AS Qty "
                    End If
                End If
                If chkrate.Checked = True Then
                    If Q2 = "" Then
                        Q2 = "ISNULL(TrnIndentL.Rate, 0) AS Rate "
                    Else
                        Q2 = Q2 & ", ISNULL(TrnIndentL.Rate, 0) AS Rate "
                    End If
                End If
                ' Amount multiplies approved quantity by rate, and a missing rate counts as zero.
                ' AppQty 5 at rate 12.5 gives 62.5, and AppQty 5 with a null rate gives 0.
                If chkamount.Checked = True Then
                    If Q2 = "" Then
                        Q2 = "TrnIndentL.AppQty * ISNULL(TrnIndentL.Rate, 0) AS Amt "
                    Else
                        Q2 = Q2 & ", TrnIndentL.AppQty * ISNULL(TrnIndentL.Rate, 0) AS Amt "
                    End If
                End If
                If chkindBy.Checked = True Then
                    If Q2 = "" Then
                        Q2 = "MstEmp.empnm AS IndentBy "
                    Else
                        Q2 = Q2 & ", MstEmp.empnm AS IndentBy "
                    End If
                End If
                If chkappqty.Checked = True Then
                    If Q2 = "" Then
                        Q2 = "TrnIndentL.AppQty "
                    Else
                        Q2 = Q2 & ", TrnIndentL.AppQty "
                    End If
                End If
                ' RecdQty is approved quantity minus AppqtyPo, and PendQty is AppqtyPo itself.
                ' This is the same split the pending register uses for POQty and PendIndQty.
                If chkrecdqty.Checked = True Then
                    If Q2 = "" Then
                        Q2 = "TrnIndentL.AppQty - TrnIndentL.AppqtyPo AS RecdQty "
                    Else
                        Q2 = Q2 & ", TrnIndentL.AppQty - TrnIndentL.AppqtyPo AS RecdQty "
                    End If
                End If
                If chkpendqty.Checked = True Then
                    If Q2 = "" Then
                        Q2 = "TrnIndentL.AppqtyPo AS PendQty "
                    Else
                        Q2 = Q2 & ", TrnIndentL.AppqtyPo AS PendQty "
                    End If
                End If
                If chkreqdate.Checked = True Then
                    If Q2 = "" Then
                        Q2 = "TrnIndentL.ReqDate "
                    Else
                        Q2 = Q2 & ", TrnIndentL.ReqDate "
                    End If
                End If
                If ChkRemarks.Checked = True Then
                    If Q2 = "" Then
                        Q2 = "TrnIndent.Remk "
                    Else
                        Q2 = Q2 & ", TrnIndent.Remk "
                    End If
                End If

                If chkApproveDate.Checked = True Then
                    If Q2 = "" Then
                        Q2 = "TrnIndent.Appdt "
                    Else
                        Q2 = Q2 & ", TrnIndent.AppDt "
                    End If
                End If
                If chkAppUserName.Checked = True Then
                    If Q2 = "" Then
                        Q2 = "MstAddUser.Usernm AS AppUserName "
                    Else
                        Q2 = Q2 & ", MstAddUser.UserNm AS AppUserName "
                    End If
                End If

                ' The inner join to MstEmp drops indent lines whose IndBy matches no employee,
                ' even when IndentBy is not selected. The left join to MstAddUser keeps lines with
                ' no approving user and gives them a null AppUserName.
                sql = "SELECT " & Q2 & "" & _
                 "FROM TrnIndent INNER JOIN TrnIndentL ON TrnIndent.EntNo = TrnIndentL.EntNo INNER JOIN " & _
                 "MstGen ON TrnIndent.CdDept = MstGen.MstID " & _
                 " INNER JOIN MstItm ON TrnIndentL.CdItem = MstItm.CdItem " & _
                 " INNER JOIN MstEmp ON TrnIndent.IndBy = MstEmp.empid " & _
                 " LEFT OUTER JOIN MstAddUser ON TrnIndent.AppCdUser = MstAddUser.CdUser " & _
                 "" & hfqry & " AND (MstGen.MstName = 'DEPARTMENT') AND (MstItm.Data = 'ITM') AND " & _
                 "(TrnIndent.IsEditDel = 'C') AND (TrnIndent.Branchno = '" & branchno & "') " & _
                 "ORDER BY " & Q1 & " "

                ' With no column ticked, the SELECT list would be empty, so the query is not run
                ' and the user is told no record was found.
                If Q2.Trim.Length = 0 Then
                    MsgBox("Record Not Found", MsgBoxStyle.Critical)
                    Exit Sub
                Else
                    RsCmp.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
                End If
                If RsCmp.EOF = True Then
                    MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                    RsCmp.Close()
                    Exit Sub
                Else
                    ' All custom listings share one report name, and that layout is rewritten on
                    ' every print once rows have been found.
                    cn1.Execute("Delete From R_Set1 where ReportName='IndntMultiRpt'")
                    If ChkDept.Checked = True Then
                        If dpt = "" Then
                            dpt = "Department"
                        End If
                    End If
                    If ChkIndentHead.Checked = True Then
                        If hd = "" Then
                            hd = "IndentHead"
                        End If
                    End If
                    If chkIndno.Checked = True Then
                        Inst_RSet1("IndNo", "IND NO", 12, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IndntMultiRpt", "N", "")
                    End If
                    If chkinddate.Checked = True Then
                        Inst_RSet1("IndDate", "IND DATE", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "IndntMultiRpt", "N", "")
                    End If
                    ' A column used for grouping is left out of the layout even though it is
                    ' selected, as in the fixed reports.
                    If ChkDept.Checked = False Then
                        If chkdepartmentname.Checked = True Then
                            Inst_RSet1("Department", "DEPARTMENT NAME", 9, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IndntMultiRpt", "N", "")
                        End If
                    End If
                    If ChkIndentHead.Checked = False Then
                        If ChkIndntHd.Checked = True Then
                            Inst_RSet1("IndentHead", "INDENT HEAD", 9, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IndntMultiRpt", "N", "")
                        End If
                    End If
                    If ChkItemNo.Checked = True Then
                        Inst_RSet1("ItemNo", "ITEM NO", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IndntMultiRpt", "N", "")
                    End If
                    If chkitemname.Checked = True Then
                        Inst_RSet1("ItemName", "ITEM NAME", 35, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IndntMultiRpt", "N", "")
                    End If
                    If ChkUnit.Checked = True Then
                        Inst_RSet1("Unit", "UNIT", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IndntMultiRpt", "N", "")
                    End If
                    If chkitemdesc.Checked = True Then
                        Inst_RSet1("ItemDesc", "ITEM DESC.", 35, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IndntMultiRpt", "N", "")
                    End If
                    If chkqty.Checked = True Then
                        ' Numeric columns get hd and dpt, the grouping column names, which stay
                        ' empty unless ChkIndentHead or ChkDept is ticked.
                        Inst_RSet1("Qty", "QTY.", 10, 1, "N", "R", 1, "0.00", hd, dpt, "", "", "Y", "", "", "IndntMultiRpt", "N", "")
                    End If
                    If chkrate.Checked = True Then
                        Inst_RSet1("Rate", "RATE", 8, 1, "N", "R", 1, "0.00", hd, dpt, "", "", "N", "", "", "IndntMultiRpt", "N", "")
                    End If
                    If chkamount.Checked = True Then
                        Inst_RSet1("Amt", "AMOUNT", 12, 1, "N", "R", 1, "0.00", hd, dpt, "", "", "Y", "", "", "IndntMultiRpt", "N", "")
                    End If
                    If chkindBy.Checked = True Then
                        Inst_RSet1("IndentBy", "INDENT BY", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IndntMultiRpt", "N", "")
                    End If
                    If chkappqty.Checked = True Then
                        Inst_RSet1("AppQty", "APPROVED QTY.", 10, 1, "N", "R", 1, "0.00", hd, dpt, "", "", "Y", "", "", "IndntMultiRpt", "N", "")
                    End If
                    If chkrecdqty.Checked = True Then
                        Inst_RSet1("RecdQty", "RECD QTY.", 10, 1, "N", "R", 1, "0.00", hd, dpt, "", "", "Y", "", "", "IndntMultiRpt", "N", "")
                    End If
                    If chkpendqty.Checked = True Then
                        Inst_RSet1("PendQty", "PENDIND QTY.", 10, 1, "N", "R", 1, "0.00", hd, dpt, "", "", "Y", "", "", "IndntMultiRpt", "N", "")
                    End If
                    If chkreqdate.Checked = True Then
                        Inst_RSet1("ReqDate", "REQ DATE", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "IndntMultiRpt", "N", "")
                    End If
                    If ChkRemarks.Checked = True Then
                        Inst_RSet1("Remk", "REMARKS", 100, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IndntMultiRpt", "N", "")
                    End If
                    If chkApproveDate.Checked = True Then
                        Inst_RSet1("Appdt", "APPROVE DATE", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "IndntMultiRpt", "N", "")
                    End If

                    If chkAppUserName.Checked = True Then
                        Inst_RSet1("AppUserName", "APPROVE USER", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "IndntMultiRpt", "N", "")
                    End If

                End If
                sql = "select * from R_Set1 where ReportName='IndntMultiRpt' order By AutoNo"
            End If

            ' Both tabs meet here, with sql now reading the layout rows for the chosen report. An
            ' empty layout stops the print and closes both record sets.
            rs1.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            If rs1.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rs1.Close()
                RsCmp.Close()
                Exit Sub
            Else
                ' The layout is handed to the exporter library before any export call uses RsCmp.
                ks002Lib.Set_Repot_Format(rs1)
            End If

            iERepoFileName = "C:\temp1\2.html"
            ' ServerDate is called again so that the print-out time in t3 is taken just before
            ' export.
            ServerDate()

            ' WIN writes HTML and shows it in FrmBrowser, DOS writes a text file and starts an
            ' external program with it, and EXCEL passes the rows to the Excel exporter. Any other
            ' combo text produces no output, but both record sets are still closed.
            If ComboBox1.Text = "WIN" Then

                t3 = "Print-Out Date Time : " + ServerDateTime.ToString + ""
                ks002Lib.HTML_Export(RsCmp, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", , , , 8, "L")
                FrmBrowser.PL = "L"
                FrmBrowser.Show()
            ElseIf ComboBox1.Text = "DOS" Then
                t3 = "Print-Out Date Time : " + ServerDateTime.ToString + ""
                ks002Lib.Text_Rpt(RsCmp, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
            ElseIf ComboBox1.Text = "EXCEL" Then
                t3 = "Print-Out Date Time : " + ServerDateTime.ToString + ""
                ks002Lib.Excel_Export(RsCmp, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, , , , , )
            End If
            RsCmp.Close()
            rs1.Close()
        End If
    End Sub
    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Every text change is written straight to the INI file, with a blank value stored as WIN, so
    ''' the next Load restores the last choice.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "IND_RPT_Type", "INDENT RPT Type", "WIN")
        Else
            INIWrite(sPath, "IND_RPT_Type", "INDENT RPT Type", ComboBox1.Text)
        End If
    End Sub
    ''' <summary>
    ''' Painting of the form and of its panels and tab pages is handed to shared helpers, one call
    ''' per control.
    ''' </summary>
    Private Sub Frm_IndentReport_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        FormRePaint(Me)
    End Sub
    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub
    Private Sub Panel6_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        GropboxRePaint(Panel6)
    End Sub
    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub
    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub
    Private Sub TabPage1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage1.Paint
        GropboxRePaint(TabPage1)
    End Sub
    Private Sub TabPage2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage2.Paint
        GropboxRePaint(TabPage2)
    End Sub
    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub
    Private Sub TabPage3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub
    Private Sub Panel7_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        GropboxRePaint(ChkPndReg)
    End Sub
    ''' <summary>
    ''' Choosing the pending register shows and ticks the all-dates box, and through
    ''' ChkPndReg_CheckedChanged this disables both date pickers. Leaving that option hides and
    ''' unticks the box, which enables the pickers again.
    ''' </summary>
    Private Sub rbpendindreg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbpendindreg.CheckedChanged
        If rbpendindreg.Checked = True Then
            ChkPndReg.Visible = True
            ChkPndReg.Checked = True

        Else
            ChkPndReg.Visible = False
            ChkPndReg.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' When the all-dates box is shown and ticked, the from picker is set to a fixed early date and
    ''' both pickers are disabled. When it is unticked, the default range comes back, testing Now
    ''' against fromdate and todate instead of ServerDateTime as Load does.
    ''' </summary>
    Private Sub rbtAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If ChkPndReg.Visible = True Then
            If ChkPndReg.Checked = True Then
                dtpickerfrom.Text = "01/01/2010"
                dtpickerfrom.Enabled = False
                dtpickerto.Enabled = False
            Else
                If Now >= fromdate And Now <= todate Then
                    dtpickerfrom.Text = fromdate
                    dtpickerto.Value = CDate(ServerDateTime)
                Else
                    dtpickerfrom.Text = fromdate
                    dtpickerto.Text = todate
                End If
                dtpickerfrom.Enabled = True
                dtpickerto.Enabled = True

            End If
        End If

    End Sub
    ''' <summary>
    ''' A hidden all-dates box re-enables the pickers and restores the default range. A visible,
    ''' ticked box only resets the from picker to the fixed early date.
    ''' </summary>
    Private Sub Panel7_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If ChkPndReg.Visible = False Then
            dtpickerfrom.Enabled = True
            dtpickerto.Enabled = True
            If Now >= fromdate And Now <= todate Then
                dtpickerfrom.Text = fromdate
                dtpickerto.Value = CDate(ServerDateTime)
            Else
                dtpickerfrom.Text = fromdate
                dtpickerto.Text = todate
            End If
        Else
            If ChkPndReg.Checked = True Then
                dtpickerfrom.Text = "01/01/2010"
            End If
        End If
    End Sub
    ''' <summary>
    ''' The pickers are disabled while the box is ticked, because the print handler then ignores the
    ''' from picker and uses a fixed start date instead.
    ''' </summary>
    Private Sub ChkPndReg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPndReg.CheckedChanged
        If ChkPndReg.Checked = True Then
            dtpickerfrom.Enabled = False
            dtpickerto.Enabled = False
        Else
            dtpickerfrom.Enabled = True
            dtpickerto.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Unticking clears the lookup text as well as disabling the box, because the print filter
    ''' depends on the text, not on the checkbox.
    ''' </summary>
    Private Sub ChkItmName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkItmName.CheckedChanged
        If ChkItmName.Checked = True Then
            GridtxtItmName.Enabled = True
            GridtxtItmName.Focus()
        Else
            GridtxtItmName.Enabled = False
            GridtxtItmName.TextBox1.Clear()
            GridtxtItmName.gridvis()
        End If
    End Sub
    ''' <summary>
    ''' Shown can tick this box and then disable it, so for a user with a linked department this
    ''' handler's untick branch cannot run and the department text stays in place.
    ''' </summary>
    Private Sub ChkDept_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkDept.CheckedChanged
        If ChkDept.Checked = True Then
            GridtxtDept.Enabled = True
            GridtxtDept.Focus()
        Else
            GridtxtDept.Enabled = False
            GridtxtDept.TextBox1.Clear()
            GridtxtDept.gridvis()
        End If
    End Sub
    Private Sub ChkIndentHead_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkIndentHead.CheckedChanged
        If ChkIndentHead.Checked = True Then
            GridtxtIndentHead.Enabled = True
            GridtxtIndentHead.Focus()
        Else
            GridtxtIndentHead.Enabled = False
            GridtxtIndentHead.TextBox1.Clear()
            GridtxtIndentHead.gridvis()
        End If
    End Sub

    ''' <summary>
    ''' Ticks or unticks all nineteen column boxes of the custom listing in one step. Grouping boxes
    ''' and lookup filters are left as they are.
    ''' </summary>
    Private Sub chkselectall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkselectall.CheckedChanged
        If chkselectall.Checked = True Then
            chkIndno.Checked = True
            chkinddate.Checked = True
            chkdepartmentname.Checked = True
            ChkIndntHd.Checked = True
            ChkItemNo.Checked = True
            chkitemname.Checked = True
            chkitemdesc.Checked = True
            chkqty.Checked = True
            chkrate.Checked = True
            chkamount.Checked = True
            chkindBy.Checked = True
            chkappqty.Checked = True
            chkrecdqty.Checked = True
            chkpendqty.Checked = True
            chkreqdate.Checked = True
            ChkUnit.Checked = True
            ChkRemarks.Checked = True
            chkApproveDate.Checked = True
            chkAppUserName.Checked = True

        ElseIf chkselectall.Checked = False Then
            chkIndno.Checked = False
            chkinddate.Checked = False
            chkdepartmentname.Checked = False
            ChkIndntHd.Checked = False
            ChkItemNo.Checked = False
            chkitemname.Checked = False
            chkitemdesc.Checked = False
            chkqty.Checked = False
            chkrate.Checked = False
            chkamount.Checked = False
            chkindBy.Checked = False
            chkappqty.Checked = False
            chkrecdqty.Checked = False
            chkpendqty.Checked = False
            chkreqdate.Checked = False
            ChkUnit.Checked = False
            ChkRemarks.Checked = False
            chkApproveDate.Checked = False
            chkAppUserName.Checked = False
        End If
    End Sub
    Private Sub Frm_IndentReport_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        EmpInUser = False
        Dim sEmpnm As String = ""

        ' Looks up the employee linked to the logged-in user with parameterised queries. An EmpId
        ' that is null, empty or 0 counts as no employee and leaves EmpInUser False.
        cmd = New SqlCommand("select EmpId from MstAddUser where CdUser=@CdUser", cn)
        cmd.Parameters.AddWithValue("@CdUser", UserCode.ToString)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader

        If dr.Read Then
            Dim sEmpId As String = ""
            If Not IsDBNull(dr.Item("EmpId")) Then
                If dr.Item("EmpId").ToString <> "" And dr.Item("EmpId").ToString <> "0" Then
                    sEmpId = dr.Item("EmpId")
                    dr.Close()
                    cmd = New SqlCommand("select empnm from mstemp where empID=@EmpId", cn)
                    cmd.Parameters.AddWithValue("@EmpId", sEmpId)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        ' The employee name must be non-null and not a single space before
                        ' EmpInUser is set.
                        If Not Convert.ToString(dr.GetValue(0)) = " " And dr.IsDBNull(0) = False Then
                            sEmpnm = dr.Item("EmpNm").ToString
                            EmpInUser = True
                        End If
                    End If
                    dr.Close()
                    cn.Close()

                Else
                    EmpInUser = False
                End If
            Else
                EmpInUser = False
            End If
        End If
        dr.Close()

        If EmpInUser = True Then
            cn.Close()
            ' The department is found through the employee name, not the id, and the first row
            ' returned is used.
            cmd = New SqlCommand("SELECT dbo.MstGen.Name FROM dbo.MstGen INNER JOIN dbo.MstEmp ON dbo.MstGen.MstID = dbo.MstEmp.depid WHERE dbo.MstGen.MstName = 'DEPARTMENT' and empnm = @EmpNm", cn)
            cmd.Parameters.AddWithValue("@EmpNm", sEmpnm)
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                ' Ticking ChkDept runs its handler, which enables and focuses the lookup.
                ' Disabling the checkbox afterwards and making the text read-only keeps the user's
                ' department as a fixed filter for every print.
                ChkDept.Checked = True
                ChkDept.Enabled = False
                GridtxtDept.TextBox1.Text = dr.Item("Name").ToString
                GridtxtDept.TextBox1.ReadOnly = True
                GridtxtDept.gridvis()
                btnprint1.Focus()
            End If
            dr.Close()
            cn.Close()

        End If

    End Sub



    ''' <summary>
    ''' The custom tab always enables the pickers. Going back to the first tab applies the all-dates
    ''' box again, so the pickers stay disabled while it is ticked.
    ''' </summary>
    Private Sub TabControl1_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TabControl1.Selected
        If TabControl1.SelectedIndex = 1 Then
            dtpickerfrom.Enabled = True
            dtpickerto.Enabled = True
        Else
            If ChkPndReg.Checked = True Then
                dtpickerfrom.Enabled = False
                dtpickerto.Enabled = False
            Else
                dtpickerfrom.Enabled = True
                dtpickerto.Enabled = True
            End If
        End If
    End Sub
End Class
End Namespace
