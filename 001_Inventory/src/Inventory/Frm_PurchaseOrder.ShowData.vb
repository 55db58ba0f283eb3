' Cancels a saved purchase order, switches the form between indent and direct orders, and splits
' an item's ordered quantity across the indent lines that supply it. deletepart reads the order's
' lines joined to their indent lines through cn. It writes indent quantities back and marks the
' header deleted through CmdCommit on ConCommit. showdata fills msf2 from MSF3 for the item in the
' current msf row; in edit mode it first reloads MSF3 from TrnPOL1 for the indents checked in
' chklistindentno, while insert mode uses MSF3 as it stands. The Leave and TKeyPress handlers hide
' grid editors and step focus on Enter from gridtxtpo1 through gridtxtpo10 to btnsave1.
Imports System.Drawing.Printing
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.CompilerServices.StandardModuleAttribute
Imports System.Windows.Forms.SendKeys
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_PurchaseOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cancels the order numbered in txtpocode. For every row the join returns, it rewrites
    ''' PendPOQty and AppqtyPo on the matching indent line, then stamps the order header as deleted.
    ''' Only orders with IsEditDel 'C' in the current branch are read, and a Nothing branchno is
    ''' sent as an empty string.
    ''' </summary>
    Public Sub deletepart()

        Dim vdelitemcode, VIndentSeries, Vtotaldelqty, VdelAutoNo, Vindentno As String
        ' Quantities start at 0, so a column that comes back NULL or blank is counted as 0.
        Dim Vdelqty, Vdelappqty, Vappqty, VIndentNoseries, totaldelqty As Double

        Vdelqty = 0
        Vdelappqty = 0
        Vappqty = 0
        VIndentNoseries = 0
        totaldelqty = 0
        Dim addednew As Boolean
        ' The join reaches TrnIndentL through the indent header matched on both indent number and
        ' series, and then on item code. One PO line can therefore match several indent lines, and
        ' each match is its own row. Column 3 is poqty + AppqtyPo summed in SQL, so if either side
        ' is NULL the sum is NULL and the loop treats it as 0.
        cmd = New SqlCommand("SELECT dbo.TrnPOL1.poqty, dbo.TrnIndentL.AppqtyPo, dbo.TrnIndentL.AppQty, dbo.TrnPOL1.poqty + dbo.TrnIndentL.AppqtyPo AS total, dbo.TrnPOL1.indentno,dbo.TrnPOL1.series, dbo.TrnPOL1.itemcode, dbo.TrnIndentL.AutoNo " & _
                        "FROM dbo.TrnPurchaseOrder INNER JOIN dbo.TrnPOL1 ON dbo.TrnPurchaseOrder.EntNo = dbo.TrnPOL1.EntNo INNER JOIN dbo.TrnIndent ON dbo.TrnPOL1.indentno = dbo.TrnIndent.CdIndNo AND dbo.TrnPOL1.series = dbo.TrnIndent.Series INNER JOIN " & _
                        "dbo.TrnIndentL ON dbo.TrnIndent.EntNo = dbo.TrnIndentL.EntNo AND dbo.TrnPOL1.itemcode = dbo.TrnIndentL.CdItem " & _
                        "WHERE dbo.TrnPurchaseOrder.EntNo = @EntNo AND dbo.TrnPurchaseOrder.IsEditDel = 'C' and TrnPurchaseOrder.Branchno=@Branchno", cn)
        cmd.Parameters.AddWithValue("@EntNo", txtpocode.Text)
        cmd.Parameters.AddWithValue("@Branchno", If(branchno, ""))

        ' Closing first lets Open succeed whatever state cn was left in, since Close on an already
        ' closed connection does nothing.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        Do While dr.Read = True
            ' A column is used only when it is neither a single space nor DBNull. And evaluates
            ' both tests, but Convert.ToString turns DBNull into an empty string, so the first
            ' test never throws. GetDouble does no conversion, so the column must arrive as a SQL
            ' float.
            If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                Vdelqty = dr.GetDouble(0)
            Else
                Vdelqty = 0
            End If
            If Not Convert.ToString(dr.GetValue(1)) = " " And Not dr.IsDBNull(1) Then
                Vdelappqty = dr.GetDouble(1)
            Else
                Vdelappqty = 0
            End If

            If Not Convert.ToString(dr.GetValue(2)) = " " And Not dr.IsDBNull(2) Then
                Vappqty = dr.GetDouble(2)
            Else
                Vappqty = 0
            End If

            If Not Convert.ToString(dr.GetValue(3)) = " " And Not dr.IsDBNull(3) Then
                totaldelqty = dr.GetDouble(3)
            Else
                totaldelqty = 0
            End If

            If Not Convert.ToString(dr.GetValue(4)) = " " And Not dr.IsDBNull(4) Then
                ' The Int64 lands in a String by implicit conversion, so the indent number travels
                ' as text, and a NULL value becomes "0".
                Vindentno = dr.GetInt64(4)
            Else
                Vindentno = 0
            End If
            If Not Convert.ToString(dr.GetValue(5)) = " " And Not dr.IsDBNull(5) Then
                VIndentSeries = dr.GetString(5)
            Else
                VIndentSeries = ""
            End If
            If Not Convert.ToString(dr.GetValue(6)) = " " And Not dr.IsDBNull(6) Then
                vdelitemcode = dr.GetInt64(6)
            Else
                vdelitemcode = 0
            End If

            If Not Convert.ToString(dr.GetValue(7)) = " " And Not dr.IsDBNull(7) Then
                ' AutoNo is read as a 32-bit integer while indentno and itemcode are 64-bit; each
                ' typed getter needs exactly that SQL type.
                VdelAutoNo = dr.GetInt32(7)
            Else
                VdelAutoNo = 0
            End If


            ' This runs through CmdCommit on ConCommit while dr is still open on cn, because a
            ' connection without multiple active result sets cannot run a second command while its
            ' reader is open. AutoNo narrows the match to the single indent line. Example: poqty
            ' 40 with AppqtyPo 60 writes 100 to both PendPOQty and AppqtyPo.
            CmdCommit.CommandText = "UPDATE TrnIndentL SET PendPOQty = @PendPOQty,AppqtyPo=@AppqtyPo" & " FROM dbo.TrnIndent INNER JOIN dbo.TrnIndentL ON dbo.TrnIndent.EntNo = dbo.TrnIndentL.EntNo WHERE dbo.TrnIndent.CdIndNo =@CdIndNo AND dbo.TrnIndent.Series=@Series AND dbo.TrnIndentL.CdItem = @CdItem and  dbo.TrnIndentL.autono=@AutoNo"
            ' Parameters are cleared before and after each row, so every pass starts with an empty
            ' set and nothing is left over for the next user of CmdCommit.
            CmdCommit.Parameters.Clear()
            CmdCommit.Parameters.AddWithValue("@PendPOQty", totaldelqty.ToString)
            CmdCommit.Parameters.AddWithValue("@AppqtyPo", totaldelqty.ToString)
            CmdCommit.Parameters.AddWithValue("@CdIndNo", Vindentno.ToString)
            CmdCommit.Parameters.AddWithValue("@Series", VIndentSeries)
            CmdCommit.Parameters.AddWithValue("@CdItem", vdelitemcode.ToString)
            CmdCommit.Parameters.AddWithValue("@AutoNo", VdelAutoNo.ToString)
            CmdCommit.Connection = ConCommit
            CmdCommit.ExecuteNonQuery()
            CmdCommit.Parameters.Clear()
        Loop  '-- ends reading indent table
        ' Closing cn also ends the reader; the header update below depends only on ConCommit.
        cn.Close()


        '------------------------ while cancelling the purchase order we are saving the cancel cd user , date , hostname ----------------
        CmdCommit.CommandText = "update TrnPurchaseOrder set IsEditDel='D' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost WHERE EntNo=@EntNo"
        CmdCommit.Parameters.Clear()
        CmdCommit.Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
        CmdCommit.Parameters.AddWithValue("@DelHost", host1.ToString)
        CmdCommit.Parameters.AddWithValue("@EntNo", txtpocode.Text)
        CmdCommit.Connection = ConCommit
        ' d receives the count of rows the header update changed.
        d = CmdCommit.ExecuteNonQuery()
        CmdCommit.Parameters.Clear()



    End Sub
    ''' <summary>
    ''' Any text other than "Direct" is treated as an indent order. chkDeleteRow is unchecked first,
    ''' so a row-delete choice from the previous mode does not carry over.
    ''' </summary>
    Private Sub cmbpotype_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbpotype.SelectedIndexChanged
        chkDeleteRow.Checked = False
        If cmbpotype.Text = "Direct" Then
            Label23.Visible = False
            lbldepart.Visible = True
            gridtxtdepartment.Visible = True
            chklistindentno.Visible = False
            ' Direct orders clear the indent choices, so switching back to indent mode shows an
            ' empty list.
            chklistindentno.Items.Clear()
            Panel2.Visible = True
            chkDeleteRow.Enabled = True
        Else
            Label23.Visible = True
            lbldepart.Visible = False
            gridtxtdepartment.Visible = False
            chklistindentno.Visible = True
            Panel2.Visible = False
            ' In indent mode the list keeps its items and row deletion is disabled.
            chkDeleteRow.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Splits the quantity in column 14 of the current msf row across the MSF3 lines whose item
    ''' code matches column 24 of that row, writing one msf2 row per matching line. In edit mode
    ''' this runs only when column 14 is the current column; indent orders reload MSF3 from the
    ''' database first, and direct orders move to the entry grid instead.
    ''' </summary>
    Public Sub showdata()

        Dim h, j, k, l, VpoNoserial As String
        Dim i, ino, inoo As Integer
        Dim itemcod As String
        Dim qty As Double
        Dim pono, typeno, trnNo As String
        Dim Series, strndtype, serial As String
        Dim discamt, dispervalue, Vindentqty, VseleindentQty, VVindentQty, Vtotapproved, VtotinPO As Double
        Dim Partcode, mainp, Vsaveindentno, InDate As String
        Dim val1, Vammend, vrow, ActualPoEntNo, inp_Entryno, p, i2, entpartdet As Integer
        Dim match As Boolean
        Dim points() As Char
        Dim pInd
        Dim sr_ind() As String
        Dim indentQty As String
        Dim namedate1 As Date


        If lblmode.Text = "INSERT MODE" Then

            ' Setting Rows to 1 drops every row below the first, and setting it to 2 adds one
            ' blank row, so msf2 restarts with only the header and one empty row.
            msf2.Rows = 1
            msf2.Rows = 2
            itemcod = msf.get_TextMatrix(msf.Row, 24)
            i = 1

            ' Val gives 0 for a blank or non-numeric cell. In that case each matching line takes
            ' the else branch below and keeps its whole quantity in column 8.
            qty = Val(msf.get_TextMatrix(msf.Row, 14))

            '-----------Getting Indent No. & Indent Series No.------------
            For i = 1 To MSF3.Rows - 2

                ' The loop stops at Rows - 2 because MSF3's last row is the blank one added after
                ' the final record. Cells are copied from MSF3 column 0 to msf2 column 0, 1 to 2,
                ' 5 to 4, 4 to 6 and 2 to 10.
                If MSF3.get_TextMatrix(i, 2) = itemcod Then
                    '--------------Getting Indent no--------------------------

                    k = MSF3.get_TextMatrix(i, 0)
                    j = MSF3.get_TextMatrix(i, 1)
                    h = MSF3.get_TextMatrix(i, 5)
                    indentQty = MSF3.get_TextMatrix(i, 4)
                    l = MSF3.get_TextMatrix(i, 2)
                    msf2.set_TextMatrix(msf2.Row, 2, j.ToString)
                    msf2.set_TextMatrix(msf2.Row, 4, h.ToString)
                    msf2.set_TextMatrix(msf2.Row, 6, indentQty.ToString)
                    '-------------------------------------------------
                    msf2.set_TextMatrix(msf2.Row, 10, l.ToString)
                    msf2.set_TextMatrix(msf2.Row, 0, k.ToString)

                    ' indentQty is a String, so it is converted to Double here; a blank or non-numeric
                    ' MSF3 column 4 throws InvalidCastException. Example with quantity 150 over
                    ' lines of 100 and 80: the first line leaves 0 in column 8 and carries 50. The
                    ' second takes the else branch, leaves 80 - 50 = 30 in column 8 and sets qty
                    ' to 0.
                    If qty >= indentQty Then
                        qty = qty - indentQty
                        indentQty = 0
                        msf2.set_TextMatrix(msf2.Row, 8, indentQty.ToString)
                    Else
                        qty = indentQty - qty
                        indentQty = qty
                        msf2.set_TextMatrix(msf2.Row, 8, indentQty.ToString)

                        qty = 0
                    End If

                    ino = 1
                    ' VVindentQty is the amount taken from this line: column 6 minus the remainder
                    ' left in column 8. In the split example above, that is 100 - 0 = 100 for the
                    ' first line and 80 - 30 = 50 for the second. The result replaces column 3 of
                    ' every MSF3 row with the same serial k, and column 12 of every msf2 row with
                    ' that serial.
                    For ino = 1 To MSF3.Rows - 2
                        If MSF3.get_TextMatrix(ino, 0) = k Then
                            VVindentQty = Val(msf2.get_TextMatrix(msf2.Row, 6)) - Val(msf2.get_TextMatrix(msf2.Row, 8))
                            MSF3.set_TextMatrix(ino, 3, VVindentQty)
                            inoo = 1
                            For inoo = 1 To msf2.Rows - 1
                                If msf2.get_TextMatrix(inoo, 0) = k Then
                                    msf2.set_TextMatrix(inoo, 12, VVindentQty)
                                End If
                            Next
                        End If

                    Next


                    '=====================================================
                    msf2.Rows = msf2.Rows + 1
                    ' A row is added before moving down, so msf2 always ends with one blank row
                    ' after the filled ones.
                    msf2.Row = msf2.Row + 1
                End If

            Next

        End If

        If lblmode.Text = "EDIT MODE" Then
            ' Edit mode acts only while the quantity column is current, and it resets both grids
            ' before MSF3 is reloaded.
            If msf.Col = 14 Then
                msf2.Rows = 1
                msf2.Rows = 2
                MSF3.Rows = 1
                MSF3.Rows = 2

                If cmbpotype.Text = "Indent" Then
                    msf2.Visible = True
                    Dim i1, indstrlenght, srno As Integer
                    Dim selcindcheck As String
                    Dim indtot, indno, indSeries As String
                    i1 = 0
                    ' val1 holds the number of list items, so each loop below visits every item
                    ' and keeps only the checked ones.
                    indstrlenght = chklistindentno.Items.Count
                    val1 = indstrlenght.ToString
                    Dim strp, last_invalue, invalue, last_pocode As String
                    Dim inParams As New System.Collections.Generic.List(Of SqlParameter)
                    Dim b, cc, pc, po_code, sr_ind_m, sr_ind_ss As Integer
                    '--------------- Getting Indent detail from dbo.TrnPOL1 table ----------

                    cc = 0

                    srno = 0
                    ' hfqry1 is emptied here, so the first branch below is the one that runs and
                    ' the indent filter opens with WHERE.
                    hfqry1 = ""

                    If hfqry1 = "" Then
                        strp = " WHERE dbo.TrnPOL1.indentno in("
                    Else
                        strp = " WHERE dbo.TrnPOL1.indentno in("
                    End If
                    For cc = 0 To val1 - 1
                        Dim indno1 As String

                        If cc <= val1 Then

                            If chklistindentno.GetItemChecked(cc) = True Then

                                ' The item text is split on '-': part 2 becomes the indent number
                                ' and part 0 goes to inseri. Text with fewer than three parts
                                ' throws IndexOutOfRangeException. Parameter names come from the
                                ' item index, for example @indno0 and @indno3 when items 0 and 3
                                ' are checked.
                                Dim vstr As String = chklistindentno.Items(cc).ToString

                                points = New Char() {"-"c}

                                sr_ind = vstr.Split(points)

                                indno1 = (sr_ind(2))
                                indno = indno1
                                inseri = sr_ind(0)
                                Dim indParamName As String = "@indno" & cc.ToString
                                If hfqry1 = "" Then

                                    strp = strp _
                                    & indParamName & ","
                                Else

                                    strp = strp _
                                           & indParamName & ","
                                End If
                                inParams.Add(New SqlParameter(indParamName, CObj(Trim(indno))))

                            End If
                        End If
                    Next

                    If chklistindentno.CheckedItems.Count > 0 Then
                        ' Left drops the trailing comma before the list is closed. For the example
                        ' above this gives " WHERE dbo.TrnPOL1.indentno in(@indno0,@indno3 )".
                        ' With nothing checked, neither filter is added.
                        strp = Microsoft.VisualBasic.Left(strp, Microsoft.VisualBasic.Len(strp) - 1)
                        strp = strp & " )"
                        hfqry1 = hfqry1 & strp
                    End If
                    '--------------------------------------------------------------------------------------

                    If hfqry1 = "" Then
                        ' The series filter opens with "where" when hfqry1 is still empty, and
                        ' otherwise joins the indent filter with "and".
                        strp = " where dbo.TrnPOL1.series in("
                    Else
                        strp = "  and  dbo.TrnPOL1.series in("
                    End If
                    For cc = 0 To val1 - 1
                        Dim indno1 As String

                        If cc <= val1 Then

                            If chklistindentno.GetItemChecked(cc) = True Then

                                Dim vstr As String = chklistindentno.Items(cc).ToString

                                ' This pass splits the same text on spaces instead of '-'. Part 0
                                ' is bound as @inseriN, whose prefix differs from @indnoN, so the
                                ' two sets of names cannot collide.
                                points = New Char() {" "c}

                                sr_ind = vstr.Split(points)

                                indno1 = (sr_ind(2))
                                indno = indno1
                                inseri = sr_ind(0)
                                Dim seriParamName As String = "@inseri" & cc.ToString
                                If hfqry1 = "" Then

                                    strp = strp _
                                    & seriParamName & ","
                                Else
                                    strp = strp _
                                           & seriParamName & ","
                                End If
                                inParams.Add(New SqlParameter(seriParamName, CObj(Trim(inseri))))

                            End If
                        End If
                    Next

                    If chklistindentno.CheckedItems.Count > 0 Then
                        strp = Microsoft.VisualBasic.Left(strp, Microsoft.VisualBasic.Len(strp) - 1)
                        strp = strp & " )"
                        hfqry1 = hfqry1 & strp
                    End If

                    i2 = 1

                    ' With nothing checked, hfqry1 is empty and the trailing " and ..." conditions
                    ' become part of the INNER JOIN's ON clause, which selects the same rows a
                    ' WHERE would. Only lines of the order in entnocd whose iseditdel is still 'C'
                    ' are read.
                    cmd = New SqlCommand("SELECT dbo.TrnPOL1.indentno, dbo.TrnPOL1.itemcode, dbo.TrnPOL1.poqty, dbo.TrnPOL1.appqty, dbo.TrnPOL1.indentdt, dbo.TrnPOL1.series,dbo.TrnPurchaseOrder.EntNo,dbo.TrnPOL1.IndentEntno " & _
                       "FROM  dbo.TrnPOL1 INNER JOIN dbo.TrnPurchaseOrder ON dbo.TrnPOL1.EntNo = dbo.TrnPurchaseOrder.EntNo" & hfqry1 & " and dbo.TrnPurchaseOrder.EntNo = @PoEntNo AND TrnPurchaseOrder.iseditdel='C' ", cn)
                    cmd.Parameters.AddRange(inParams.ToArray())
                    cmd.Parameters.AddWithValue("@PoEntNo", entnocd.ToString)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    While dr.Read = True
                        ' Each record fills the current MSF3 row: column 0 gets serial i2 counting
                        ' from 1, then 1 indent number, 2 item code, 3 poqty, 4 appqty, 5 indent
                        ' date, 6 series and 7 order EntNo. A NULL or single-space value leaves
                        ' its cell blank, as it was after the reset.
                        MSF3.set_TextMatrix(MSF3.Row, 0, i2.ToString)

                        '----------- Getting the Indent No and setting it on MSF3 column 1 --------
                        If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                            trnNo = dr.GetInt64(0)
                            MSF3.set_TextMatrix(MSF3.Row, 1, trnNo.ToString)
                        Else
                            trnNo = ""
                        End If
                        '--------------------------------------------------------------------

                        '----------- Getting the Item Code and setting it on MSF3 column 2 -----------
                        If Not Convert.ToString(dr.GetValue(1)) = " " And Not IsDBNull(dr.GetValue(1)) Then
                            partcode = dr.GetInt64(1)
                            mainp = dr.GetInt64(1)
                            MSF3.set_TextMatrix(MSF3.Row, 2, partcode.ToString)

                        Else
                            partcode = ""
                        End If
                        '--------------------------------------------------------------------

                        If Not Convert.ToString(dr.GetValue(2)) = " " And Not IsDBNull(dr.GetValue(2)) Then
                            trnNo = dr.GetDouble(2)
                            MSF3.set_TextMatrix(MSF3.Row, 3, trnNo.ToString)

                        Else
                            trnNo = ""
                        End If

                        If Not Convert.ToString(dr.GetValue(3)) = " " And Not IsDBNull(dr.GetValue(3)) Then
                            trnNo = dr.GetDouble(3)
                            MSF3.set_TextMatrix(MSF3.Row, 4, trnNo.ToString)

                        Else
                            trnNo = ""
                        End If

                        If Not Convert.ToString(dr.GetValue(4)) = " " And Not IsDBNull(dr.GetValue(4)) Then
                            namedate1 = dr.GetDateTime(4)
                            ' The "dd/mmm/yyyy" pattern gives the two-digit day, the short month
                            ' name and the four-digit year.
                            trnNo = VB6.Format(namedate1.Date, "dd/mmm/yyyy")

                            MSF3.set_TextMatrix(MSF3.Row, 5, trnNo.ToString)

                        Else
                            trnNo = ""
                        End If

                        If Not Convert.ToString(dr.GetValue(5)) = " " And Not IsDBNull(dr.GetValue(5)) Then
                            Series = dr.GetString(5)
                            MSF3.set_TextMatrix(MSF3.Row, 6, Series.ToString)
                        Else
                            Series = ""
                        End If

                        If Not Convert.ToString(dr.GetValue(6)) = " " And Not IsDBNull(dr.GetValue(6)) Then
                            Series = dr.GetInt64(6)
                            MSF3.set_TextMatrix(MSF3.Row, 7, Series.ToString)
                        Else
                            Series = ""

                        End If

                        ' A row is appended after each record, so MSF3 ends with one blank row,
                        ' which the split loop skips by stopping at Rows - 2.
                        MSF3.Rows = MSF3.Rows + 1
                        MSF3.Row = MSF3.Row + 1
                        i2 = i2 + 1

                    End While
                    cn.Close()

                    msf2.Rows = 1
                    msf2.Rows = 2
                    ' Assigning msf.Row to itself leaves the current row unchanged.
                    msf.Row = msf.Row
                    itemcod = msf.get_TextMatrix(msf.Row, 24)
                    i = 1

                    ' From here the split runs as in insert mode over the MSF3 just loaded. Column
                    ' 4 therefore supplies each line's approved quantity, and column 5 its date.
                    qty = Val(msf.get_TextMatrix(msf.Row, 14))

                    '-----------Getting Indent No. & Indent Series No.------------
                    For i = 1 To MSF3.Rows - 2

                        If MSF3.get_TextMatrix(i, 2) = itemcod Then
                            '--------------Getting Indent no--------------------------
                            k = MSF3.get_TextMatrix(i, 0)
                            j = MSF3.get_TextMatrix(i, 1)
                            h = MSF3.get_TextMatrix(i, 5)
                            indentQty = MSF3.get_TextMatrix(i, 4)
                            l = MSF3.get_TextMatrix(i, 2)
                            msf2.set_TextMatrix(msf2.Row, 2, j.ToString)
                            msf2.set_TextMatrix(msf2.Row, 4, h.ToString)
                            msf2.set_TextMatrix(msf2.Row, 6, indentQty.ToString)
                            '-------------------------------------------------
                            msf2.set_TextMatrix(msf2.Row, 10, l.ToString)
                            msf2.set_TextMatrix(msf2.Row, 0, k.ToString)

                            ' This is the same comparison of the Double qty with the String
                            ' indentQty as in insert mode, with the same conversion failure on a
                            ' blank cell.
                            If qty >= indentQty Then
                                qty = qty - indentQty
                                indentQty = 0
                                msf2.set_TextMatrix(msf2.Row, 8, indentQty.ToString)
                            Else
                                qty = indentQty - qty
                                indentQty = qty
                                msf2.set_TextMatrix(msf2.Row, 8, indentQty.ToString)

                                qty = 0
                            End If

                            ino = 1
                            For ino = 1 To MSF3.Rows - 2
                                If MSF3.get_TextMatrix(ino, 0) = k Then
                                    VVindentQty = Val(msf2.get_TextMatrix(msf2.Row, 6)) - Val(msf2.get_TextMatrix(msf2.Row, 8))
                                    MSF3.set_TextMatrix(ino, 3, VVindentQty)
                                    inoo = 1
                                    For inoo = 1 To msf2.Rows - 1
                                        If msf2.get_TextMatrix(inoo, 0) = k Then
                                            msf2.set_TextMatrix(inoo, 12, VVindentQty)
                                        End If
                                    Next
                                End If

                            Next


                            '=====================================================
                            msf2.Rows = msf2.Rows + 1
                            msf2.Row = msf2.Row + 1
                        End If

                    Next
                ElseIf cmbpotype.Text = "Direct" Then
                    ' Direct orders put the cursor on row 1: column 2 with SetGridTextBox1 when
                    ' rbdtnitemcd is checked, or column 4 with SetGridTextBox2 otherwise. g is set
                    ' only while Panel2 is hidden.
                    If rbdtnitemcd.Checked = True Then
                        msf.Row = 1
                        msf.Col = 2
                        If Panel2.Visible = False Then
                            g = 1
                        End If
                        v = 1
                        SetGridTextBox1()
                    Else
                        msf.Row = 1
                        msf.Col = 4
                        If Panel2.Visible = False Then
                            g = 1
                        End If
                        v = 1
                        SetGridTextBox2()
                    End If
                End If


            End If
        End If


    End Sub

    ''' <summary>
    ''' Each Leave handler hides its editor once focus moves away, so the editor does not stay shown
    ''' over the grid.
    ''' </summary>
    Private Sub gridtxtitemcode_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gridtxtitemcode.Leave
        gridtxtitemcode.Visible = False
    End Sub

    Private Sub gridtxtitemname_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gridtxtitemname.Leave
        gridtxtitemname.Visible = False
    End Sub

    Private Sub txtpomsf_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtpomsf.Leave
        txtpomsf.Visible = False
    End Sub

    Private Sub txtpomsf2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtpomsf2.Leave
        txtpomsf2.Visible = False
    End Sub

    Private Sub gridtxtpo1_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo1.TKeyPress
        ' 13 is the Enter key's character code. Enter in each of gridtxtpo1 to gridtxtpo9 focuses
        ' the next editor's inner TextBox1, and other keys are left to the editor.
        If Asc(e.KeyChar) = 13 Then
            gridtxtpo2.TextBox1.Focus()
        End If

    End Sub


    Private Sub gridtxtpo2_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo2.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            gridtxtpo3.TextBox1.Focus()
        End If
    End Sub
    Private Sub gridtxtpo3_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo3.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            gridtxtpo4.TextBox1.Focus()
        End If
    End Sub
    Private Sub gridtxtpo4_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo4.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            gridtxtpo5.TextBox1.Focus()
        End If
    End Sub
    Private Sub gridtxtpo5_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo5.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            gridtxtpo6.TextBox1.Focus()
        End If
    End Sub
    Private Sub gridtxtpo6_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo6.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            gridtxtpo7.TextBox1.Focus()
        End If
    End Sub
    Private Sub gridtxtpo7_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo7.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            gridtxtpo8.TextBox1.Focus()
        End If
    End Sub
    Private Sub gridtxtpo8_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo8.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            gridtxtpo9.TextBox1.Focus()
        End If
    End Sub
    Private Sub gridtxtpo9_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo9.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            gridtxtpo10.TextBox1.Focus()
        End If
    End Sub
    Private Sub gridtxtpo10_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpo10.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            ' Enter in the last editor of the chain moves focus to the save button instead of
            ' another editor.
            btnsave1.Focus()
        End If
    End Sub

End Class
End Namespace
