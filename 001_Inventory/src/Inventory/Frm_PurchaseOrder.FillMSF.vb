' Fills the purchase-order grids from the entries checked in chklistindentno, and only when the
' order type is Indent. In insert mode it builds a filter in hfqry1 from the checked entries. It
' then loads msf with one row per item and its approved total, and loads MSF3 with one row per
' indent line plus the quantity already pending on earlier order lines. In edit mode it builds a
' similar filter over TrnPOL1 and loads MSF3 from the saved lines of the order held in entnocd.
' Both modes end by spreading the total in msf row 1, column 14, over that item's MSF3 rows into
' msf2. The connection cn, command cmd and reader dr are reused by each step in turn.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_PurchaseOrder
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' The branch is chosen from lblmode and cmbpotype; any other mode or order type leaves every
    ''' grid as it was. Data is written at each grid's current Row, so those Row values decide where
    ''' results land.
    ''' </summary>
    Private Sub FillMSF()

        If lblmode.Text = "INSERT MODE" Then

            If cmbpotype.Text = "Indent" Then
                ' Setting Rows to 1 and then back to 2 discards every data row and leaves one
                ' empty row below the header for the reader loop to fill.
                msf.Rows = 1
                msf.Rows = 2

                Dim ccount As Integer
                ' r is the total number of entries, not the checked count. The loops below walk
                ' every index and test its checked state, so positions match Items.
                ccount = chklistindentno.Items.Count
                Dim r As Integer
                r = ccount.ToString
                Dim i As Integer
                ccount = chklistindentno.CheckedItems.Count
                i = ccount.ToString
                ' When nothing is checked, all three grids are cleared and focus returns to the
                ' list; no query runs.
                If i = 0 Then

                    msf.Rows = 1
                    msf.Rows = 2
                    msf2.Rows = 1
                    msf2.Rows = 2
                    MSF3.Rows = 1
                    MSF3.Rows = 2
                    MsgBox("Please Checked Atleast One Indent No.", MsgBoxStyle.OkOnly, MsgTitle)
                    chklistindentno.Focus()
                    Exit Sub
                Else

                    Dim p As Integer
                    p = 0

                End If

                Dim j As Integer
                j = 0
                Dim k2 As Integer
                k2 = 0
                ' hfqry1 is the filter spliced into both queries below. It is cleared first, so
                ' the first branch of each following If runs and the fragment starts with WHERE.
                hfqry1 = ""

                Dim k As String
                Dim x As String
                Dim str As String
                Dim str1 As String

                If hfqry1 = "" Then


                    ' Matches indents on series and number joined by a pipe, so a number is taken
                    ' only together with its own series.
                    str = "  WHERE RTRIM(dbo.TrnIndent.Series) + '|' + CAST(dbo.TrnIndent.CdIndNo AS varchar(20)) in("

                Else

                    str = "  WHERE RTRIM(dbo.TrnIndent.Series) + '|' + CAST(dbo.TrnIndent.CdIndNo AS varchar(20)) in("

                End If


                For j = 0 To r - 1

                    If j <= r Then

                        If chklistindentno.GetItemChecked(j) = True Then


                            ' Entry text is split on spaces: part 0 is the series and part 2 the
                            ' indent number, so an entry reading 'SA x 12' adds 'SA|12'. Single
                            ' quotes are doubled before the value enters the SQL text. An entry
                            ' with fewer than three parts raises an index error here.
                            Dim array() As String = chklistindentno.Items(j).ToString().Split(New [Char]() {" "c})
                            str1 = array(2)
                            k = str1
                            inseri = array(0)

                            If hfqry1 = "" Then
                                str = str & "'" & Replace(Trim(inseri) & "|" & Trim(k), "'", "''") & "',"

                            Else

                                str = str & "'" & Replace(Trim(inseri) & "|" & Trim(k), "'", "''") & "',"

                            End If

                        End If

                    End If


                Next


                If chklistindentno.CheckedItems.Count > 0 Then

                    ' Drops the comma left after the last value and closes the IN list.
                    str = Strings.Left(str, Len(str) - 1)
                    str = str & " )"

                    hfqry1 = hfqry1 + str

                End If

                ' After the pair list is added hfqry1 is no longer empty, so the series list is
                ' joined with AND.
                If hfqry1 = "" Then

                    str = " where dbo.TrnIndent.Series in("

                Else

                    ' The series list repeats a condition already covered by the series and
                    ' number pairs matched above.
                    str = "  and  dbo.TrnIndent.Series in("

                End If


                ' Second pass over the same entries, this time collecting only part 0, the series.
                For j = 0 To r - 1

                    If j <= r Then

                        If chklistindentno.GetItemChecked(j) = True Then

                            Dim array() As String = chklistindentno.Items(j).ToString().Split(New [Char]() {" "c})
                            x = array(2)
                            k = x
                            inseri = array(0)
                            If hfqry1 = "" Then
                                str = str & "'" & Replace(Trim(inseri), "'", "''") & "',"
                            Else
                                str = str & "'" & Replace(Trim(inseri), "'", "''") & "',"
                            End If


                        End If

                    End If

                Next

                If chklistindentno.CheckedItems.Count > 0 Then

                    str = Strings.Left(str, Len(str) - 1)
                    str = str & " )"

                    hfqry1 = hfqry1 + str

                End If

                ' Sets every null PendMIN1 in TrnPOL to 0, across the whole table and not only the
                ' checked indents, before the second query sums that column.
                sql = "update TrnPOL set PendMIN1 = 0 where PendMIN1 IS NULL"

                ' Closing first keeps Open from throwing when the connection was left open; Close
                ' on a closed SqlConnection has no effect.
                cn.Close()
                cn.Open()

                Dim r1 As Integer
                cmd = New SqlCommand(sql, cn)
                r1 = cmd.ExecuteNonQuery()
                cn.Close()

                ' Returns one row per item across the checked indents, with AppqtyPo summed as
                ' Approved. hfqry1 supplies the WHERE, so the text after it starts with AND. Only
                ' non-zero approved lines of indents with IsEditDel 'C' in the current branch are
                ' included, and only for items whose unit and product-group masters resolve.
                cmd = New SqlCommand("SELECT dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, dbo.MstGen.Name, SUM(" & _
                                     "dbo.TrnIndentL.AppqtyPo) AS Approved, dbo.MstItm.CdItem, dbo.MstItm.PODesc,dbo." & _
                                     "MstItm.Unit, MstGen_1.Det2Eng,MstItm.MinQty, MstItm.PurUnitStock FROM dbo.TrnInden" & _
                                     "t INNER JOIN dbo.TrnIndentL ON dbo.TrnIndent.EntNo = dbo.TrnIndentL.EntNo INNER J" & _
                                     "OIN dbo.MstItm ON dbo.TrnIndentL.CdItem = dbo.MstItm.CdItem INNER JOIN dbo.MstGen" & _
                                     " ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID INNER JOIN dbo.MstGen MstGen_1 ON" & _
                                     " dbo.MstItm.ItPGrCd = MstGen_1.MstID" & hfqry1 & " and dbo.MstGen.MstName = 'UNIT'" & _
                                     " AND dbo.MstItm.Data = 'ITM' AND dbo.TrnIndentL.AppqtyPo <> 0 AND dbo.TrnIndent.Is" & _
                                     "EditDel = 'C' AND dbo.TrnIndent.Branchno = @branchno AND MstGen_1.MstName = '" & _
                                     "PRODUCT GROUP' GROUP BY dbo.MstItm.CdItem, dbo.MstItm.ItemNmE, dbo.MstItm.CdItem," & _
                                     " dbo.MstItm.ItemNo, dbo.MstGen.Name, dbo.MstItm.PODesc, dbo.MstItm.Unit, MstGen_1" & _
                                     ".Det2Eng,MstItm.MinQty, MstItm.PurUnitStock", cn)
                ' A null branchno is sent as an empty string.
                cmd.Parameters.AddWithValue("@branchno", If(branchno, ""))

                cn.Open()

                Dim ar As String

                dr = cmd.ExecuteReader

                Dim i1 As Integer
                i1 = 1

                ' Each reader row fills msf at its current Row. The grid then gains a row and Row
                ' moves down, so one empty row always trails the data.
                While dr.Read

                    msf.set_TextMatrix(msf.Row, 0, i1.ToString)

                    ' A value is copied only when it is neither DBNull nor a single space. And
                    ' does not short-circuit, so both tests run; Convert.ToString turns DBNull
                    ' into an empty string, so the first test does not fail.
                    If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                        ar = dr.GetString(0)
                        msf.set_TextMatrix(msf.Row, 2, ar.ToString)
                    Else
                        ar = ""
                    End If

                    If Not Convert.ToString(dr.GetValue(1)) = " " And Not IsDBNull(dr.GetValue(1)) Then
                        ar = dr.GetString(1)
                        msf.set_TextMatrix(msf.Row, 4, ar.ToString)
                    Else
                        ar = ""
                    End If

                    ' This is refreshed for every row but always reads row 1, so it shows the
                    ' first item's number and name.
                    LBLEFTINFO.Text = msf.get_TextMatrix(1, 2) & "-" & msf.get_TextMatrix(1, 4)

                    If Not Convert.ToString(dr.GetValue(2)) = " " And Not IsDBNull(dr.GetValue(2)) Then
                        ar = dr.GetString(2)
                        msf.set_TextMatrix(msf.Row, 13, ar.ToString)
                    Else
                        ar = ""
                    End If

                    ' The approved sum goes to both column 12 and column 14. Column 14 is the
                    ' total later spread across indents.
                    If Not Convert.ToString(dr.GetValue(3)) = " " And Not IsDBNull(dr.GetValue(3)) Then
                        ar = dr.GetDouble(3)
                        msf.set_TextMatrix(msf.Row, 12, ar.ToString)
                        msf.set_TextMatrix(msf.Row, 14, ar.ToString)
                    Else
                        msf.set_TextMatrix(msf.Row, 12, 0)
                        msf.set_TextMatrix(msf.Row, 14, 0)
                    End If

                    If Not Convert.ToString(dr.GetValue(4)) = " " And Not IsDBNull(dr.GetValue(4)) Then
                        ' Column 24 keeps CdItem, which later links msf row 1 to its MSF3 rows.
                        ar = dr.GetInt64(4)
                        msf.set_TextMatrix(msf.Row, 24, ar.ToString)
                    Else
                        ar = ""
                    End If

                    If Not Convert.ToString(dr.GetValue(5)) = " " And Not IsDBNull(dr.GetValue(5)) Then
                        ar = dr.GetString(5)
                        msf.set_TextMatrix(msf.Row, 5, ar.ToString)
                        txtdesc.Text = ar
                    Else
                        ar = ""
                    End If

                    If Not Convert.ToString(dr.GetValue(6)) = " " And Not IsDBNull(dr.GetValue(6)) Then
                        ar = dr.GetString(6)
                        msf.set_TextMatrix(msf.Row, 6, ar.ToString)
                    Else
                        ar = ""
                    End If

                    If Not Convert.ToString(dr.GetValue(7)) = " " And Not IsDBNull(dr.GetValue(7)) Then
                        ar = dr.GetString(7)
                        msf.set_TextMatrix(msf.Row, 9, ar.ToString)
                    Else
                        ar = ""
                    End If

                    If Not Convert.ToString(dr.GetValue(8)) = " " And Not IsDBNull(dr.GetValue(8)) Then
                        ar = dr.GetDouble(8)
                        msf.set_TextMatrix(msf.Row, 11, ar.ToString)
                    Else
                        ar = ""
                    End If

                    If Not Convert.ToString(dr.GetValue(9)) = " " And Not IsDBNull(dr.GetValue(9)) Then
                        ' Purchase-unit stock is formatted to two decimals, e.g. 7.5 becomes 7.50.
                        ar = Format(dr.GetValue(9), "0.00")
                        msf.set_TextMatrix(msf.Row, 10, ar.ToString)
                    Else
                        ar = ""
                    End If

                    If msf.get_TextMatrix(msf.Row, 10) = "" Or IsDBNull(msf.get_TextMatrix(msf.Row, 10)) Then
                        msf.set_TextMatrix(msf.Row, 10, 0)
                    End If

                    If msf.get_TextMatrix(msf.Row, 11) = "" Or IsDBNull(msf.get_TextMatrix(msf.Row, 11)) Then
                        msf.set_TextMatrix(msf.Row, 11, 0)
                    End If

                    ' Column 11 turns pink when stock is below the minimum, e.g. stock 3.00
                    ' against a minimum of 5. Setting Col also moves the grid's current cell.
                    If Convert.ToDouble(msf.get_TextMatrix(msf.Row, 10)) < Convert.ToDouble(msf.get_TextMatrix(msf.Row, 11)) Then
                        msf.Col = 11
                        msf.CellBackColor = System.Drawing.Color.FromArgb(255, 192, 255)
                    End If

                    msf.Rows = msf.Rows + 1
                    msf.Row = msf.Row + 1
                    i1 = i1 + 1


                End While


                cn.Close()

                MSF3.Rows = 1
                MSF3.Rows = 2
                Dim i2 As Integer = 1

                ' Returns one row per indent line of the checked indents, with PendMIN1 summed
                ' from order lines linked through TrnPOL1 on indent entry and item. The right
                ' outer join keeps indent lines that have no order lines; their sum comes back
                ' null and is stored as 0. Lines with CdItem 0 are left out.
                cmd = New SqlCommand("SELECT dbo.TrnIndent.CdIndNo, dbo.TrnIndentL.CdItem, dbo.TrnIndentL.AppqtyPo, dbo." & _
                                        "TrnIndent.IndDate, dbo.TrnIndent.Series, dbo.TrnIndent.EntNo, SUM(dbo.TrnPOL.Pend" & _
                                        "MIN1) AS Expr1,dbo.TrnIndent.CdDept FROM dbo.TrnPOL INNER JOIN dbo.TrnPOL1 ON dbo" & _
                                        ".TrnPOL.EntNo = dbo.TrnPOL1.EntNo AND dbo.TrnPOL.CdItem = dbo.TrnPOL1.itemcode RI" & _
                                        "GHT OUTER JOIN dbo.TrnIndent INNER JOIN dbo.TrnIndentL ON dbo.TrnIndent.EntNo = db" & _
                                        "o.TrnIndentL.EntNo ON dbo.TrnPOL1.IndentEntno = dbo.TrnIndentL.EntNo AND  dbo.Tr" & _
                                        "nPOL1.itemcode = dbo.TrnIndentL.CdItem" & hfqry1 & " and dbo.TrnIndent.IsE" & _
                                        "ditDel = 'C' AND dbo.TrnIndent.Branchno = @branchno and  dbo.TrnIndentL.AppqtyP" & _
                                        "o <> 0 and TrnIndentL.CdItem <> 0 GROUP BY dbo.TrnIndent.CdIndNo, dbo.TrnIndentL.CdItem," & _
                                        " dbo.TrnIndentL.AppqtyPo, dbo.TrnIndent.IndDate, dbo.TrnIndent.Series, dbo.TrnInde" & _
                                        "nt.EntNo,dbo.TrnIndent.CdDept", cn)
                cmd.Parameters.AddWithValue("@branchno", If(branchno, ""))


                cn.Close()
                cn.Open()

                dr = cmd.ExecuteReader

                While dr.Read

                    ' MSF3 columns are 0 running serial, 1 indent number, 2 item code, 4 approved
                    ' quantity, 5 indent date, 6 series, 7 indent entry number, 8 pending sum and
                    ' 9 department. Column 3 is filled by the distribution below.
                    MSF3.set_TextMatrix(MSF3.Row, 0, i2.ToString)

                    If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                        ar = dr.GetInt64(0)
                        MSF3.set_TextMatrix(MSF3.Row, 1, "0")
                        MSF3.set_TextMatrix(MSF3.Row, 1, ar.ToString)

                    Else
                        ar = ""
                    End If

                    If Not Convert.ToString(dr.GetValue(1)) = " " And Not IsDBNull(dr.GetValue(1)) Then
                        ar = dr.GetInt64(1)
                        MSF3.set_TextMatrix(MSF3.Row, 2, ar.ToString)

                    Else
                        ar = ""
                    End If

                    If Not Convert.ToString(dr.GetValue(2)) = " " And Not IsDBNull(dr.GetValue(2)) Then
                        ar = dr.GetDouble(2)
                        MSF3.set_TextMatrix(MSF3.Row, 4, ar.ToString)

                    Else
                        ar = ""
                    End If

                    If Not Convert.ToString(dr.GetValue(3)) = " " And Not IsDBNull(dr.GetValue(3)) Then
                        Dim dtpo As DateTime
                        dtpo = dr.GetDateTime(3)
                        ' The dd/mmm/yyyy pattern gives the day, the abbreviated month name and a
                        ' four-digit year.
                        ar = VB6.Format(dtpo.Date, "dd/mmm/yyyy")
                        MSF3.set_TextMatrix(MSF3.Row, 5, ar.ToString)

                    Else
                        ar = ""
                    End If

                    If Not Convert.ToString(dr.GetValue(4)) = " " And Not IsDBNull(dr.GetValue(4)) Then
                        ar = dr.GetString(4)
                        MSF3.set_TextMatrix(MSF3.Row, 6, ar.ToString)

                    Else
                        ar = ""
                    End If

                    If Not Convert.ToString(dr.GetValue(5)) = " " And Not IsDBNull(dr.GetValue(5)) Then
                        ar = dr.GetInt64(5)
                        MSF3.set_TextMatrix(MSF3.Row, 7, ar.ToString)

                    Else
                        ar = ""
                    End If

                    If Not Convert.ToString(dr.GetValue(6)) = " " And Not IsDBNull(dr.GetValue(6)) Then
                        ar = dr.GetDouble(6)
                        MSF3.set_TextMatrix(MSF3.Row, 8, ar.ToString)

                    Else
                        MSF3.set_TextMatrix(MSF3.Row, 8, 0)
                    End If

                    If Not Convert.ToString(dr.GetValue(7)) = " " And Not IsDBNull(dr.GetValue(7)) Then
                        ar = dr.GetInt64(7)
                        MSF3.set_TextMatrix(MSF3.Row, 9, ar.ToString)
                    Else
                        MSF3.set_TextMatrix(MSF3.Row, 9, 0)
                    End If

                    MSF3.Rows = MSF3.Rows + 1
                    MSF3.Row = MSF3.Row + 1
                    i2 = i2 + 1
                End While

                cn.Close()

                ' Writes txtpomsf into whichever msf cell is current at this point, before Row is
                ' reset to 1.
                msf.Text = txtpomsf.Text

                ' Clears msf2 down to one empty row before the distribution.
                msf2.Rows = 1
                msf2.Rows = 2
                msf.Row = 1
                Dim str5 As String
                ' Only the item in the first msf row is distributed, matched through its CdItem
                ' in column 24.
                str5 = msf.get_TextMatrix(msf.Row, 24)
                Dim newrowms As Integer = 1
                Dim temp3 As Double
                ' temp3 starts as the item's total from column 14 and is used up as matching MSF3
                ' rows are visited in order.
                temp3 = Val(msf.get_TextMatrix(msf.Row, 14))

                ' kch makes only the first matching indent row carry the pending sum; later
                ' matches get 0 in msf2 column 14.
                Dim kch As Integer = 0


                ' Rows - 2 stops before the empty row left after the last reader row.
                For newrowms = 1 To MSF3.Rows - 2

                    If MSF3.get_TextMatrix(newrowms, 2) = str5 Then


                        Dim Entno1, code As String
                        Dim qty As String

                        Dim slipno, indno As String

                        ' Entno1 takes the MSF3 serial, code the indent number, slipno the date,
                        ' qty the approved quantity and indno the item code.
                        Entno1 = MSF3.get_TextMatrix(newrowms, 0)
                        code = MSF3.get_TextMatrix(newrowms, 1)
                        slipno = MSF3.get_TextMatrix(newrowms, 5)
                        qty = MSF3.get_TextMatrix(newrowms, 4)
                        indno = MSF3.get_TextMatrix(newrowms, 2)

                        Dim h As Double
                        h = Val(MSF3.get_TextMatrix(newrowms, 8))
                        ' The first match's pending sum is also copied into msf row 1, column 8.
                        If kch = 0 Then
                            msf2.set_TextMatrix(msf2.Row, 14, h.ToString)
                            Dim sfixed As Double
                            sfixed = h
                            msf.set_TextMatrix(msf.Row, 8, sfixed.ToString)
                            kch = 1
                        Else
                            msf2.set_TextMatrix(msf2.Row, 14, 0)
                        End If

                        ' In msf2, column 0 holds the MSF3 serial, 2 the indent number, 4 the
                        ' date, 6 the approved quantity and 10 the item code; columns 8 and 12 are
                        ' set below.
                        msf2.set_TextMatrix(msf2.Row, 2, code.ToString)
                        msf2.set_TextMatrix(msf2.Row, 4, slipno.ToString)
                        msf2.set_TextMatrix(msf2.Row, 6, qty.ToString)
                        msf2.set_TextMatrix(msf2.Row, 10, indno.ToString)
                        msf2.set_TextMatrix(msf2.Row, 0, Entno1.ToString)


                        ' Column 8 gets the part of this row's quantity that the remaining total
                        ' cannot cover. With a total of 100 and rows of 60 and 50, the first row
                        ' leaves 40 and gets 0. The second gets 50 - 40 = 10 and the total drops
                        ' to 0, so any later row keeps its full quantity in column 8.
                        If temp3 >= CDbl(qty) Then
                            temp3 = temp3 - CDbl(qty)
                            qty = 0
                            msf2.set_TextMatrix(msf2.Row, 8, qty.ToString)
                        Else
                            temp3 = CDbl(qty) - temp3
                            qty = temp3
                            msf2.set_TextMatrix(msf2.Row, 8, qty.ToString)
                            temp3 = 0
                        End If


                        Dim rowm3 As Integer = 1
                        Dim l As Double

                        ' l is the quantity drawn from this row, column 6 minus column 8: 60 - 0 =
                        ' 60 and 50 - 10 = 40 in the example above. Serials are given once per
                        ' MSF3 row, so this writes l to the current MSF3 row's column 3 and to
                        ' column 12 of the msf2 row made for it.
                        For rowm3 = 1 To MSF3.Rows - 2
                            If MSF3.get_TextMatrix(rowm3, 0) = Entno1 Then

                                l = (Val(msf2.get_TextMatrix(msf2.Row, 6))) - (Val(msf2.get_TextMatrix(msf2.Row, 8)))
                                MSF3.set_TextMatrix(rowm3, 3, CStr(l))
                                Dim rowm2 As Integer = 1
                                ' Rows - 1 includes the current msf2 row, which has no row after
                                ' it yet.
                                For rowm2 = 1 To msf2.Rows - 1

                                    If msf2.get_TextMatrix(rowm2, 0) = Entno1 Then

                                        msf2.set_TextMatrix(rowm2, 12, CStr(l))
                                    End If

                                Next

                            End If
                        Next



                        ' Adds a row and advances Row so that the next match lands on a fresh msf2
                        ' row.
                        msf2.Rows = msf2.Rows + 1
                        msf2.Row = msf2.Row + 1
                    End If
                Next



            End If

        ElseIf lblmode.Text = "EDIT MODE" Then


            If cmbpotype.Text = "Indent" Then

                ' Edit mode filters the saved order lines in TrnPOL1 rather than the indent
                ' tables, and it shows no prompt when nothing is checked.
                msf2.Visible = True

                Dim p As Integer
                p = 0
                Dim j As Integer
                Dim ccount As Integer
                ccount = chklistindentno.Items.Count
                Dim r As Integer
                r = ccount.ToString

                j = 0
                Dim k2 As Integer
                k2 = 0
                ' Cleared here as well, so the fragment starts with WHERE.
                hfqry1 = ""

                Dim k As String
                Dim x As String
                Dim str, str1 As String

                If hfqry1 = "" Then


                    str = " WHERE dbo.TrnPOL1.indentno in("

                Else

                    str = " WHERE dbo.TrnPOL1.indentno in("

                End If

                For j = 0 To r - 1

                    If j <= r Then

                        If chklistindentno.GetItemChecked(j) = True Then


                            ' Entries here are split on hyphens, with part 0 as the series and
                            ' part 2 as the indent number, both trimmed. An entry 'SA - x - 12'
                            ' puts '12' in the number list and 'SA' in the series list. The two
                            ' lists are matched separately, not as pairs.
                            Dim array() As String = chklistindentno.Items(j).ToString().Split(New [Char]() {"-"c})
                            str1 = array(2)
                            k = str1
                            inseri = array(0)

                            If hfqry1 = "" Then
                                str = str & "'" & Replace(Trim(k), "'", "''") & "',"

                            Else

                                str = str & "'" & Replace(Trim(k), "'", "''") & "',"

                            End If

                        End If

                    End If

                Next


                If chklistindentno.CheckedItems.Count > 0 Then

                    str = Strings.Left(str, Len(str) - 1)
                    str = str & " )"

                    hfqry1 = hfqry1 + str

                End If

                ' When nothing is checked, hfqry1 stays empty and the conditions after it, which
                ' start with AND, join the ON clause of the query.
                If hfqry1 = "" Then

                    str = " where dbo.TrnPOL1.series in("

                Else

                    str = "  and  dbo.TrnPOL1.series in("

                End If


                For j = 0 To r - 1

                    If j <= r Then

                        If chklistindentno.GetItemChecked(j) = True Then

                            Dim array() As String = chklistindentno.Items(j).ToString().Split(New [Char]() {"-"c})
                            x = array(2)
                            k = x
                            inseri = array(0)
                            If hfqry1 = "" Then
                                str = str & "'" & Replace(Trim(inseri), "'", "''") & "',"
                            Else
                                str = str & "'" & Replace(Trim(inseri), "'", "''") & "',"
                            End If


                        End If

                    End If

                Next

                If chklistindentno.CheckedItems.Count > 0 Then

                    str = Strings.Left(str, Len(str) - 1)
                    str = str & " )"

                    hfqry1 = hfqry1 + str

                End If


                Dim countms3 As Integer

                countms3 = 1

                MSF3.Rows = 1
                MSF3.Rows = 2

                ' Reads the lines of the order whose EntNo is entnocd, where the header has
                ' IsEditDel 'C'. In this mode MSF3 column 3 holds the order quantity, column 4 the
                ' approved quantity and column 9 the order entry number; columns 1, 2, 5 and 6
                ' hold the same fields as in insert mode.
                cmd = New SqlCommand("SELECT dbo.TrnPOL1.indentno, dbo.TrnPOL1.itemcode, dbo.TrnPOL1.poqty, dbo.T" & _
                                        "rnPOL1.appqty, dbo.TrnPOL1.indentdt, dbo.TrnPOL1.series,dbo.TrnPurchaseOrder.EntNo," & _
                                        " dbo.TrnPOL1.IndentEntno,dbo.TrnPOL1.DepId FROM  dbo.TrnPOL1 INNER JOIN dbo.TrnPu" & _
                                        "rchaseOrder ON dbo.TrnPOL1.EntNo = dbo.TrnPurchaseOrder.EntNo" & hfqry1 & _
                                        " and dbo.TrnPurchaseOrder.EntNo = @entno AND dbo.TrnPur" & _
                                        "chaseOrder.IsEditDel = 'C'", cn)
                ' entnocd is passed through ToString as the @entno value.
                cmd.Parameters.AddWithValue("@entno", entnocd.ToString)

                cn.Close()
                cn.Open()
                Dim ar1 As String
                Dim ar As String
                dr = cmd.ExecuteReader
                While dr.Read

                    MSF3.set_TextMatrix(MSF3.Row, 0, countms3.ToString)

                    If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                        ar1 = dr.GetInt64(0)
                        MSF3.set_TextMatrix(MSF3.Row, 1, ar1.ToString)

                    Else
                        ar1 = ""
                    End If

                    If Not Convert.ToString(dr.GetValue(1)) = " " And Not IsDBNull(dr.GetValue(1)) Then
                        ar1 = dr.GetInt64(1)

                        MSF3.set_TextMatrix(MSF3.Row, 2, ar1.ToString)

                    Else
                        ar1 = ""
                    End If

                    If Not Convert.ToString(dr.GetValue(2)) = " " And Not IsDBNull(dr.GetValue(2)) Then
                        ar1 = dr.GetDouble(2)

                        MSF3.set_TextMatrix(MSF3.Row, 3, ar1.ToString)

                    Else
                        ar1 = ""
                    End If

                    If Not Convert.ToString(dr.GetValue(3)) = " " And Not IsDBNull(dr.GetValue(3)) Then
                        ar1 = dr.GetDouble(3)

                        MSF3.set_TextMatrix(MSF3.Row, 4, ar1.ToString)

                    Else
                        ar1 = ""
                    End If

                    If Not Convert.ToString(dr.GetValue(4)) = " " And Not IsDBNull(dr.GetValue(4)) Then

                        Dim idtpo1 As DateTime

                        idtpo1 = dr.GetDateTime(4)
                        ar1 = VB6.Format(idtpo1.Date, "dd/mmm/yyyy")
                        MSF3.set_TextMatrix(MSF3.Row, 5, ar1.ToString)

                    Else
                        ar1 = ""
                    End If

                    If Not Convert.ToString(dr.GetValue(5)) = " " And Not IsDBNull(dr.GetValue(5)) Then
                        ar = dr.GetString(5)
                        MSF3.set_TextMatrix(MSF3.Row, 6, ar.ToString)

                    Else
                        ar = ""
                    End If


                    If Not Convert.ToString(dr.GetValue(6)) = " " And Not IsDBNull(dr.GetValue(6)) Then
                        ar = dr.GetInt64(6)
                        MSF3.set_TextMatrix(MSF3.Row, 9, ar.ToString)

                    Else
                        ar = ""
                    End If

                    MSF3.Rows = MSF3.Rows + 1
                    MSF3.Row = MSF3.Row + 1

                    countms3 = countms3 + 1

                End While

                cn.Close()

                ' Runs the same distribution as insert mode for the item in msf row 1, column 24,
                ' with the total from column 14, but without the pending-sum step.
                msf2.Rows = 1
                msf2.Rows = 2

                msf.Row = 1

                Dim str5 As String
                str5 = msf.get_TextMatrix(msf.Row, 24)
                Dim newrowms As Integer = 1
                Dim temp3 As Double
                temp3 = Val(msf.get_TextMatrix(msf.Row, 14))

                ' Rows - 2 again skips the empty trailing row.
                For newrowms = 1 To MSF3.Rows - 2


                    If MSF3.get_TextMatrix(newrowms, 2) = str5 Then


                        Dim Entno1, code As String
                        Dim qty As String

                        Dim slipno, indno As String
                        Entno1 = MSF3.get_TextMatrix(newrowms, 0)
                        code = MSF3.get_TextMatrix(newrowms, 1)
                        slipno = MSF3.get_TextMatrix(newrowms, 5)
                        qty = MSF3.get_TextMatrix(newrowms, 4)
                        indno = MSF3.get_TextMatrix(newrowms, 2)

                        msf2.set_TextMatrix(msf2.Row, 2, code.ToString)
                        msf2.set_TextMatrix(msf2.Row, 4, slipno.ToString)
                        msf2.set_TextMatrix(msf2.Row, 6, qty.ToString)
                        msf2.set_TextMatrix(msf2.Row, 10, indno.ToString)
                        msf2.set_TextMatrix(msf2.Row, 0, Entno1.ToString)


                        ' Uses the same allocation rule as insert mode: column 8 holds the
                        ' uncovered part, and temp3 runs down to 0.
                        If temp3 >= CDbl(qty) Then
                            temp3 = temp3 - CDbl(qty)
                            qty = 0
                            msf2.set_TextMatrix(msf2.Row, 8, qty.ToString)
                        Else
                            temp3 = CDbl(qty) - temp3
                            qty = temp3
                            msf2.set_TextMatrix(msf2.Row, 8, qty.ToString)
                            temp3 = 0
                        End If

                        Dim rowm3 As Integer = 1
                        Dim l As Double

                        ' This overwrites MSF3 column 3, which held the order quantity from the
                        ' query, with the quantity drawn.
                        For rowm3 = 1 To MSF3.Rows - 2
                            If MSF3.get_TextMatrix(rowm3, 0) = Entno1 Then

                                l = (Val(msf2.get_TextMatrix(msf2.Row, 6))) - (Val(msf2.get_TextMatrix(msf2.Row, 8)))
                                MSF3.set_TextMatrix(rowm3, 3, CStr(l))
                                Dim rowm2 As Integer = 1
                                For rowm2 = 1 To msf2.Rows - 1

                                    If msf2.get_TextMatrix(rowm2, 0) = Entno1 Then

                                        msf2.set_TextMatrix(rowm2, 12, CStr(l))
                                    End If

                                Next

                            End If
                        Next



                        ' Advances to a fresh msf2 row for the next matching indent line.
                        msf2.Rows = msf2.Rows + 1
                        msf2.Row = msf2.Row + 1
                    End If
                Next

            End If
        End If
    End Sub

End Class
End Namespace
