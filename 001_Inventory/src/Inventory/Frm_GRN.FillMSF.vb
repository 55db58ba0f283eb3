' Loads the form's grids and bill fields from the inspections ticked in CheckedListBox1, and
' handles the click and Enter events of its flex grids. FillMSF turns the ticked item texts into
' one SQL IN clause and keeps it in the shared hfqry1 field. It then rejects a selection whose
' bill numbers disagree with txtbillno, calls buildmsf, and copies tax values into MSFTax and
' MSF001. After Flex_Data and Flex_Data_1 run, it fills the bill header boxes. The grid handlers
' decide which cells may be edited and pass control to SetTextBox or SetTextBox1. MSF1 passes its
' column 12 code to builddata.
Imports ADODB
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm_GRN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each query here reuses the shared sql, cmd, cn and dr fields. cn is closed before every Open
    ''' so that a connection left open by earlier code does not make Open throw.
    ''' </summary>
    Private Sub FillMSF()
        Dim str, pocd, itcd, itemIndex, billNo, rowIndex, listIndex, mcnt As Integer
        Dim icNo, inspectionNo As String


        Dim qty As Integer

        Dim grnac, newfamt, newfvat, InspecstatusNO, inspecStatus, inspecScrapQty As String
        Dim myarray() As String
        Dim avl, vl_vat As Double
        Dim avl1, vl_vat1 As Double
        Dim myarray1() As String
        Dim inspectquery As String

        Dim aaInspectionno As Integer
        Dim icCdNo As String
        Dim aastatus As String
        Dim aaqty As String
        Dim aamentioninlabel As String
        Dim icSeries As String

        Dim Schr As String
        Dim shf, shfs As Integer
        ' Count is turned into a string and converted back to Integer implicitly; the value is
        ' simply the number of ticked items.
        Dim cnt As Integer = Me.CheckedListBox1.CheckedItems.Count.ToString
        If cnt = 0 Then
            ' Cutting the grid to one row and then growing it to two drops every data row and
            ' leaves a single blank row under the first. The same pair is used wherever a grid is
            ' cleared.
            MSF.Rows = 1
            MSF.Rows = 2

        Else
            MSF.Rows = 1
            MSF.Rows = 2
            listIndex = Me.CheckedListBox1.Items.Count.ToString
            cnt = Me.CheckedListBox1.CheckedItems.Count.ToString

            If cnt = 0 Then
                MSF.Rows = 1
                MSF.Rows = 2
                Exit Sub
            End If

            MSF.Rows = 1
            MSF.Rows = 2
            itemIndex = 0
            ' hfqry1 is emptied first, so the clause holds only the current ticks and not text
            ' appended by an earlier call.
            hfqry1 = ""
            If hfqry1 = "" Then
                ' Each list item is matched against the series and number joined by one space, so
                ' an item's text must be written exactly in that "series number" form.
                Schr = "  where dbo.TrnInspection.ICSeries + ' ' + ltrim(str(dbo.TrnInspection.CdICNo)) IN ("
            Else
                Schr = "  where dbo.TrnInspection.ICSeries + ' ' + ltrim(str(dbo.TrnInspection.CdICNo)) IN ("
            End If

            For itemIndex = 0 To Me.CheckedListBox1.Items.Count - 1
                If Me.CheckedListBox1.GetItemChecked(itemIndex) = True Then



                    Dim t As String = Me.CheckedListBox1.Items.Item(itemIndex).ToString()
                    Dim t1() As String = t.Split(New Char() {" "c})

                    ' Splitting on a space requires at least one space in the item text; without
                    ' one, t1(1) is out of range and throws.
                    icNo = t1(1)

                    If hfqry1 = "" Then
                        ' Doubling single quotes keeps an item text that contains an apostrophe
                        ' inside its SQL literal. Each value is followed by a comma.
                        Schr = Schr & "'" & Replace(Me.CheckedListBox1.Items.Item(itemIndex).ToString(), "'", "''") & "',"
                    Else
                        Schr = Schr & "'" & Replace(Me.CheckedListBox1.Items.Item(itemIndex).ToString(), "'", "''") & "',"
                    End If


                End If

            Next

            If Me.CheckedListBox1.CheckedItems.Count > 0 Then
                ' Drops the trailing comma before closing the list. For example, ticking "A 12"
                ' and "B 7" yields IN ('A 12','B 7' ).
                Schr = Strings.Left(Schr, Microsoft.VisualBasic.Len(Schr) - 1)

                Schr = Schr & " )"
                hfqry1 = hfqry1 & Schr
            End If


            ' Lines from TrnMINL are joined to item, inspection, header and two MstGen lookups,
            ' which are filtered to LOCATION and UNIT. The join to TrnPOL is outer, so a line with
            ' no matching PO line still appears, with PORate 0. Branch is quote-escaped because it
            ' is concatenated into the text, not passed as a parameter.
            sql = "SELECT TOP 100 PERCENT dbo.TrnInspection.ICSeries, dbo.TrnInspection.CdICNo, dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, " & _
          "dbo.TrnMINL.ChlnQty,dbo.TrnMINL.RecdQty, dbo.TrnMINL.Approvedqty, dbo.TrnMINL.Rate, dbo.TrnMINL.DisPer, dbo.TrnMINL.DisAmt, dbo.TrnMINL.VatPer, dbo.TrnMINL.VatAmt, " & _
          "dbo.TrnMINL.AVatPer, dbo.TrnMINL.AVatAmt, dbo.TrnMINL.Amount, dbo.TrnInspection.EntNo AS InspectionEntNo, PORate = CASE WHEN dbo.TrnPOL.Rate IS NULL THEN 0 ELSE dbo.TrnPOL.Rate END," & _
          " dbo.TrnMINL.AutoNo, TrnMIN.BillNo  " & _
          "FROM dbo.MstItm INNER JOIN dbo.TrnMINL ON dbo.MstItm.CdItem = dbo.TrnMINL.CdItem INNER JOIN" & _
          " dbo.TrnInspection ON dbo.TrnMINL.EntNo = dbo.TrnInspection.MinEntNo INNER JOIN dbo.MstGen ON dbo.TrnMINL.CdLocation = dbo.MstGen.MstID INNER JOIN " & _
          "dbo.MstGen MstGen_1 ON dbo.TrnMINL.CdPurUnit = MstGen_1.MstID INNER JOIN TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo LEFT OUTER JOIN dbo.TrnPOL ON dbo.TrnMINL.POEntNo = dbo.TrnPOL.EntNo AND dbo.TrnMINL.CdItem = dbo.TrnPOL.CdItem " & _
          " " & hfqry1 & " AND TrnMINL.ISEDITDEL='C' AND dbo.TrnInspection.Branch = '" & Replace(branchno.ToString, "'", "''") & "'  AND dbo.TrnInspection.IsEditDel = 'C' AND " & _
          "dbo.MstGen.MstName = 'LOCATION' AND MstGen_1.MstName = 'UNIT' ORDER BY dbo.TrnMINL.AutoNo"


            ' Bill numbers are only cross-checked when two or more inspections are ticked. A row
            ' is rejected only when txtbillno and the row's BillNo are both nonzero and differ.
            ' For example, a box value of 120 against a row value of 125 fails, while a row value
            ' of 0 is ignored.
            If Me.CheckedListBox1.CheckedItems.Count > 1 Then
                ds5_reset("GrnTbl")
                fillds(sql, "GrnTbl", "")
                For rowIndex = 0 To ds5.Tables("GrnTbl").Rows.Count - 1

                    billNo = Val(ds5.Tables("GrnTbl").Rows(rowIndex).Item("BillNo"))

                    If Val(txtbillno.Text) <> billNo And billNo <> 0 And Val(txtbillno.Text) <> 0 Then
                        inspectionNo = ds5.Tables("GrnTbl").Rows(rowIndex).Item("ICSeries") & " " & ds5.Tables("GrnTbl").Rows(rowIndex).Item("CdICNO").ToString
                        For listIndex = 0 To Me.CheckedListBox1.Items.Count - 1
                            If Me.CheckedListBox1.Items.Item(listIndex).ToString = inspectionNo Then

                                ' Only the list entry whose text equals the offending inspection
                                ' is unticked. The loop stops at the first mismatch, so at most
                                ' one entry is unticked per call.
                                Me.CheckedListBox1.SetItemChecked(listIndex, False)

                            End If
                        Next
                        MsgBox("Inspection No: " & inspectionNo & " Bill No: " & billNo.ToString & " Not Match Privious Inspection's Bill No. You Can't Select " & inspectionNo, vbInformation)
                        ChkBillNo001 = False
                        Exit For

                    End If

                Next

                ' The temporary table is cleared whether or not a mismatch was found.
                ds5_reset("GrnTbl")

            End If


            ' ChkBillNo001 acts as a one-shot signal. When it arrives false it is reset to true
            ' and nothing is loaded, so the grids stay as cleared above.
            If ChkBillNo001 = False Then
                ChkBillNo001 = True
                Exit Sub
            End If

            ' buildmsf runs before the tax loop, because the loop reads MSFTax column 7 and writes
            ' into MSFTax and MSF001 rows.
            buildmsf()
            myarray = Nothing
            avl = 0
            vl_vat = 0
            newfamt = 0
            newfvat = 0
            InspecstatusNO = ""


            If Me.CheckedListBox1.CheckedItems.Count > 0 Then

                shfs = Me.CheckedListBox1.Items.Count

                For shf = 0 To (shfs - 1) Step 1

                    If Me.CheckedListBox1.GetItemChecked(shf) = True Then


                        Dim tt As String = Me.CheckedListBox1.Items.Item(shf).ToString()
                        Dim ttt1() As String = tt.Split(New Char() {" "c})


                        aastatus = ttt1(0)
                        ' The ticked item text is split the same way as in the IN clause: part 0
                        ' goes to aastatus and part 1 to InspecstatusNO.
                        InspecstatusNO = ttt1(1)


                        ' The filter is the whole hfqry1 clause, not the current item, and only
                        ' the first row read is used.
                        sql = "SELECT Tp1, Ta1, Tp2, Ta2, Tp3, Ta3, Tp4, Ta4, Tp5, Ta5, Tp6, Ta6, Tp7, Ta7, Tp8, Ta8, Tp9, Ta9, Tp10, Ta10, Tp11, Ta11, Tp12, Ta12, Tp13, Ta13, Tp14, Ta14 FROM TrnInspection INNER JOIN TrnMIN ON TrnInspection.MinEntNo = TrnMIN.EntNo " & hfqry1 & " AND TrnInspection.IsEditDel = 'C' and TrnInspection.Branch=@Branch "

                        cmd = New SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@Branch", branchno.ToString)
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader

                        Dim aa, cc As Integer
                        aa = 1
                        cc = 0
                        If dr.Read Then
                            ' Column 7 of each MSFTax row holds a pair number n. Its percentage
                            ' and amount are read from ordinals 2n-2 and 2n-1. For example, n = 3
                            ' reads ordinals 4 and 5, which are Tp3 and Ta3. The query returns 28
                            ' columns (ordinals 0 to 27), so n = 15 would fall past the end and is
                            ' skipped.
                            For aa = 1 To MSFTax.Rows - 1
                                cc = MSFTax.get_TextMatrix(aa, 7)
                                If cc = 15 Then Continue For

                                ' A null value, or one equal to a single space, is written as 0.
                                ' The same value goes into column 3 of both MSFTax and MSF001,
                                ' keeping the two grids in step row by row.
                                If Convert.ToString(dr.GetValue((cc * 2) - 2)) <> " " And IsDBNull(dr.GetValue((cc * 2) - 2)) = False Then

                                    avl = dr.GetDouble((cc * 2) - 2)
                                    MSFTax.set_TextMatrix(aa, 3, avl.ToString)
                                    MSF001.set_TextMatrix(aa, 3, avl.ToString)

                                Else
                                    avl = 0
                                    MSFTax.set_TextMatrix(aa, 3, avl.ToString)
                                    MSF001.set_TextMatrix(aa, 3, avl.ToString)
                                End If

                                ' This is the amount half of the pair, stored in column 4 of both
                                ' grids with the same null rule.
                                If Convert.ToString(dr.GetValue((cc * 2) - 1)) <> " " And IsDBNull(dr.GetValue((cc * 2) - 1)) = False Then

                                    vl_vat = dr.GetDouble((cc * 2) - 1)
                                    MSFTax.set_TextMatrix(aa, 4, vl_vat.ToString)
                                    MSF001.set_TextMatrix(aa, 4, vl_vat.ToString)
                                Else
                                    vl_vat = 0
                                    MSFTax.set_TextMatrix(aa, 4, vl_vat.ToString)
                                    MSF001.set_TextMatrix(aa, 4, vl_vat.ToString)
                                End If

                                cc = cc + 2
                                If aa = MSFTax.Rows Then
                                    cn.Close()
                                    Exit Sub

                                End If
                            Next
                            cn.Close()
                        End If
                    End If

                Next


                ' Flex_Data and Flex_Data_1 run only after the tax grids hold the inspection
                ' values.
                Call Flex_Data()
                Call Flex_Data_1()
                avl1 = 0
                vl_vat1 = 0
                inspectquery = ""
                ' Every ticked inspection is queried in turn. Most boxes are overwritten on each
                ' pass, so the last ticked item wins. Expenses are summed instead.
                For aaInspectionno = 0 To Me.CheckedListBox1.Items.Count - 1
                    If Me.CheckedListBox1.GetItemChecked(aaInspectionno) = True Then


                        Dim tdetail As String = Me.CheckedListBox1.Items.Item(aaInspectionno).ToString()
                        Dim ttpdetail() As String = tdetail.Split(New Char() {" "c})

                        icSeries = ttpdetail(0)
                        icCdNo = ttpdetail(1)

                        sql = "SELECT TrnMIN.BillNo, TrnMIN.BillDt, TrnMIN.Amt, TrnMIN.TotAmt, TrnMIN.IToI, TrnMIN.AssVal, TrnMIN.RndOff," & _
                        "TrnMIN.Expenses FROM TrnInspection INNER JOIN " & _
                    "TrnMIN ON TrnInspection.MinEntNo = TrnMIN.EntNo where TrnInspection.IsEditDel='C' and TrnInspection.CdICNo = @CdICNo AND TrnInspection.ICSeries = @ICSeries and TrnInspection.Branch=@Branch"

                        cmd = New SqlCommand(sql, cn)
                        ' This query uses parameters, so the item's two parts go to SQL without
                        ' quote escaping.
                        cmd.Parameters.AddWithValue("@CdICNo", icCdNo.ToString)
                        cmd.Parameters.AddWithValue("@ICSeries", icSeries.ToString)
                        cmd.Parameters.AddWithValue("@Branch", branchno.ToString)
                        cn.Close()
                        cn.Open()
                        dr = cmd.ExecuteReader

                        If dr.Read Then


                            If Convert.ToString(dr.GetValue(0)) <> " " And IsDBNull(dr.GetValue(0)) = False Then


                                ' An empty BillNo leaves whatever bill number the box already
                                ' holds.
                                If dr.GetString(0) = "" Then
                                    txtbillno.Text = txtbillno.Text
                                Else
                                    txtbillno.Text = dr.GetString(0)

                                End If
                            Else

                            End If


                            If Convert.ToString(dr.GetValue(1)) <> " " And IsDBNull(dr.GetValue(1)) = False Then

                                mtbbilldate.Text = dr.GetDateTime(1).Date
                            Else

                            End If

                            If Convert.ToString(dr.GetValue(2)) <> " " And IsDBNull(dr.GetValue(2)) = False Then

                                txtamount.Text = dr.GetDouble(2)
                            Else

                            End If

                            If Convert.ToString(dr.GetValue(3)) <> " " And IsDBNull(dr.GetValue(3)) = False Then

                                txtnetamount.Text = dr.GetDouble(3)
                            Else

                            End If
                            ' The bill amount and its remark are cleared for each ticked item, so
                            ' they are always left empty after a fill.
                            TxtBillAmt.Clear()
                            TxtBillAmtRmk.Clear()
                            If Convert.ToString(dr.GetValue(5)) <> " " And IsDBNull(dr.GetValue(5)) = False Then

                                txtassval.Text = dr.GetDouble(5)
                            Else

                            End If

                            If Convert.ToString(dr.GetValue(6)) <> " " And IsDBNull(dr.GetValue(6)) = False Then

                                txtrndoff.Text = dr.GetDouble(6)
                            Else

                            End If


                            If Convert.ToString(dr.GetValue(7)) <> " " And IsDBNull(dr.GetValue(7)) = False Then
                                ' avl1 was zeroed before the loop, so expenses from all ticked
                                ' inspections accumulate. For example, 10 and 5.5 display as
                                ' "15.50".
                                avl1 = avl1 + dr.GetDouble(7)
                                txtExpenses.Text = Format(avl1, "0.00")
                            Else

                            End If
                            ' For one specific company short name the checkbox is left as it is.
                            ' Otherwise an IToI value of "0" clears it and any other value ticks
                            ' it.
                            If UCase(cmpshortNm) = "CYTANEX" Then

                            Else
                                If Convert.ToString(dr.GetValue(4)) <> " " And IsDBNull(dr.GetValue(4)) = False Then

                                    If dr.GetString(4) = "0" Then
                                        ' Setting Checked in code raises CheckedChanged, which
                                        ' calls flx_Gr.
                                        cbimtoimvat.Checked = False
                                    Else
                                        cbimtoimvat.Checked = True
                                    End If
                                Else
                                End If
                            End If

                        End If
                        cn.Close()
                    End If
                Next

            Else

                ' When nothing is ticked, the bill fields and the tax grid are cleared instead.
                txtbillno.Text = ""
                mtbbilldate.Text = ""
                MSFTax.Rows = 1
                MSFTax.Rows = 2
                txtamount.Text = ""
                txtnetamount.Text = ""
                TxtBillAmt.Clear()
                TxtBillAmtRmk.Clear()
                cbimtoimvat.Checked = False
                txtassval.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' A user click first toggles Checked, which raises CheckedChanged, so flx_Gr runs there and
    ''' again at the end of this handler. Both grids are emptied and the totals zeroed before the
    ''' rebuild.
    ''' </summary>
    Private Sub cbimtoimvat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbimtoimvat.Click
        MSF.Rows = 1
        MSF.Rows = 2
        MSFTax.Rows = 1
        MSFTax.Rows = 2
        txtamount.Text = 0.0
        txtrndoff.Text = 0.0
        txtnetamount.Text = 0.0
        TxtBillAmt.Text = 0.0
        txtassval.Text = 0.0
        ' "/  /" is the empty text of the date mask. Because the test uses Or, Flex_Data is
        ' skipped only when both the date and cmbcomd are empty.
        If Not (mtbgrndate.Text.Trim = "/  /") Or Not (cmbcomd.Text = "") Then
            Call Flex_Data()
        End If

        Call flx_Gr()
        gridtxtseries.TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' This also runs when FillMSF or another method sets Checked in code.
    ''' </summary>
    Private Sub cbimtoimvat_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbimtoimvat.CheckedChanged
        Call flx_Gr()
    End Sub

    Private Sub dtp1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtp1.ValueChanged
        ' The picked date is copied into the masked box and focus moves to the next entry field.
        mtbgrndate.Text = dtp1.Text
        mtbbilldate.Focus()
    End Sub

    Private Sub dtp2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtp2.ValueChanged
        mtbbilldate.Text = dtp2.Text
        gridtxtpartynm.TextBox1.Focus()

    End Sub

    ''' <summary>
    ''' Txtset is shown only for rows up to Rows - 2, which excludes the last row, and for columns
    ''' other than 8, 10, 12 and 13. Otherwise it is hidden and disabled.
    ''' </summary>
    Private Sub MSF_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF.ClickEvent
        If MSF.Row <= MSF.Rows - 2 _
            And (MSF.Col <> 8 _
            And MSF.Col <> 10 _
            And MSF.Col <> 12 _
            And MSF.Col <> 13) Then

            Txtset.Visible = True
            Txtset.Enabled = True
        Else
            Txtset.Visible = False
            Txtset.Enabled = False
            Exit Sub
        End If
        If MSF.Col = 8 _
                Or MSF.Col = 10 _
                Or MSF.Col = 12 _
                Or MSF.Col = 13 Then
        Else
            ' Columns up to 9 only reveal Txtset. SetTextBox is called for the remaining editable
            ' columns, which are 11 and 14 upward.
            If MSF.Col <= 9 Then

            Else
                SetTextBox()
            End If
        End If
    End Sub

    Private Sub MSF_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF.KeyPressEvent
        ' Only Enter acts here. Columns 8, 10, 12 and 13 stay read-only, as in the click handler.
        If e.keyAscii = 13 Then
            If MSF.Row <= MSF.Rows - 2 _
               And (MSF.Col <> 8 _
               And MSF.Col <> 10 _
               And MSF.Col <> 12 _
               And MSF.Col <> 13) Then

                Txtset.Visible = True
                Txtset.Enabled = True
            Else
                Txtset.Visible = False
                Txtset.Enabled = False
                Exit Sub
            End If
            If MSF.Col = 8 _
                  Or MSF.Col = 10 _
                  Or MSF.Col = 12 _
                  Or MSF.Col = 13 Then

            Else
                ' As in the click handler, SetTextBox runs only for editable columns above 9.
                If MSF.Col <= 9 Then
                Else

                    SetTextBox()
                End If
            End If
        End If

    End Sub

    Private Sub MSFTax_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSFTax.ClickEvent
        ' Rows with an empty column 1 are ignored, and so are rows whose pair number in column 7
        ' is 15, the same value FillMSF skips.
        If MSFTax.get_TextMatrix(MSFTax.Row, 1) = "" Then

        Else
            If MSFTax.get_TextMatrix(MSFTax.Row, 7) = "15" Then
                Exit Sub
            Else

                ' With the checkbox clear, columns 3 and 4 of any other row may be edited.
                If cbimtoimvat.Checked = False Then
                    If MSFTax.Col = 3 Or MSFTax.Col = 4 Then


                        SetTextBox1()
                    End If
                Else

                    ' And binds tighter than Or, so the whole test reduces to column 3 or 4 on any
                    ' row except 1, 9 and 10.
                    If (MSFTax.Col = 3 _
                        And MSFTax.Row <> 1 _
                            Or MSFTax.Col = 4 _
                            And MSFTax.Row <> 1) _
                            And (MSFTax.Col = 3 _
                                 And MSFTax.Row <> 9 _
                                    Or MSFTax.Col = 4 _
                                    And MSFTax.Row <> 9) _
                                    And (MSFTax.Col = 3 _
                                         And MSFTax.Row <> 10 _
                                         Or MSFTax.Col = 4 _
                                         And MSFTax.Row <> 10) Then
                        SetTextBox1()
                    End If


                End If

            End If
        End If
    End Sub

    Private Sub MSFTax_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSFTax.KeyPressEvent
        If MSFTax.get_TextMatrix(MSFTax.Row, 1) = "" Then

        Else
            If MSFTax.get_TextMatrix(MSFTax.Row, 7) = "15" Then
                Exit Sub
            Else

                If cbimtoimvat.Checked = False Then
                    If MSFTax.Col = 3 Or MSFTax.Col = 4 Then


                        SetTextBox1()
                    End If
                Else
                    ' Reduces to column 3 or 4 on any row other than those held in cashrow,
                    ' vatrow, avatrow and skimrow. This differs from the click handler, which
                    ' tests fixed rows.
                    If (MSFTax.Col = 3 _
                And MSFTax.Row <> CInt(cashrow) _
                    Or MSFTax.Col = 4 _
                And MSFTax.Row <> CInt(cashrow)) _
                    And (MSFTax.Col = 3 _
                         And MSFTax.Row <> CInt(vatrow) _
                            Or MSFTax.Col = 4 _
                         And MSFTax.Row <> CInt(vatrow)) _
                            And (MSFTax.Col = 3 _
                                 And MSFTax.Row <> CInt(avatrow) _
                                    Or MSFTax.Col = 4 _
                                    And MSFTax.Row <> CInt(avatrow)) _
                                    And (MSFTax.Col = 3 _
                                         And MSFTax.Row <> CInt(skimrow) _
                                         Or MSFTax.Col = 4 _
                                         And MSFTax.Row <> CInt(skimrow)) _
                                         Then

                        SetTextBox1()
                    End If
                End If

            End If
        End If

    End Sub

    Private Sub MSF001_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF001.ClickEvent
    End Sub

    Private Sub MSF001_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF001.KeyPressEvent
    End Sub

    Private Sub MSF1_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF1.DblClick
        ' oldcode is updated even when the cell is empty, but builddata runs only for a non-empty
        ' code. Val turns the cell text into the number builddata receives.
        oldcode = MSF1.get_TextMatrix(MSF1.Row, 12)

        If MSF1.get_TextMatrix(MSF1.Row, 12) <> "" Then

            builddata(Val(MSF1.get_TextMatrix(MSF1.Row, 12)))

        Else
            Exit Sub

        End If
    End Sub

    Private Sub MSF1_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF1.KeyPressEvent
        ' Only Enter (key code 13) acts here, following the same steps as the double-click
        ' handler.
        If e.keyAscii = 13 Then
            oldcode = MSF1.get_TextMatrix(MSF1.Row, 12)

            If MSF1.get_TextMatrix(MSF1.Row, 12) <> "" Then
                builddata(Val(MSF1.get_TextMatrix(MSF1.Row, 12)))
            Else
                Exit Sub
            End If
        End If
    End Sub

End Class
End Namespace
