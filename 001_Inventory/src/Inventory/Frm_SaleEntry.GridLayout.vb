' Drives the sale-entry grid MSF from settings in MstProperty. For the sale type in cbSaletype
' (REGULAR, PESTISIDE or FOOD), DispGrid shows or hides the columns tied to each type's FREEPICES,
' DISC, SKIM, VAT and ADD_VAT_AMT flags, and GridRota moves the current column past the hidden
' ones. Each flag is read through changecheck as its own query, so every width decision and every
' column move is a database round trip. Other routines fill the machine-number, commodity and
' cash-book combos and show the item's last sales, group and company in side labels. All share the
' form's sql, cmd and dr fields and the connection cn, closing and reopening cn around queries, so
' a reader must be fully consumed before the next query runs on cn.
Namespace Inventory
Partial Public Class Frm_SaleEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills cmbMcNo with the trneqp records available for the item in column 4 of the current grid
    ''' row, then opens the list for picking.
    ''' </summary>
    Public Sub fillcmbMcNo()
        ' First query turns the item name into its cdItem code, which trneqp stores in eqpnm.
        sql = "Select cdItem,Data From MstItm Where ItemNme = @ItemNme"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ItemNme", MSF.get_TextMatrix(MSF.Row, 4))
        cn.Close()
        cn.Open()
        Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
        dr.Read()
        ' Read has already moved to the first row, so Item can be used below. When no item
        ' matches, cmbMcNo is left exactly as it was.
        If dr.HasRows = True Then
            Dim item As String = dr.Item("Cditem").ToString
            ' Keeps only rows with iseditdel 'C' whose CdSale is null or is not the entry of
            ' another 'C' sale. Because entries equal to CdNo are left out of the subquery, a
            ' record already tied to the sale being edited stays selectable.
            sql = "Select entno,series,docno,eqpno,eqpnm,cdSale from trneqp " & _
                " where iseditdel='C' and (CdSale Not In (Select Entno From TrnSale Where TrnSale.IsEditDel='C' and entno<> " & CdNo & ") OR TRNEQP.CDSALE IS NULL) and trneqp.eqpnm=@EqpNm"

            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@EqpNm", item)
            ' Closing cn also ends the first reader, which would otherwise block a second
            ' ExecuteReader on the same connection.
            cn.Close()
            cn.Open()
            cmbMcNo.Items.Clear()
            Dim dr1 As SqlClient.SqlDataReader = cmd.ExecuteReader
            While dr1.Read
                ' Each entry is the trimmed series and docno joined by a hyphen; for example,
                ' series "A " and docno 12 give "A-12".
                cmbMcNo.Items.Add(Trim(dr1.GetString(1)) & "-" & Trim(dr1.GetValue(2).ToString))
            End While
            ' The list is made pick-only and dropped open. Sorted is set after the items are
            ' added, so the existing items are sorted. The first item is then selected when there
            ' is one.
            cmbMcNo.DropDownStyle = ComboBoxStyle.DropDownList
            cmbMcNo.DroppedDown = True
            cmbMcNo.Sorted = True
            If cmbMcNo.Items.Count > 0 Then cmbMcNo.SelectedIndex = 0
            cn.Close()
        End If

    End Sub

    ''' <summary>
    ''' Returns the numeric ProValN of the Sale property named check with display code LN, as a
    ''' string, or "" when no such row exists. A Nothing name is sent as "".
    ''' </summary>
    Public Function changecheck(ByVal check As String) As String
        Dim fill As String = ""
        cmd = New SqlClient.SqlCommand("select ProValN from MstProperty where ProNm=@ProNm and ProForm='Sale' and ProDsp='LN'", cn)
        cmd.Parameters.AddWithValue("@ProNm", If(check, ""))
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' GetDouble needs a float column. The Double is converted implicitly to text, so a
            ' stored 1 comes back as "1".
            fill = dr.GetDouble(0)
        End If
        cn.Close()
        Return fill
    End Function
    ''' <summary>
    ''' Ignores its argument, sets both sale-type combos to REGULAR and always returns "".
    ''' </summary>
    Public Function changegridtype(ByVal check As String) As String
        Dim fill As String = ""
        cbSaletype.Text = "REGULAR"
        cmbSaltype.Text = "REGULAR"
        Return fill
    End Function

    ''' <summary>
    ''' Uses the same lookup with display code FT and the text value ProValT, but writes the
    ''' upper-cased value into cmbcomd.Text instead of returning it. It returns "" in every case and
    ''' leaves the combo unchanged when no row is found.
    ''' </summary>
    Public Function changecommidity(ByVal check As String) As String
        Dim fill As String = ""
        cmd = New SqlClient.SqlCommand("select ProValT from MstProperty where ProNm=@ProNm and ProForm='Sale' and ProDsp='FT'", cn)
        cmd.Parameters.AddWithValue("@ProNm", If(check, ""))
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            cmbcomd.Text = dr.GetString(0).ToUpper
        End If
        cn.Close()
        Return fill
    End Function

    ''' <summary>
    ''' Same FT lookup as changecommidity, but the upper-cased value goes into cbcashbook.Text.
    ''' </summary>
    Public Function changecashbook1(ByVal check As String) As String
        Dim fill As String = ""
        cmd = New SqlClient.SqlCommand("select ProValT from MstProperty where ProNm=@ProNm and ProForm='Sale' and ProDsp='FT'", cn)
        cmd.Parameters.AddWithValue("@ProNm", If(check, ""))
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            cbcashbook.Text = dr.GetString(0).ToUpper
        End If
        cn.Close()
        Return fill
    End Function


    ''' <summary>
    ''' Sets each optional column to a visible width when its flag for the current sale type equals
    ''' 1, and to 0, which hides it, otherwise. AMT columns and column 20 get 900; PER columns get
    ''' 725. Any other sale type leaves all widths unchanged.
    ''' </summary>
    Private Sub DispGrid()
        If cbSaletype.Text = "REGULAR" Then
            ' The comparison yields a Boolean, Convert.ToInt32 turns it into 1 or 0, and If treats
            ' nonzero as true. For example, changecheck returning "1" gives True, then 1, so
            ' column 20 is shown at 900.
            If Convert.ToInt32(changecheck("REGU_FREEPICES") = 1) Then
                MSF.set_ColWidth(20, 900)
            Else
                MSF.set_ColWidth(20, 0)
            End If
            If Convert.ToInt32(changecheck("REGU_DISC_PER") = 1) Then
                MSF.set_ColWidth(26, 725)
            Else
                MSF.set_ColWidth(26, 0)
            End If
            If Convert.ToInt32(changecheck("REGU_DISC_AMT") = 1) Then
                MSF.set_ColWidth(28, 900)
            Else
                MSF.set_ColWidth(28, 0)
            End If
            If Convert.ToInt32(changecheck("REGU_SKIM_PER") = 1) Then
                MSF.set_ColWidth(30, 725)
            Else
                MSF.set_ColWidth(30, 0)
            End If
            If Convert.ToInt32(changecheck("REGU_SKIM_AMT") = 1) Then
                MSF.set_ColWidth(32, 900)
            Else
                MSF.set_ColWidth(32, 0)
            End If
            If Convert.ToInt32(changecheck("REGU_VAT_PER") = 1) Then
                MSF.set_ColWidth(34, 725)
            Else
                MSF.set_ColWidth(34, 0)
            End If
            If Convert.ToInt32(changecheck("REGU_VAT_AMT") = 1) Then
                MSF.set_ColWidth(36, 900)
            Else
                MSF.set_ColWidth(36, 0)
            End If
            If Convert.ToInt32(changecheck("REGU_ADD_VAT_AMT") = 1) Then
                MSF.set_ColWidth(37, 900)
            Else
                MSF.set_ColWidth(37, 0)
            End If
        ElseIf cbSaletype.Text = "PESTISIDE" Then
            ' Same columns and widths as the REGULAR branch, keyed by PEST_ flags.
            If Convert.ToInt32(changecheck("PEST_FREEPICES") = 1) Then
                MSF.set_ColWidth(20, 900)
            Else
                MSF.set_ColWidth(20, 0)
            End If
            If Convert.ToInt32(changecheck("PEST_DISC_PER") = 1) Then
                MSF.set_ColWidth(26, 725)
            Else
                MSF.set_ColWidth(26, 0)
            End If
            If Convert.ToInt32(changecheck("PEST_DISC_AMT") = 1) Then
                MSF.set_ColWidth(28, 900)
            Else
                MSF.set_ColWidth(28, 0)
            End If
            If Convert.ToInt32(changecheck("PEST_SKIM_PER") = 1) Then
                MSF.set_ColWidth(30, 725)
            Else
                MSF.set_ColWidth(30, 0)
            End If
            If Convert.ToInt32(changecheck("PEST_SKIM_AMT") = 1) Then
                MSF.set_ColWidth(32, 900)
            Else
                MSF.set_ColWidth(32, 0)
            End If
            If Convert.ToInt32(changecheck("PEST_VAT_PER") = 1) Then
                MSF.set_ColWidth(34, 725)
            Else
                MSF.set_ColWidth(34, 0)
            End If
            If Convert.ToInt32(changecheck("PEST_VAT_AMT") = 1) Then
                MSF.set_ColWidth(36, 900)
            Else
                MSF.set_ColWidth(36, 0)
            End If
            If Convert.ToInt32(changecheck("PEST_ADD_VAT_AMT") = 1) Then
                MSF.set_ColWidth(37, 900)
            Else
                MSF.set_ColWidth(37, 0)
            End If
        ElseIf cbSaletype.Text = "FOOD" Then
            ' Same columns and widths again, keyed by FOOD_ flags.
            If Convert.ToInt32(changecheck("FOOD_FREEPICES") = 1) Then
                MSF.set_ColWidth(20, 900)
            Else
                MSF.set_ColWidth(20, 0)
            End If
            If Convert.ToInt32(changecheck("FOOD_DISC_PER") = 1) Then
                MSF.set_ColWidth(26, 725)
            Else
                MSF.set_ColWidth(26, 0)
            End If
            If Convert.ToInt32(changecheck("FOOD_DISC_AMT") = 1) Then
                MSF.set_ColWidth(28, 900)
            Else
                MSF.set_ColWidth(28, 0)
            End If
            If Convert.ToInt32(changecheck("FOOD_SKIM_PER") = 1) Then
                MSF.set_ColWidth(30, 725)
            Else
                MSF.set_ColWidth(30, 0)
            End If
            If Convert.ToInt32(changecheck("FOOD_SKIM_AMT") = 1) Then
                MSF.set_ColWidth(32, 900)
            Else
                MSF.set_ColWidth(32, 0)
            End If
            If Convert.ToInt32(changecheck("FOOD_VAT_PER") = 1) Then
                MSF.set_ColWidth(34, 725)
            Else
                MSF.set_ColWidth(34, 0)
            End If
            If Convert.ToInt32(changecheck("FOOD_VAT_AMT") = 1) Then
                MSF.set_ColWidth(36, 900)
            Else
                MSF.set_ColWidth(36, 0)
            End If
            If Convert.ToInt32(changecheck("FOOD_ADD_VAT_AMT") = 1) Then
                MSF.set_ColWidth(37, 900)
            Else
                MSF.set_ColWidth(37, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Advances MSF.Col from the column just edited to the next column whose flag is on, for the
    ''' current sale type. Each step calls changecheck, so the database is queried as the cursor
    ''' moves.
    ''' </summary>
    Private Sub GridRota()
        If cbSaletype.Text = "REGULAR" Then
            ' For REGULAR, entry into the optional columns starts from column 8: it goes to 20
            ' when free pieces are shown and to 22 otherwise.
            If MSF.Col = 8 Then
                If Convert.ToInt32(changecheck("REGU_FREEPICES") = 1) Then
                    MSF.Col = 20
                Else
                    MSF.Col = 22
                End If
                Exit Sub
            ElseIf MSF.Col = 20 Then
                MSF.Col = 22
                Exit Sub

            ElseIf MSF.Col = 24 Then
                ' Pattern used by each block below: if the next column's flag is on, move there
                ' and stop. If only the column after it is on, move to the next column anyway so
                ' the following block steps once more. If neither is on, jump two columns and let
                ' the following block test further.
                If Convert.ToInt32(changecheck("REGU_DISC_PER") = 1) Then
                    MSF.Col = 26
                    Exit Sub
                ElseIf Convert.ToInt32(changecheck("REGU_DISC_AMT") = 1) Then
                    MSF.Col = 26
                Else
                    ' Example: at 24 with DISC_PER and DISC_AMT off but SKIM_PER on, Col becomes
                    ' 28, and the block below moves it to 30 and exits.
                    MSF.Col = 28
                End If
            End If
            ' These are separate If blocks rather than ElseIf, so a column set by the block above
            ' is tested again here. That is how hidden columns are skipped within one call.
            If MSF.Col = 26 Then
                If Convert.ToInt32(changecheck("REGU_DISC_AMT") = 1) Then
                    MSF.Col = 28
                    Exit Sub
                ElseIf Convert.ToInt32(changecheck("REGU_SKIM_PER") = 1) Then
                    MSF.Col = 28
                Else
                    MSF.Col = 30
                End If
            End If
            If MSF.Col = 28 Then
                If Convert.ToInt32(changecheck("REGU_SKIM_PER") = 1) Then
                    MSF.Col = 30
                    Exit Sub
                ElseIf Convert.ToInt32(changecheck("REGU_SKIM_AMT") = 1) Then
                    MSF.Col = 30
                Else
                    MSF.Col = 32
                End If
            End If
            If MSF.Col = 30 Then
                If Convert.ToInt32(changecheck("REGU_SKIM_AMT") = 1) Then
                    MSF.Col = 32
                    Exit Sub
                ElseIf Convert.ToInt32(changecheck("REGU_VAT_PER") = 1) Then
                    MSF.Col = 32
                Else
                    MSF.Col = 34
                End If
            End If

            If MSF.Col = 32 Then
                If Convert.ToInt32(changecheck("REGU_VAT_PER") = 1) Then
                    MSF.Col = 34
                    Exit Sub
                ElseIf Convert.ToInt32(changecheck("REGU_VAT_AMT") = 1) Then
                    MSF.Col = 34
                Else
                    MSF.Col = 36
                End If
            End If

            If MSF.Col = 34 Then
                If Convert.ToInt32(changecheck("REGU_VAT_AMT") = 1) Then
                    MSF.Col = 36
                    Exit Sub
                Else
                    ' With VAT_AMT off, Col becomes 37, and the final ElseIf below moves it on to
                    ' 38 in the same call.
                    MSF.Col = 37
                End If
            End If
            ' Final step: from 36 the cursor goes to 37 only when ADD_VAT_AMT is on, otherwise to
            ' 38. Any column not matched above, such as 22 or 38, also ends at 38.
            If MSF.Col = 36 Then
                If Convert.ToInt32(changecheck("REGU_ADD_VAT_AMT") = 1) Then
                    MSF.Col = 37
                Else
                    MSF.Col = 38
                End If
            ElseIf MSF.Col = 37 Then
                MSF.Col = 38
            Else
                MSF.Col = 38
            End If

        ElseIf cbSaletype.Text = "PESTISIDE" Then
            ' PESTISIDE enters from column 18 instead of 8. The rest of the chain matches REGULAR
            ' but uses PEST_ flags.
            If MSF.Col = 18 Then
                If Convert.ToInt32(changecheck("PEST_FREEPICES") = 1) Then
                    MSF.Col = 20
                Else
                    MSF.Col = 22
                End If
                Exit Sub
            ElseIf MSF.Col = 20 Then
                MSF.Col = 22
                Exit Sub

            ElseIf MSF.Col = 24 Then
                If Convert.ToInt32(changecheck("PEST_DISC_PER") = 1) Then
                    MSF.Col = 26
                    Exit Sub
                ElseIf Convert.ToInt32(changecheck("PEST_DISC_AMT") = 1) Then
                    MSF.Col = 26
                Else
                    MSF.Col = 28
                End If
            End If
            If MSF.Col = 26 Then
                If Convert.ToInt32(changecheck("PEST_DISC_AMT") = 1) Then
                    MSF.Col = 28
                    Exit Sub
                ElseIf Convert.ToInt32(changecheck("PEST_SKIM_PER") = 1) Then
                    MSF.Col = 28
                Else
                    MSF.Col = 30
                End If
            End If
            If MSF.Col = 28 Then
                If Convert.ToInt32(changecheck("PEST_SKIM_PER") = 1) Then
                    MSF.Col = 30
                    Exit Sub
                ElseIf Convert.ToInt32(changecheck("PEST_SKIM_AMT") = 1) Then
                    MSF.Col = 30
                Else
                    MSF.Col = 32
                End If
            End If
            If MSF.Col = 30 Then
                If Convert.ToInt32(changecheck("PEST_SKIM_AMT") = 1) Then
                    MSF.Col = 32
                    Exit Sub
                ElseIf Convert.ToInt32(changecheck("PEST_VAT_PER") = 1) Then
                    MSF.Col = 32
                Else
                    MSF.Col = 34
                End If
            End If
            If MSF.Col = 32 Then
                If Convert.ToInt32(changecheck("PEST_VAT_PER") = 1) Then
                    MSF.Col = 34
                    Exit Sub
                ElseIf Convert.ToInt32(changecheck("PEST_VAT_AMT") = 1) Then
                    MSF.Col = 34
                Else
                    MSF.Col = 36
                End If
            End If
            If MSF.Col = 34 Then
                If Convert.ToInt32(changecheck("PEST_VAT_AMT") = 1) Then
                    MSF.Col = 36
                    Exit Sub
                Else
                    MSF.Col = 37
                End If
            End If
            If MSF.Col = 36 Then
                If Convert.ToInt32(changecheck("PEST_ADD_VAT_AMT") = 1) Then
                    MSF.Col = 37
                Else
                    MSF.Col = 38
                End If
            ElseIf MSF.Col = 37 Then
                MSF.Col = 38
            Else
                MSF.Col = 38
            End If
        ElseIf cbSaletype.Text = "FOOD" Then
            ' FOOD follows the REGULAR chain, including entry from column 8, with FOOD_ flags.
            If MSF.Col = 8 Then
                If Convert.ToInt32(changecheck("FOOD_FREEPICES") = 1) Then
                    MSF.Col = 20
                Else
                    MSF.Col = 22
                End If
                Exit Sub
            ElseIf MSF.Col = 20 Then
                MSF.Col = 22
                Exit Sub

            ElseIf MSF.Col = 24 Then
                If Convert.ToInt32(changecheck("FOOD_DISC_PER") = 1) Then
                    MSF.Col = 26
                    Exit Sub
                ElseIf Convert.ToInt32(changecheck("FOOD_DISC_AMT") = 1) Then
                    MSF.Col = 26
                Else
                    MSF.Col = 28
                End If
            End If
            If MSF.Col = 26 Then
                If Convert.ToInt32(changecheck("FOOD_DISC_AMT") = 1) Then
                    MSF.Col = 28
                    Exit Sub
                ElseIf Convert.ToInt32(changecheck("FOOD_SKIM_PER") = 1) Then
                    MSF.Col = 28
                Else
                    MSF.Col = 30
                End If
            End If
            If MSF.Col = 28 Then
                If Convert.ToInt32(changecheck("FOOD_SKIM_PER") = 1) Then
                    MSF.Col = 30
                    Exit Sub
                ElseIf Convert.ToInt32(changecheck("FOOD_SKIM_AMT") = 1) Then
                    MSF.Col = 30
                Else
                    MSF.Col = 32
                End If
            End If
            If MSF.Col = 30 Then
                If Convert.ToInt32(changecheck("FOOD_SKIM_AMT") = 1) Then
                    MSF.Col = 32
                    Exit Sub
                ElseIf Convert.ToInt32(changecheck("FOOD_VAT_PER") = 1) Then
                    MSF.Col = 32
                Else
                    MSF.Col = 34
                End If
            End If
            If MSF.Col = 32 Then
                If Convert.ToInt32(changecheck("FOOD_VAT_PER") = 1) Then
                    MSF.Col = 34
                    Exit Sub
                ElseIf Convert.ToInt32(changecheck("FOOD_VAT_AMT") = 1) Then
                    MSF.Col = 34
                Else
                    MSF.Col = 36
                End If
            End If
            If MSF.Col = 34 Then
                If Convert.ToInt32(changecheck("FOOD_VAT_AMT") = 1) Then
                    MSF.Col = 36
                    Exit Sub
                Else
                    MSF.Col = 37
                End If
            End If
            If MSF.Col = 36 Then
                If Convert.ToInt32(changecheck("FOOD_ADD_VAT_AMT") = 1) Then
                    MSF.Col = 37
                Else
                    MSF.Col = 38
                End If
            ElseIf MSF.Col = 37 Then
                MSF.Col = 38
            Else
                MSF.Col = 38
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows, in the side labels, the latest sale of itemname to any party (set 1) and to pname
    ''' (set 2), then the item's group and company names.
    ''' </summary>
    Private Sub fillgridlastSalinfo(ByVal itemname As String, ByVal pname As String)
        ' Clears and re-shows both label sets so nothing from the previous item remains. The group
        ' and company labels are not cleared, so they keep old values when their queries find no
        ' row.
        lbleftbillnodisp2.Text = ""
        lbleftbilldtdisp2.Text = ""
        lbleftpartynamedisp2.Text = ""
        lblitemratedisp2.Text = ""
        lbleftitemnamedisp.Text = ""
        lbleftbillnodisp1.Text = ""
        lbleftbilldtdisp1.Text = ""
        lbleftpartynamedisp1.Text = ""
        lblitemratedisp1.Text = ""

        lbleftbillnodisp2.Visible = True
        lbleftbilldtdisp2.Visible = True
        lbleftpartynamedisp2.Visible = True
        lblitemratedisp2.Visible = True
        lbleftitemnamedisp.Visible = True
        lbleftbillnodisp1.Visible = True
        lbleftbilldtdisp1.Visible = True
        lbleftpartynamedisp1.Visible = True
        lblitemratedisp1.Visible = True
        ' Current stock is taken from grid column 41 of the current row, not from the database.
        lblcurrstockdisp.Text = MSF.get_TextMatrix(MSF.Row, 41)
        ' Newest invoice first, so TOP 1 gives the most recent sale of this item by InvDT.
        sql = "SELECT TOP 1 TrnSale.InvNo, TrnSale.InvDT, TrnSale.PartyNm, TrnSaleL.Rate FROM TrnSale INNER JOIN TrnSaleL ON TrnSale.EntNo = TrnSaleL.Entno INNER JOIN MstItm ON TrnSaleL.CdItem = MstItm.CdItem WHERE MstItm.ItemNme = @ItemNme ORDER BY TrnSale.InvDT DESC"

        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ItemNme", itemname.ToString)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read = True Then
            lbleftitemnamedisp.Text = itemname
            lbleftbillnodisp1.Text = dr.GetString(0)
            ' The date is assigned to Text through implicit conversion, so its format follows the
            ' current culture.
            lbleftbilldtdisp1.Text = dr.GetValue(1)
            lbleftpartynamedisp1.Text = dr.GetString(2)
            lblitemratedisp1.Text = dr.GetDouble(3)
            cn.Close()
        Else

            lbleftitemnamedisp.Text = itemname

            ' With no earlier sale, only the item name stays shown in set 1.
            lbleftbillnodisp1.Visible = False
            lbleftbilldtdisp1.Visible = False
            lbleftpartynamedisp1.Visible = False
            lblitemratedisp1.Visible = False
            cn.Close()
        End If

        ' The party textbox only decides whether the second query runs. The query itself filters
        ' on the pname argument.
        If GridtxtPartyNm.TextBox1.Text <> "" Then
            sql = "SELECT TOP 1 TrnSale.InvNo, TrnSale.InvDT, TrnSale.PartyNm, TrnSaleL.Rate FROM TrnSale INNER JOIN TrnSaleL ON TrnSale.EntNo = TrnSaleL.Entno INNER JOIN MstItm ON TrnSaleL.CdItem = MstItm.CdItem WHERE (MstItm.ItemNme = @ItemNme) and (TrnSale.PartyNm = @PartyNm) ORDER BY TrnSale.InvDT DESC"
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@ItemNme", itemname.ToString)
            cmd.Parameters.AddWithValue("@PartyNm", pname.ToString)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = True Then
                lbleftbillnodisp2.Text = dr.GetString(0)
                lbleftbilldtdisp2.Text = dr.GetValue(1)
                lbleftpartynamedisp2.Text = dr.GetString(2)
                lblitemratedisp2.Text = dr.GetDouble(3)
                cn.Close()
            Else
                lbleftbillnodisp2.Visible = False
                lbleftbilldtdisp2.Visible = False
                lbleftpartynamedisp2.Visible = False
                lblitemratedisp2.Visible = False
            End If
        Else
            ' When no party is entered, the set 2 labels stay visible but empty.
            MsgBox("Please Enter The PartyNm ", MsgBoxStyle.OkOnly, MsgTitle)
            GridtxtPartyNm.TextBox1.Focus()
        End If
        ' Needed because the no-row branch and the message branch above leave cn open, and Open on
        ' an already open connection throws.
        cn.Close()
        ' Group name comes from the MstGen row whose MstID equals the item's ItGrCd and whose
        ' MstName is 'ITEM GROUP'. Only column 1 is used.
        sql = "SELECT MstItm.ItemNme, MstGen.Name, MstItm.ItGrCd, MstItm.CurrStock FROM MstGen INNER JOIN MstItm ON MstGen.MstID = MstItm.ItGrCd WHERE (MstItm.ItemNme = @ItemNme) AND (MstGen.MstName = 'ITEM GROUP')"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ItemNme", itemname.ToString)
        cn.Open()

        dr = cmd.ExecuteReader
        If dr.Read = True Then
            lbleftitemgrpdisp.Text = dr.GetString(1)
        End If
        cn.Close()
        ' Same lookup through ItSGrCd for the MstGen row named 'COMPANY NAME', shown in the
        ' subgroup label.
        sql = "SELECT MstItm.ItemNme, MstGen.Name, MstItm.ItSGrCd, MstItm.CurrStock FROM MstGen INNER JOIN MstItm ON MstGen.MstID = MstItm.ItSGrCd WHERE (MstItm.ItemNme = @ItemNme) AND (MstGen.MstName = 'COMPANY NAME')"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ItemNme", itemname.ToString)
        cn.Open()

        dr = cmd.ExecuteReader
        If dr.Read = True Then
            lbLeftitemsubgrpdisp.Text = dr.GetString(1)
            cn.Close()
        End If
    End Sub


    ''' <summary>
    ''' Appends commodity names from mstgen in Mstid order without clearing cmbcomd first, so each
    ''' call adds the whole list again. Since cn is opened without a prior Close, cn must already be
    ''' closed when this is called.
    ''' </summary>
    Private Sub fillcommodity()
        cmd = New SqlClient.SqlCommand("select mstid, Name from mstgen where MStName = 'COMMODITY' and UPPER(Det2Eng) = 'Sal' Order by Mstid ", cn)
        cn.Open()
        dr = cmd.ExecuteReader
        While dr.Read
            Me.cmbcomd.Items.Add(dr.GetString(1))
        End While
        cn.Close()
    End Sub

    ''' <summary>
    ''' Appends the names of ledgers in the 'CASH BOOK' group to cbcashbook. It has the same
    ''' append-only behaviour and the same closed-connection precondition as fillcommodity.
    ''' </summary>
    Sub fillcombobox()
        cmd = New SqlClient.SqlCommand("SELECT MstLedger.LedNme FROM MstLedger INNER JOIN MstGrp ON MstLedger.CdGrp = MstGrp.CdGrp where MstGrp.GrpNme  = 'CASH BOOK' ", cn)
        cn.Open()
        dr = cmd.ExecuteReader
        While dr.Read
            cbcashbook.Items.Add((dr.GetString(0)))
        End While
        cn.Close()
    End Sub

End Class
End Namespace
