' Drives the purchase form's line-item grid from the selected purchase type and from per-type
' settings read through changecheck. The type combo's change handler sets a two-letter type code,
' calls flx_Gr and resets the grid. DispGrid hides optional columns by giving them zero width, and
' GridRota moves the current column past those same disabled columns, so both must check the same
' settings keys. The remaining methods fill combo boxes and side labels from the database and
' build the next entry number. They all share the form-level cn, cmd, dr and sql fields, which is
' why each query closes the connection before or after it runs.
Imports System.Data.SqlClient

Namespace Inventory
Partial Public Class Frm_Purchase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows or hides each optional column by its width. When changecheck reports 1 for a setting,
    ''' the column gets a visible width: 1000 for free pieces, 500 for the percent columns 26, 30
    ''' and 34, and 870 for the amount columns 28, 32, 36 and 37. Any other value sets width 0. The
    ''' three branches differ only in the key prefix, and a type text other than the three listed
    ''' leaves every width unchanged.
    ''' </summary>
    Private Sub DispGrid()

        Dim stype As Boolean
        ' The keys used in each branch must match the ones GridRota checks for the same type, or
        ' the cursor would stop on a hidden column or skip a visible one.
        If cbpurchasetype.Text = "REGULAR" Then
            stype = changecheck("REGU_FREEPICES") = 1
            If stype Then
                MSF.ColWidth(20) = 1000
            Else
                MSF.ColWidth(20) = 0
            End If


            stype = changecheck("REGU_DISC_PER") = 1
            If stype Then
                MSF.ColWidth(26) = 500
            Else
                MSF.ColWidth(26) = 0
            End If

            stype = changecheck("REGU_DISC_AMT") = 1
            If stype Then
                MSF.ColWidth(28) = 870
            Else
                MSF.ColWidth(28) = 0
            End If


            stype = changecheck("REGU_SKIM_PER") = 1
            If stype Then
                MSF.ColWidth(30) = 500
            Else
                MSF.ColWidth(30) = 0
            End If

            stype = changecheck("REGU_SKIM_AMT") = 1
            If stype Then
                MSF.ColWidth(32) = 870
            Else
                MSF.ColWidth(32) = 0
            End If

            stype = changecheck("REGU_VAT_PER") = 1
            If stype Then
                MSF.ColWidth(34) = 500
            Else
                MSF.ColWidth(34) = 0
            End If

            stype = changecheck("REGU_VAT_AMT") = 1
            If stype Then
                MSF.ColWidth(36) = 870
            Else
                MSF.ColWidth(36) = 0
            End If

            ' Column 37 stands alone, unlike the percent/amount pairs 26/28, 30/32 and 34/36.
            stype = changecheck("REGU_ADD_VAT_AMT") = 1
            If stype Then
                MSF.ColWidth(37) = 870
            Else
                MSF.ColWidth(37) = 0
            End If

        ElseIf cbpurchasetype.Text = "PESTISIDE" Then
            stype = changecheck("PEST_FREEPICES") = 1
            If stype Then
                MSF.ColWidth(20) = 1000
            Else
                MSF.ColWidth(20) = 0
            End If


            stype = changecheck("PEST_DISC_PER") = 1
            If stype Then
                MSF.ColWidth(26) = 500
            Else
                MSF.ColWidth(26) = 0
            End If


            stype = changecheck("PEST_DISC_AMT") = 1
            If stype Then
                MSF.ColWidth(28) = 870
            Else
                MSF.ColWidth(28) = 0
            End If

            stype = changecheck("PEST_SKIM_PER") = 1
            If stype Then
                MSF.ColWidth(30) = 500
            Else
                MSF.ColWidth(30) = 0
            End If

            stype = changecheck("PEST_SKIM_AMT") = 1
            If stype Then
                MSF.ColWidth(32) = 870
            Else
                MSF.ColWidth(32) = 0
            End If

            stype = changecheck("PEST_VAT_PER") = 1
            If stype Then
                MSF.ColWidth(34) = 500
            Else
                MSF.ColWidth(34) = 0
            End If

            stype = changecheck("PEST_VAT_AMT") = 1
            If stype Then
                MSF.ColWidth(36) = 870
            Else
                MSF.ColWidth(36) = 0
            End If

            stype = changecheck("PEST_ADD_VAT_AMT") = 1
            If stype Then
                MSF.ColWidth(37) = 870
            Else
                MSF.ColWidth(37) = 0
            End If


        ElseIf cbpurchasetype.Text = "FOOD" Then
            stype = changecheck("FOOD_FREEPICES") = 1
            If stype Then
                MSF.ColWidth(20) = 1000
            Else
                MSF.ColWidth(20) = 0
            End If


            stype = changecheck("FOOD_DISC_PER") = 1
            If stype Then
                MSF.ColWidth(26) = 500
            Else
                MSF.ColWidth(26) = 0
            End If

            stype = changecheck("FOOD_DISC_AMT") = 1
            If stype Then
                MSF.ColWidth(28) = 870
            Else
                MSF.ColWidth(28) = 0
            End If


            stype = changecheck("FOOD_SKIM_PER") = 1
            If stype Then
                MSF.ColWidth(30) = 500
            Else
                MSF.ColWidth(30) = 0
            End If

            stype = changecheck("FOOD_SKIM_AMT") = 1
            If stype Then
                MSF.ColWidth(32) = 870
            Else
                MSF.ColWidth(32) = 0
            End If

            stype = changecheck("FOOD_VAT_PER") = 1
            If stype Then
                MSF.ColWidth(34) = 500
            Else
                MSF.ColWidth(34) = 0
            End If

            stype = changecheck("FOOD_VAT_AMT") = 1
            If stype Then
                MSF.ColWidth(36) = 870
            Else
                MSF.ColWidth(36) = 0
            End If

            stype = changecheck("FOOD_ADD_VAT_AMT") = 1
            If stype Then
                MSF.ColWidth(37) = 870
            Else
                MSF.ColWidth(37) = 0
            End If

        End If

    End Sub
    ''' <summary>
    ''' Moves MSF.Col to the next column the user should edit, skipping columns whose setting is
    ''' off. Blocks that end in Exit Sub settle on a target. The others set a provisional column and
    ''' fall through to the next If, which tests that column again, so a run of disabled settings
    ''' cascades forward. Example for REGULAR at 24 with DISC_PER off, DISC_AMT off and SKIM_PER on:
    ''' 24 becomes 28, then the column-28 block sees SKIM_PER on and exits at 30.
    ''' </summary>
    Private Sub GridRota()

        Dim stype As Boolean
        If cbpurchasetype.Text = "REGULAR" Then
            ' From column 8, the next stop is free pieces (20) only when that setting is on;
            ' otherwise it is column 22.
            If MSF.Col = 8 Then
                stype = changecheck("REGU_FREEPICES") = 1
                If stype Then
                    MSF.Col = 20
                Else
                    MSF.Col = 22
                End If
                Exit Sub
            End If
            ' After free pieces the cursor goes straight to 22.
            If MSF.Col = 20 Then
                MSF.Col = 22
                Exit Sub
            End If
            If MSF.Col = 24 Then
                stype = changecheck("REGU_DISC_PER") = 1
                If stype Then
                    MSF.Col = 26
                    Exit Sub
                ElseIf changecheck("REGU_DISC_AMT") = 1 Then
                    MSF.Col = 26
                Else
                    MSF.Col = 28
                End If
            End If
            If MSF.Col = 26 Then
                stype = changecheck("REGU_DISC_AMT") = 1
                If stype Then
                    MSF.Col = 28
                    Exit Sub
                ElseIf changecheck("REGU_SKIM_PER") = 1 Then
                    MSF.Col = 28
                Else
                    MSF.Col = 30
                End If
            End If
            If MSF.Col = 28 Then
                stype = changecheck("REGU_SKIM_PER") = 1
                If stype Then
                    MSF.Col = 30
                    Exit Sub
                ElseIf changecheck("REGU_SKIM_AMT") = 1 Then
                    MSF.Col = 30
                Else
                    MSF.Col = 32
                End If
            End If
            If MSF.Col = 30 Then
                stype = changecheck("REGU_SKIM_AMT") = 1
                If stype Then
                    MSF.Col = 32
                    Exit Sub
                Else
                    If changecheck("REGU_VAT_PER") = 1 Then
                        MSF.Col = 32
                    Else
                        MSF.Col = 34
                    End If
                End If
            End If
            If MSF.Col = 32 Then
                stype = changecheck("REGU_VAT_PER") = 1
                If stype Then
                    MSF.Col = 34
                    Exit Sub
                Else
                    If changecheck("REGU_VAT_AMT") = 1 Then
                        MSF.Col = 34
                    Else
                        MSF.Col = 36
                    End If
                End If
            End If
            ' Both outcomes set 36. Only when VAT_AMT is off does control fall into the block
            ' below, which then picks 37 or 38 by ADD_VAT_AMT.
            If MSF.Col = 34 Then
                stype = changecheck("REGU_VAT_AMT") = 1
                If stype Then
                    MSF.Col = 36
                    Exit Sub
                Else
                    MSF.Col = 36
                End If
            End If
            ' This final block always leaves the cursor at 37 or 38. Column 36 goes to 37 only
            ' when ADD_VAT_AMT is on; 37, and any column not matched above (22 included), goes to
            ' 38.
            If MSF.Col = 36 Then
                stype = changecheck("REGU_ADD_VAT_AMT") = 1
                If stype Then
                    MSF.Col = 37
                Else
                    MSF.Col = 38
                End If
            ElseIf MSF.Col = 37 Then
                MSF.Col = 38
            Else
                MSF.Col = 38
            End If

        ElseIf cbpurchasetype.Text = "PESTISIDE" Then
            ' Same walk as REGULAR using the PEST_ keys, entered here from column 18 rather than
            ' 8.
            If MSF.Col = 18 Then
                stype = changecheck("PEST_FREEPICES") = 1
                If stype Then
                    MSF.Col = 20
                Else
                    MSF.Col = 22
                End If
                Exit Sub
            End If
            If MSF.Col = 20 Then
                MSF.Col = 22
                Exit Sub
            End If
            If MSF.Col = 24 Then
                stype = changecheck("PEST_DISC_PER") = 1
                If stype Then
                    MSF.Col = 26
                    Exit Sub
                ElseIf changecheck("PEST_DISC_AMT") = 1 Then
                    MSF.Col = 26
                Else
                    MSF.Col = 28
                End If
            End If
            If MSF.Col = 26 Then
                stype = changecheck("PEST_DISC_AMT") = 1
                If stype Then
                    MSF.Col = 28
                    Exit Sub
                ElseIf changecheck("PEST_SKIM_PER") = 1 Then
                    MSF.Col = 28
                Else
                    MSF.Col = 30
                End If
            End If
            If MSF.Col = 28 Then
                stype = changecheck("PEST_SKIM_PER") = 1
                If stype Then
                    MSF.Col = 30
                    Exit Sub
                ElseIf changecheck("PEST_SKIM_AMT") = 1 Then
                    MSF.Col = 30
                Else
                    MSF.Col = 32
                End If
            End If
            If MSF.Col = 30 Then
                stype = changecheck("PEST_SKIM_AMT") = 1
                If stype Then
                    MSF.Col = 32
                    Exit Sub
                Else
                    If changecheck("PEST_VAT_PER") = 1 Then
                        MSF.Col = 32
                    Else
                        MSF.Col = 34
                    End If
                End If
            End If
            If MSF.Col = 32 Then
                stype = changecheck("PEST_VAT_PER") = 1
                If stype Then
                    MSF.Col = 34
                    Exit Sub
                Else
                    If changecheck("PEST_VAT_AMT") = 1 Then
                        MSF.Col = 34
                    Else
                        MSF.Col = 36
                    End If
                End If
            End If
            If MSF.Col = 34 Then
                stype = changecheck("PEST_VAT_AMT") = 1
                If stype Then
                    MSF.Col = 36
                    Exit Sub
                Else
                    MSF.Col = 36
                End If
            End If
            If MSF.Col = 36 Then
                stype = changecheck("PEST_ADD_VAT_AMT") = 1
                If stype Then
                    MSF.Col = 37
                Else
                    MSF.Col = 38
                End If
            ElseIf MSF.Col = 37 Then
                MSF.Col = 38
            Else
                MSF.Col = 38
            End If

        ElseIf cbpurchasetype.Text = "FOOD" Then

            ' Same walk as REGULAR using the FOOD_ keys.
            If MSF.Col = 8 Then
                stype = changecheck("FOOD_FREEPICES") = 1
                If stype Then
                    MSF.Col = 20
                Else
                    MSF.Col = 22
                End If
                Exit Sub
            End If
            If MSF.Col = 20 Then
                MSF.Col = 22
                Exit Sub
            End If
            If MSF.Col = 24 Then
                stype = changecheck("FOOD_DISC_PER") = 1
                If stype Then
                    MSF.Col = 26
                    Exit Sub
                ElseIf changecheck("FOOD_DISC_AMT") = 1 Then
                    MSF.Col = 26
                Else
                    MSF.Col = 28
                End If
            End If
            If MSF.Col = 26 Then
                stype = changecheck("FOOD_DISC_AMT") = 1
                If stype Then
                    MSF.Col = 28
                    Exit Sub
                ElseIf changecheck("FOOD_SKIM_PER") = 1 Then
                    MSF.Col = 28
                Else
                    MSF.Col = 30
                End If
            End If
            If MSF.Col = 28 Then
                stype = changecheck("FOOD_SKIM_PER") = 1
                If stype Then
                    MSF.Col = 30
                    Exit Sub
                ElseIf changecheck("FOOD_SKIM_AMT") = 1 Then
                    MSF.Col = 30
                Else
                    MSF.Col = 32
                End If
            End If
            If MSF.Col = 30 Then
                stype = changecheck("FOOD_SKIM_AMT") = 1
                If stype Then
                    MSF.Col = 32
                    Exit Sub
                Else
                    If changecheck("FOOD_VAT_PER") = 1 Then
                        MSF.Col = 32
                    Else
                        MSF.Col = 34
                    End If
                End If
            End If
            If MSF.Col = 32 Then
                stype = changecheck("FOOD_VAT_PER") = 1
                If stype Then
                    MSF.Col = 34
                    Exit Sub
                Else
                    If changecheck("FOOD_VAT_AMT") = 1 Then
                        MSF.Col = 34
                    Else
                        MSF.Col = 36
                    End If
                End If
            End If

            If MSF.Col = 34 Then
                stype = changecheck("FOOD_VAT_AMT") = 1
                If stype Then
                    MSF.Col = 36
                    Exit Sub
                Else
                    MSF.Col = 36
                End If
            End If
            If MSF.Col = 36 Then
                stype = changecheck("FOOD_ADD_VAT_AMT") = 1
                If stype Then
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
    ''' Fills the side panel for the item on the current grid row: current stock, the latest
    ''' purchase of the item from any party, the latest purchase from the chosen party, and the
    ''' item's group and company names. Both sets of purchase labels are cleared and made visible
    ''' first, then hidden wherever a query returns no row, so old values never show beside a
    ''' missing purchase.
    ''' </summary>
    Private Sub fillgridlastpurinfo(ByVal itemname As String, ByVal pname As String)
        lbLeftbillnodisp2.Text = ""
        lbLeftbilldtdisp2.Text = ""
        lbLeftpartynamedisp2.Text = ""
        lblitemratedisp2.Text = ""

        lbLeftitemnamedisp.Text = ""
        lbLeftbillnodisp1.Text = ""

        lbLeftbilldtdisp1.Text = ""
        lbLeftpartynamedisp1.Text = ""
        lblitemratedisp1.Text = ""

        lbLeftbillnodisp2.Visible = True
        lbLeftbilldtdisp2.Visible = True
        lbLeftpartynamedisp2.Visible = True
        lblitemratedisp2.Visible = True

        lbLeftitemnamedisp.Visible = True
        lbLeftbillnodisp1.Visible = True
        lbLeftbilldtdisp1.Visible = True
        lbLeftpartynamedisp1.Visible = True
        lblitemratedisp1.Visible = True

        ' Current stock comes straight from column 41 of the current row, not from the database.
        lblcurrstockdisp.Text = MSF.TextMatrix(MSF.Row, 41)

        ' TOP 1 with ORDER BY InvDT DESC picks the most recent bill containing the item; when
        ' dates are equal, the server decides which row comes first.
        sql = "SELECT TOP 1 TrnPur.InvNo, TrnPur.InvDT, TrnPur.PartyNm, TrnPurL.Rate FROM TrnPur INNER JOIN TrnPurL ON TrnPur.EntNo = TrnPurL.Entno INNER JOIN MstItm ON TrnPurL.CdItem = MstItm.CdItem WHERE MstItm.ItemNme = @itemname ORDER BY TrnPur.InvDT DESC"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@itemname", itemname.ToString)
        ' Closing first avoids the exception SqlConnection.Open throws when the connection is
        ' already open.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            lbLeftitemnamedisp.Text = itemname
            lbLeftbillnodisp1.Text = dr.GetString(0)
            ' GetValue returns the date as an object, and assigning it to Text relies on implicit
            ' conversion to a string.
            lbLeftbilldtdisp1.Text = dr.GetValue(1)
            lbLeftpartynamedisp1.Text = dr.GetString(2)
            lblitemratedisp1.Text = dr.GetDouble(3)
            cn.Close()
        Else

            ' With no earlier purchase, the item name still shows but the four detail labels are
            ' hidden.
            lbLeftitemnamedisp.Text = itemname
            lbLeftbillnodisp1.Visible = False
            lbLeftbilldtdisp1.Visible = False
            lbLeftpartynamedisp1.Visible = False
            lblitemratedisp1.Visible = False

            cn.Close()
        End If
        ' The emptiness check reads the party textbox, while the query filters on the pname
        ' argument; these are separate values.
        If GridtxtPartyNm.TextBox1.Text <> "" Then
            sql = "SELECT TOP 1 TrnPur.InvNo, TrnPur.InvDT, TrnPur.PartyNm, TrnPurL.Rate FROM TrnPur INNER JOIN TrnPurL ON TrnPur.EntNo = TrnPurL.Entno INNER JOIN MstItm ON TrnPurL.CdItem = MstItm.CdItem WHERE (MstItm.ItemNme = @itemname) and (TrnPur.PartyNm = @pname) ORDER BY TrnPur.InvDT DESC"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@itemname", itemname.ToString)
            cmd.Parameters.AddWithValue("@pname", pname.ToString)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                lbLeftbillnodisp2.Text = dr.GetString(0)
                lbLeftbilldtdisp2.Text = dr.GetValue(1)
                lbLeftpartynamedisp2.Text = dr.GetString(2)
                lblitemratedisp2.Text = dr.GetDouble(3)
                cn.Close()
            Else
                lbLeftbillnodisp2.Visible = False
                lbLeftbilldtdisp2.Visible = False
                lbLeftpartynamedisp2.Visible = False
                lblitemratedisp2.Visible = False

            End If
        Else
            ' Without a party name the method stops here, so the group and company labels are not
            ' refreshed for this item.
            MsgBox("Please Enter The Party Name ", MsgBoxStyle.OkOnly, MsgTitle)
            GridtxtPartyNm.TextBox1.Focus()
            Exit Sub
        End If

        ' Needed because the no-match path above leaves the connection and reader open, and the
        ' Open below has no Close before it.
        cn.Close()

        ' MstGen holds several lookup lists told apart by MstName. Joining on ItGrCd within the
        ' 'ITEM GROUP' list turns the item's group code into its name, read from column 1.
        sql = "SELECT MstItm.ItemNme, MstGen.Name, MstItm.ItGrCd, MstItm.CurrStock FROM MstGen INNER JOIN MstItm ON MstGen.MstID = MstItm.ItGrCd WHERE (MstItm.ItemNme = @itemname) AND (MstGen.MstName = 'ITEM GROUP')"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@itemname", itemname.ToString)
        cn.Open()
        dr = cmd.ExecuteReader
        ' On no match, lbLeftitemgrpdisp is not reset anywhere in this method, so it keeps
        ' whatever it showed before.
        If dr.Read Then
            lbLeftitemgrpdisp.Text = dr.GetString(1)
        End If
        cn.Close()

        ' Same lookup for the company, this time through ItSGrCd and the 'COMPANY NAME' list.
        sql = "SELECT MstItm.ItemNme, MstGen.Name, MstItm.ItSGrCd, MstItm.CurrStock FROM MstGen INNER JOIN MstItm ON MstGen.MstID = MstItm.ItSGrCd WHERE (MstItm.ItemNme = @itemname) AND (MstGen.MstName = 'COMPANY NAME')"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@itemname", itemname.ToString)
        cn.Open()
        dr = cmd.ExecuteReader

        If dr.Read Then

            lbLeftitemsubgrpdisp.Text = dr.GetString(1)
        End If
        cn.Close()
    End Sub
    ''' <summary>
    ''' Appends every COMMODITY name from MstGen to cmbcomd in mstid order. The list is not cleared
    ''' first, so a second call adds the names again.
    ''' </summary>
    Private Sub fillcommodity()
        cmd = New SqlCommand("select mstid, Name from mstgen where MStName = 'COMMODITY' Order by Mstid ", cn)
        cn.Open()
        dr = cmd.ExecuteReader
        Do While dr.Read
            cmbcomd.Items.Add(dr.GetString(1))
        Loop
        cn.Close()
    End Sub

    ''' <summary>
    ''' Loads into cbcashbook the names of ledgers whose group is named 'CASH BOOK'. It appends
    ''' without clearing, and the query sets no order.
    ''' </summary>
    Public Sub fillcombobox()
        cmd = New SqlCommand("SELECT MstLedger.LedNme FROM MstLedger INNER JOIN MstGrp ON MstLedger.CdGrp = MstGrp.CdGrp where MstGrp.GrpNme  = 'CASH BOOK' ", cn)
        cn.Open()
        dr = cmd.ExecuteReader

        Do While dr.Read
            cbcashbook.Items.Add(dr.GetString(0))
        Loop
        cn.Close()

    End Sub

    ''' <summary>
    ''' Maps the chosen type to the code kept in purchasetype (RL, PD or FD) and passes 1, 2 or 3 to
    ''' flx_Gr. Any other selection changes neither, though the grid is still reset below.
    ''' </summary>
    Private Sub cbpurchasetype_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbpurchasetype.SelectedIndexChanged

        If cbpurchasetype.SelectedItem = "REGULAR" Then
            purchasetype = "RL"
            flx_Gr(1)

        ElseIf cbpurchasetype.SelectedItem = "PESTISIDE" Then
            purchasetype = "PD"
            flx_Gr(2)

        ElseIf cbpurchasetype.SelectedItem = "FOOD" Then
            purchasetype = "FD"
            flx_Gr(3)

        End If
        ' Setting Rows to 1 drops every line below the first row, discarding lines entered under
        ' the previous type; setting it to 2 adds back one empty line to start from.
        MSF.Rows = 1
        MSF.Rows = 2
    End Sub
    ''' <summary>
    ''' Puts the next entry number for the current branch into txtcode. Entry numbers carry the
    ''' branch in the digits above the last seven, so when EntNo is an integer column,
    ''' EntNo/10000000 = branch selects that branch's numbers, and the highest plus 1 is the next.
    ''' Example: branch 3 with no entries gives 30000001; with 30000007 as the highest it gives
    ''' 30000008.
    ''' </summary>
    Public Sub codegenerate()

        Try
            ' Read Uncommitted lets the lookup see rows from other transactions that are not yet
            ' committed, without waiting on their locks.
            Dim cmd3 As New SqlCommand("Set Transaction Isolation Level Read Uncommitted select top 1 EntNo from TrnPur where EntNo/10000000=@branch order by EntNo desc ", cn)
            cmd3.Parameters.AddWithValue("@branch", Convert.ToString(branch))
            cn.Close()
            cn.Open()
            Dim str1 As String

            str1 = Convert.ToString(cmd3.ExecuteScalar())
            ' ExecuteScalar returns Nothing when the branch has no entries yet, and
            ' Convert.ToString turns that into an empty string, which selects the first number.
            If (str1 = "") Then
                txtcode.Text = Convert.ToString(branch) & "0000001"
            Else

                ' Once the highest number exceeds 2147483647, as any branch-215 number does,
                ' Convert.ToInt32 throws OverflowException, which the Catch below handles.
                txtcode.Text = Convert.ToString(Convert.ToInt32(str1) + 1)
            End If

            cn.Close()

        Catch exception As Exception
            ' Any exception ends here: txtcode is cleared and the message is shown.
            txtcode.Text = ""
            MsgBox(exception.Message, MsgBoxStyle.OkOnly, MsgTitle)
        End Try

        ' Runs after both the normal path and the Catch, because an exception inside Try skips the
        ' Close above.
        cn.Close()

    End Sub

    Private Sub btnexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class

End Namespace
