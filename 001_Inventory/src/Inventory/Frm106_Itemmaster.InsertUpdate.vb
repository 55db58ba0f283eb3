' Saves the item master form to SQL Server, either creating a new item or updating an existing
' one. Both save paths check for duplicates, turn the form's text picks into ids through lookups
' on the shared connection cn, and then run the stored procedure "ins" on ConCommit inside one
' transaction. Inside that transaction they also write the item's vendor rows into MstItmL from
' the MSF grid and reset the purchase unit from MstGen. The transaction is committed before the
' approve flag is changed on a reopened connection, so that last step is not rolled back with the
' rest. Commands, connections and the transaction are form-level fields shared across calls, so
' each step closes and reopens its connection before use.
Imports ADODB
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm106_Itemmaster
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Works out the next item code for the current branch. Codes are the branch number followed by
    ''' a six-digit running number, so the first code for branch 12 is 12000001.
    ''' </summary>
    Private Function getcode() As Integer
        ' Sorting descending with TOP 1 returns the highest code already stored whose value
        ' divided by 1,000,000 matches branch, which is the latest number in that branch's block.
        cmd = New SqlClient.SqlCommand("select TOP 1 CdItem as maxcd from MstItm where CdItem/1000000='" & branch & "' order by CdItem desc", cn)
        ' Closing first lets Open succeed whatever state a previous helper left cn in. Open throws
        ' on a connection that is already open, and Close on a closed one does nothing.
        cn.Close()
        cn.Open()
        Dim reader As String
        reader = CStr(cmd.ExecuteScalar())
        Dim getcodes As String
        ' An empty scalar result means the branch has no items yet, so numbering starts at 000001
        ' after the branch prefix.
        If reader.ToString = "" Then
            getcodes = branch & "000001"
        Else
            ' Adds one to the current highest code. For example, a stored maximum of 12000041
            ' becomes 12000042, which then goes through CStr and back to an Integer.
            getcodes = CStr(CDbl(reader) + 1)
        End If
        cn.Close()
        ' The result must fit an Integer, so the branch prefix plus six digits has to stay within
        ' Int32 range.
        getcode = CInt(getcodes)
    End Function

    ''' <summary>
    ''' Saves edits to the item whose code is passed in str, and returns True only when the stored
    ''' procedure reports exactly one affected row. If the user answers No at the confirmation, or
    ''' validation fails, nothing is written and the function keeps its default False.
    ''' </summary>
    Private Function updateitem(ByVal str As String) As Boolean

        Dim cnt As Integer
        insupd = "update"
        Dim validateup As Boolean
        ' Counts rows where this code already carries the name now typed. A count of 1 means the
        ' name was not changed.
        cmd = New SqlClient.SqlCommand("select count(ItemNme) from MstItm where CdItem=@cditem and ItemNme=@itemnme", cn)
        cmd.Parameters.AddWithValue("@cditem", str)
        cmd.Parameters.AddWithValue("@itemnme", txtitemnamee.Text)
        cn.Close()
        cn.Open()
        cnt = CInt(cmd.ExecuteScalar())
        cn.Close()
        ' An unchanged name skips the duplicate-name check, so an item can be saved under its own
        ' name. Only a renamed item has to pass chkdupnme.
        If cnt = 1 Then
            validateup = True
        Else
            validateup = chkdupnme()
        End If

        If validateup = True Then
            Try


                ' ConCommit may already be open from an earlier call, and opening it again would
                ' throw.
                If ConCommit.State = ConnectionState.Closed Then
                    ConCommit.Open()
                End If
                ' Everything from the stored procedure call through the MstItmL rewrite and the
                ' purchase unit update runs in this transaction. The lookups below use cn and are
                ' not part of it.
                Trans = ConCommit.BeginTransaction
                CmdCommit.Transaction = Trans

                Dim taxGrpCode As String = ""

                ' Each lookup returns the id as a string, or an empty string when the typed name
                ' has no match. That empty string is what gets passed on as the parameter value.
                Dim cdgroup, cdbrand, cdprodgrp, cdloc, cddept, pcd(0) As String
                cdgroup = getmstid("ITEM GROUP", Gridtxt1.TextBox1.Text)

                cdbrand = getmstid("COMPANY NAME", Gridtxtbrand.TextBox1.Text)

                cdprodgrp = getmstid("PRODUCT GROUP", Gridtxtprodgrp.TextBox1.Text)

                cdloc = getmstid("LOCATION", Gridtxtloc.TextBox1.Text)

                cddept = getmstid("DEPARTMENT", Gridtxtdept.TextBox1.Text)

                ' pcd is a one-element array, and only index 0 holds the alternative item's code.
                pcd(0) = getCdItem(gridtxtalternativeitem.TextBox1.Text)


                Dim cdpurchase As String
                cdpurchase = getmstid("UNIT", Gridtxtpurchaseunit.TextBox1.Text)

                ' If several tax rows share the name, the loop keeps the last one read. No match
                ' leaves taxGrpCode empty.
                cmd1 = New SqlClient.SqlCommand("select cdtax from msttax where taxnme=@taxnme", cn)
                cmd1.Parameters.AddWithValue("@taxnme", Gridtxttaxgrp.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr1 = cmd1.ExecuteReader
                If dr1.HasRows = True Then
                    While dr1.Read
                        taxGrpCode = System.Convert.ToString(dr1.GetInt32(0))
                    End While
                Else
                    taxGrpCode = ""
                End If
                cn.Close()

                ' The same procedure serves both insert and update. It is told which one through
                ' the @insupd value set at the top of each save method.
                CmdCommit.CommandText = "ins"  'Stored procedure name
                CmdCommit.Parameters.AddWithValue("@code", str)
                CmdCommit.Parameters.AddWithValue("@no", txtitemno.Text)
                CmdCommit.Parameters.AddWithValue("@otherno", txthsncode.Text)


                CmdCommit.Parameters.AddWithValue("@namee", txtitemnamee.Text)
                CmdCommit.Parameters.AddWithValue("@aliase", txtaliase.Text)

                CmdCommit.Parameters.AddWithValue("@alternativeitem", pcd(0).ToString)
                CmdCommit.Parameters.AddWithValue("@unit", combounit.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@pcs", txtpcs.Text)
                Dim f As Double
                ' A blank weight is sent as 0. Non-numeric text makes CDec throw, which lands in
                ' the Catch below and rolls back.
                If txtweight.Text = "" Then
                    f = 0
                Else
                    f = CDec(txtweight.Text)
                End If
                CmdCommit.Parameters.AddWithValue("@weight", f)
                Dim g As String
                If txtsize.Text = "" Then
                    g = ""
                Else
                    g = txtsize.Text
                End If
                CmdCommit.Parameters.AddWithValue("@size", g)
                CmdCommit.Parameters.AddWithValue("@itcategory", cmbitemcategory.Text)
                CmdCommit.Parameters.AddWithValue("@barcode", txtbarcode.Text)
                CmdCommit.Parameters.AddWithValue("@itemgrp", cdgroup.ToString)
                CmdCommit.Parameters.AddWithValue("@brandnm", cdbrand.ToString)
                CmdCommit.Parameters.AddWithValue("@poqtyplusminus", cmbpoqty.Text)

                CmdCommit.Parameters.AddWithValue("@poqty", txtpoqty.Text)
                CmdCommit.Parameters.AddWithValue("@inwardqtyplusminus", cmbinwardqty.Text)
                CmdCommit.Parameters.AddWithValue("@inwardqty", txtinwardqty.Text)
                CmdCommit.Parameters.AddWithValue("@taxgrp", taxGrpCode.ToString)
                CmdCommit.Parameters.AddWithValue("@prodgrp", cdprodgrp.ToString)
                CmdCommit.Parameters.AddWithValue("@loc", cdloc.ToString)
                CmdCommit.Parameters.AddWithValue("@dept", cddept.ToString)

                CmdCommit.Parameters.AddWithValue("@minqty", txtminqty.Text)
                CmdCommit.Parameters.AddWithValue("@maxqty", txtmaxqty.Text)
                CmdCommit.Parameters.AddWithValue("@MaxQtyZero", chkMaxQty.Checked)
                Dim d1 As Double
                If txtreorderlvl.Text = "" Then
                    d1 = 0
                Else
                    d1 = CDec(txtreorderlvl.Text)
                End If
                CmdCommit.Parameters.AddWithValue("@MinRate", d1)
                CmdCommit.Parameters.AddWithValue("@MaxRate", txtrate.Text)
                CmdCommit.Parameters.AddWithValue("@drawingno", txtdrawingno.Text)
                Dim d As Double
                ' The discount combo decides which column receives txtdisc, and the other one is
                ' sent as 0.00. For example, "Disc Amt" with a text of 15 sends @discper "0.00"
                ' and @discamt "15.00".
                If cbdisc.SelectedItem <> "Disc(%)" Then
                    d = 0
                Else
                    If Me.txtdisc.Text = "" Then
                        Me.txtdisc.Text = CStr(0)
                    End If
                    d = CDec(txtdisc.Text)
                End If
                ' Format sends the value as text with two decimals, so 7.5 goes out as "7.50".
                CmdCommit.Parameters.AddWithValue("@discper", Format(d, "0.00"))
                Dim Disc As Double
                ' When "Disc Amt" is not selected, Disc stays at its default of 0. A blank textbox
                ' is written back as "0" so the form shows what was saved.
                If cbdisc.SelectedItem <> "Disc Amt" Then
                Else
                    If Me.txtdisc.Text = "" Then
                        Me.txtdisc.Text = CStr(0)
                    End If
                    Disc = CDec(txtdisc.Text)
                End If
                CmdCommit.Parameters.AddWithValue("@discamt", Format(Disc, "0.00"))
                CmdCommit.Parameters.AddWithValue("@maintstock", cbmaintstock.Checked)
                CmdCommit.Parameters.AddWithValue("@actinact", chkactiveinactive.Checked)
                CmdCommit.Parameters.AddWithValue("@stopstock", cbstopsale.Checked)
                CmdCommit.Parameters.AddWithValue("@alldept", chkalldepartment.Checked)
                CmdCommit.Parameters.AddWithValue("@inspec", chkinspe.Checked)
                CmdCommit.Parameters.AddWithValue("@dailyrpt", chkdailyreport.Checked)
                CmdCommit.Parameters.AddWithValue("@weeklyrpt", chkweeklyreport.Checked)
                CmdCommit.Parameters.AddWithValue("@monthlyrpt", chkmonthlyreport.Checked)
                CmdCommit.Parameters.AddWithValue("@imgfilenm", txtimgfilenm.Text)
                CmdCommit.Parameters.AddWithValue("@desc", txtdesc.Text)
                CmdCommit.Parameters.AddWithValue("@podesc", txtpodesc.Text)
                CmdCommit.Parameters.AddWithValue("@purunit", cdpurchase.ToString)
                CmdCommit.Parameters.AddWithValue("@length", txtlength.Text)
                CmdCommit.Parameters.AddWithValue("@width", txtwidth.Text)
                CmdCommit.Parameters.AddWithValue("@height", txtheight.Text)
                CmdCommit.Parameters.AddWithValue("@cduser", CStr(UserCode))
                ' The timestamp comes from ServerDateTime rather than the local clock.
                CmdCommit.Parameters.AddWithValue("@userdt", CDate(ServerDateTime))
                CmdCommit.Parameters.AddWithValue("@host", host1)
                CmdCommit.Parameters.AddWithValue("@tabnm", "ITM")
                CmdCommit.Parameters.AddWithValue("@insupd", insupd)


                ' All parameters are built before this question. Answering No leaves the
                ' transaction uncommitted, and the Finally block disposes it, which discards it.
                If MsgBox("Are You Sure Want To Upadte", MsgBoxStyle.YesNo, msgTitle) = MsgBoxResult.Yes Then
                    CmdCommit.CommandType = CommandType.StoredProcedure
                    CmdCommit.Connection = ConCommit
                    Dim rowaffect As Integer
                    ' rowaffect is kept for the success test after commit. The parameters are
                    ' cleared because CmdCommit is reused for the plain-text statements that
                    ' follow.
                    rowaffect = CmdCommit.ExecuteNonQuery()
                    CmdCommit.Parameters.Clear()
                    CmdCommit.CommandType = CommandType.Text

                    ' The item's vendor rows are replaced wholesale: delete them all, then insert
                    ' one row per grid line. An empty grid leaves the item with no vendors.
                    CmdCommit.CommandText = "delete from mstitmL where CdItem=@cditem"
                    CmdCommit.Parameters.AddWithValue("@cditem", txtcode.Text)
                    CmdCommit.Connection = ConCommit
                    Dim rowaffect2 As Integer
                    rowaffect2 = CmdCommit.ExecuteNonQuery()
                    CmdCommit.Parameters.Clear()
                    Dim i As Integer
                    Dim cdvendor As Integer
                    ' Row 0 of MSF is skipped, and the last row is not saved. With Rows = 5, only
                    ' rows 1 to 3 are written.
                    For i = 1 To MSF.Rows - 2
                        If MSF.TextMatrix(i, 1) = "" Then
                            cdvendor = 0
                        Else

                            ' The vendor id is read on cn at read-uncommitted isolation, outside
                            ' the save transaction. Column 1 holds the ledger name and column 2
                            ' the city.
                            cmd = New SqlClient.SqlCommand("Set Transaction Isolation Level Read Uncommitted select CdLed from mstledger where LedNmE = @lednme", cn)
                            cmd.Parameters.AddWithValue("@lednme", MSF.TextMatrix(i, 1))
                            cn.Close()
                            cn.Open()
                            dr = cmd.ExecuteReader

                            ' The read result is not checked. If no ledger has that name, GetInt64
                            ' throws, and the Catch rolls back the whole save. CdLed is read as a
                            ' 64-bit value and narrowed with CInt.
                            dr.Read()
                            cdvendor = CInt(dr.GetInt64(0))
                            cn.Close()
                        End If

                        ' A row with a blank vendor name is still inserted, with party code 0.
                        sql = "Insert Into MstItmL(CdItem,CdPartyNm,City)" & _
                        " Values(@cditem,@cdparty,@city)"
                        CmdCommit.CommandText = sql
                        CmdCommit.Parameters.AddWithValue("@cditem", txtcode.Text)
                        CmdCommit.Parameters.AddWithValue("@cdparty", cdvendor.ToString)
                        CmdCommit.Parameters.AddWithValue("@city", MSF.TextMatrix(i, 2))
                        CmdCommit.Connection = ConCommit
                        Dim ra As Integer
                        ra = CmdCommit.ExecuteNonQuery()
                        CmdCommit.Parameters.Clear()
                    Next
                    'iska ye matlb ki agr textmatrix(i, 1) blank agi to cme:0 it means blank vendor /0 if no vendor is intered
                    Dim cmdupmst As New SqlClient.SqlCommand
                    Dim strupmstitm As String

                    ' Sets purchaseunit to the MstGen id of the unit whose name matches the item's
                    ' unit, for every item with this ItemNo. This overwrites the @purunit value
                    ' just saved whenever such a unit row exists.
                    strupmstitm = "update MstItm set MSTITM.purchaseunit = MSTGEN.mstid from mstitm,mstgen where MstGen." _
                    & "MstName = 'unit' and MstItm.unit = MstGen.[name] and mstitm.ItemNo=@itemno"
                    CmdCommit.CommandText = strupmstitm
                    CmdCommit.Parameters.AddWithValue("@itemno", txtitemno.Text)
                    CmdCommit.Connection = ConCommit
                    CmdCommit.ExecuteNonQuery()
                    CmdCommit.Parameters.Clear()

                    ' Writes an audit entry with the "E" flag. The insert path passes "C" instead.
                    Call InsertLog("Item Master", txtitemnamee.Text, txtcode.Text, 0, "E")

                    ' The commit happens before rowaffect is checked, so the changes stay saved
                    ' even when the function then returns False.
                    Trans.Commit()

                    ' Success depends only on the stored procedure's row count, not on the vendor
                    ' or purchase unit statements.
                    If rowaffect = 1 Then
                        updateitem = True

                        ' This runs after the commit, on a freshly reopened ConCommit, so it is
                        ' not undone by any later failure. It resets approve to '0' on every item
                        ' carrying this name.
                        If IsApproveItem = True Then
                            Dim str12 As String
                            ConCommit.Close()
                            ConCommit.Open()
                            str12 = txtitemnamee.Text
                            CmdCommit.CommandText = "UPDATE MstItm set approve='0' where ItemNme=@itemnme"
                            CmdCommit.Parameters.AddWithValue("@itemnme", str12)
                            CmdCommit.Connection = ConCommit
                            CmdCommit.ExecuteNonQuery()
                            CmdCommit.Parameters.Clear()
                            ConCommit.Close()
                        End If
                        MsgBox("Record Updated !!", , msgTitle)

                    Else
                        updateitem = False
                    End If
                End If
            Catch ex As Exception
                ' This Catch also receives failures from after the commit. Once committed,
                ' Trans.Connection is Nothing, so the rollback below is skipped.
                updateitem = False
                Try
                    ' Trans is a form-level field and may be Nothing if BeginTransaction never
                    ' ran. A null Connection means the transaction has already been committed or
                    ' rolled back.
                    If (Not Trans Is Nothing) AndAlso (Not Trans.Connection Is Nothing) Then
                        Trans.Rollback()
                    End If
                Catch ex2 As SqlException
                    If (Not Trans.Connection Is Nothing) Then
                        MsgBox("An exception of type " + ex2.GetType().ToString() + " was encountered while attempting to roll back the transaction.")
                    End If
                End Try
                MsgBox("Data Not Updated " & Chr(13) & "An exception of type " + ex.GetType().ToString() + " was encountered while inserting the data.")

            Finally
                ' This always runs, even after a No answer or a failure, so ConCommit is closed
                ' and the transaction is released on every path.
                CmdCommit.Dispose()
                ConCommit.Close()
                If Not Trans Is Nothing Then Trans.Dispose()
            End Try
        End If
    End Function

    ''' <summary>
    ''' Creates a new item with a code from getcode, using the same sequence of steps as updateitem.
    ''' It returns True when either the stored procedure or the last vendor row insert reports one
    ''' row.
    ''' </summary>
    Private Function insertitem() As Boolean
        Dim rowaffect As Integer
        insupd = "insert"


        ' And evaluates both checks every time, so chkdupitemno runs even when the name check
        ' fails. Both must pass before anything is written.
        If chkdupnme() = True And chkdupitemno() = True Then
            Try


                If ConCommit.State = ConnectionState.Closed Then
                    ConCommit.Open()
                End If
                Trans = ConCommit.BeginTransaction
                CmdCommit.Transaction = Trans

                Dim taxGrpCode As String = ""

                Dim cdgroup, cdbrand, cdprodgrp, cdloc, cddept, pcd(0) As String
                Dim CodeNo As Integer

                ' getcode reads the current maximum on cn, outside the save transaction.
                CodeNo = getcode()
                cdgroup = getmstid("ITEM GROUP", Gridtxt1.TextBox1.Text)

                cdbrand = getmstid("COMPANY NAME", Gridtxtbrand.TextBox1.Text)

                cdprodgrp = getmstid("PRODUCT GROUP", Gridtxtprodgrp.TextBox1.Text)

                cdloc = getmstid("LOCATION", Gridtxtloc.TextBox1.Text)

                cddept = getmstid("DEPARTMENT", Gridtxtdept.TextBox1.Text)

                pcd(0) = getCdItem(gridtxtalternativeitem.TextBox1.Text)

                Dim cdpurchase As String

                cdpurchase = getmstid("UNIT", Gridtxtpurchaseunit.TextBox1.Text)

                cmd1 = New SqlClient.SqlCommand("select cdtax from msttax where taxnme=@taxnme", cn)
                cmd1.Parameters.AddWithValue("@taxnme", Gridtxttaxgrp.TextBox1.Text)
                cn.Close()
                cn.Open()
                dr1 = cmd1.ExecuteReader
                If dr1.HasRows = True Then
                    While dr1.Read
                        taxGrpCode = System.Convert.ToString(dr1.GetInt32(0))
                    End While
                Else
                    taxGrpCode = ""
                End If
                cn.Close()

                CmdCommit.CommandText = "ins"  'Stored procedure name
                ' The new numeric code goes only to the stored procedure. The vendor rows,
                ' purchase-unit update and log below are keyed by txtcode.Text and txtitemno.Text.
                CmdCommit.Parameters.AddWithValue("@code", CodeNo)
                CmdCommit.Parameters.AddWithValue("@no", txtitemno.Text)
                CmdCommit.Parameters.AddWithValue("@otherno", txthsncode.Text)
                CmdCommit.Parameters.AddWithValue("@namee", txtitemnamee.Text)

                CmdCommit.Parameters.AddWithValue("@aliase", txtaliase.Text)

                CmdCommit.Parameters.AddWithValue("@alternativeitem", pcd(0).ToString)
                CmdCommit.Parameters.AddWithValue("@unit", combounit.TextBox1.Text)
                CmdCommit.Parameters.AddWithValue("@pcs", txtpcs.Text)
                Dim f As Double
                If txtweight.Text = "" Then
                    f = 0
                Else
                    f = CDec(txtweight.Text)
                End If
                CmdCommit.Parameters.AddWithValue("@weight", f)
                Dim g As String
                If txtsize.Text = "" Then
                    g = ""
                Else
                    g = txtsize.Text
                End If
                CmdCommit.Parameters.AddWithValue("@size", g)
                CmdCommit.Parameters.AddWithValue("@itcategory", cmbitemcategory.Text)
                CmdCommit.Parameters.AddWithValue("@barcode", txtbarcode.Text)
                CmdCommit.Parameters.AddWithValue("@itemgrp", cdgroup.ToString)
                CmdCommit.Parameters.AddWithValue("@brandnm", cdbrand.ToString)

                CmdCommit.Parameters.AddWithValue("@poqtyplusminus", cmbpoqty.Text)
                CmdCommit.Parameters.AddWithValue("@poqty", txtpoqty.Text)
                CmdCommit.Parameters.AddWithValue("@inwardqtyplusminus", cmbinwardqty.Text)
                CmdCommit.Parameters.AddWithValue("@inwardqty", txtinwardqty.Text)
                CmdCommit.Parameters.AddWithValue("@taxgrp", taxGrpCode.ToString)
                CmdCommit.Parameters.AddWithValue("@prodgrp", cdprodgrp.ToString)
                CmdCommit.Parameters.AddWithValue("@loc", cdloc.ToString)
                CmdCommit.Parameters.AddWithValue("@dept", cddept.ToString)

                CmdCommit.Parameters.AddWithValue("@minqty", txtminqty.Text)
                CmdCommit.Parameters.AddWithValue("@maxqty", txtmaxqty.Text)
                CmdCommit.Parameters.AddWithValue("@MaxQtyZero", chkMaxQty.Checked)

                ' Here these are Decimal, while updateitem uses Double; both go through CDec. A
                ' blank reorder level is sent as 0 in @MinRate.
                Dim d1 As Decimal
                If txtreorderlvl.Text = "" Then
                    d1 = 0
                Else
                    d1 = CDec(txtreorderlvl.Text)
                End If
                CmdCommit.Parameters.AddWithValue("@MinRate", d1)
                CmdCommit.Parameters.AddWithValue("@MaxRate", txtrate.Text)
                CmdCommit.Parameters.AddWithValue("@drawingno", txtdrawingno.Text)
                Dim d As Decimal
                If cbdisc.SelectedItem <> "Disc(%)" Then
                    d = 0
                Else
                    If Me.txtdisc.Text = "" Then
                        Me.txtdisc.Text = CStr(0)
                    End If
                    d = CDec(txtdisc.Text)
                End If
                CmdCommit.Parameters.AddWithValue("@discper", Format(d, "0.00"))
                Dim Disc As Decimal
                If cbdisc.SelectedItem <> "Disc Amt" Then
                Else
                    If Me.txtdisc.Text = "" Then
                        Me.txtdisc.Text = CStr(0)
                    End If
                    Disc = CDec(txtdisc.Text)
                End If
                CmdCommit.Parameters.AddWithValue("@discamt", Format(Disc, "0.00"))
                CmdCommit.Parameters.AddWithValue("@maintstock", cbmaintstock.Checked)
                CmdCommit.Parameters.AddWithValue("@actinact", chkactiveinactive.Checked)
                CmdCommit.Parameters.AddWithValue("@stopstock", cbstopsale.Checked)
                CmdCommit.Parameters.AddWithValue("@alldept", chkalldepartment.Checked)
                CmdCommit.Parameters.AddWithValue("@inspec", chkinspe.Checked)
                CmdCommit.Parameters.AddWithValue("@dailyrpt", chkdailyreport.Checked)
                CmdCommit.Parameters.AddWithValue("@weeklyrpt", chkweeklyreport.Checked)
                CmdCommit.Parameters.AddWithValue("@monthlyrpt", chkmonthlyreport.Checked)
                CmdCommit.Parameters.AddWithValue("@imgfilenm", txtimgfilenm.Text)
                CmdCommit.Parameters.AddWithValue("@desc", txtdesc.Text)
                CmdCommit.Parameters.AddWithValue("@podesc", txtpodesc.Text)
                CmdCommit.Parameters.AddWithValue("@purunit", cdpurchase.ToString)
                CmdCommit.Parameters.AddWithValue("@length", txtlength.Text)
                CmdCommit.Parameters.AddWithValue("@width", txtwidth.Text)
                CmdCommit.Parameters.AddWithValue("@height", txtheight.Text)
                CmdCommit.Parameters.AddWithValue("@cduser", CStr(UserCode))
                CmdCommit.Parameters.AddWithValue("@userdt", CDate(ServerDateTime))
                CmdCommit.Parameters.AddWithValue("@host", host1)
                CmdCommit.Parameters.AddWithValue("@tabnm", "ITM")
                CmdCommit.Parameters.AddWithValue("@insupd", insupd)

                ' Answering No discards the open transaction through the Finally block, and the
                ' function returns its default False.
                If MsgBox("Are You Sure Want To Insert", MsgBoxStyle.YesNo, msgTitle) = MsgBoxResult.Yes Then
                    CmdCommit.CommandType = CommandType.StoredProcedure
                    CmdCommit.Connection = ConCommit
                    Dim rowaffect1 As Integer
                    rowaffect1 = CmdCommit.ExecuteNonQuery()
                    CmdCommit.Parameters.Clear()

                    CmdCommit.CommandType = CommandType.Text

                    Dim i As Integer
                    Dim cdvendor As Integer

                    ' The same grid loop as in updateitem, without a preceding delete. rowaffect
                    ' ends up holding the count from the last grid row only, or stays 0 when the
                    ' loop does not run.
                    For i = 1 To MSF.Rows - 2
                        If MSF.TextMatrix(i, 1) = "" Then
                            cdvendor = 0
                        Else

                            cmd = New SqlClient.SqlCommand("Set Transaction Isolation Level Read Uncommitted select CdLed from mstledger where LedNmE = @lednme", cn)
                            cmd.Parameters.AddWithValue("@lednme", MSF.TextMatrix(i, 1))
                            cn.Close()
                            cn.Open()
                            dr = cmd.ExecuteReader

                            dr.Read()
                            cdvendor = CInt(dr.GetInt64(0))
                            cn.Close()
                        End If

                        sql = "Insert Into MstItmL(CdItem,CdPartyNm,City)" & _
                        " Values(@cditem,@cdparty,@city)"
                        CmdCommit.CommandText = sql
                        CmdCommit.Parameters.AddWithValue("@cditem", txtcode.Text)
                        CmdCommit.Parameters.AddWithValue("@cdparty", cdvendor.ToString)
                        CmdCommit.Parameters.AddWithValue("@city", MSF.TextMatrix(i, 2))
                        CmdCommit.Connection = ConCommit
                        rowaffect = CmdCommit.ExecuteNonQuery()
                        CmdCommit.Parameters.Clear()
                    Next

                    'iska ye matlb ki agr textmatrix(i, 1) blank agi to cme:0 it means blank vendor /0 if no vendor is intered

                    Dim cmdupmst As New SqlClient.SqlCommand
                    Dim strupmstitm As String

                    ' For a new item this also zeroes both stock columns alongside setting the
                    ' purchase unit id from the matching MstGen unit.
                    strupmstitm = "update MstItm set MstItm.UnitStock=0,MstItm.PurUnitStock=0,MSTITM.purchaseunit = MSTGEN.mstid from mstitm,mstgen where MstGen." _
                    & "MstName = 'unit' and MstItm.unit = MstGen.[name] and mstitm.ItemNo=@itemno"

                    CmdCommit.CommandText = strupmstitm
                    CmdCommit.Parameters.AddWithValue("@itemno", txtitemno.Text)
                    CmdCommit.Connection = ConCommit
                    CmdCommit.ExecuteNonQuery()
                    CmdCommit.Parameters.Clear()

                    ' Audit entry flagged "C", where the update path uses "E".
                    Call InsertLog("Item Master", txtitemnamee.Text, txtcode.Text, 0, "C")

                    Trans.Commit()

                    ' Either count being 1 counts as success. An insert whose procedure affected
                    ' no rows still succeeds if the last vendor row was written.
                    If rowaffect1 = 1 Or rowaffect = 1 Then
                        insertitem = True

                        ' The opposite case to updateitem: when IsApproveItem is False, the new
                        ' item is marked approved ('1'). This runs after the commit on a reopened
                        ' connection.
                        If IsApproveItem = False Then
                            Dim str12 As String
                            ConCommit.Close()
                            ConCommit.Open()
                            str12 = txtitemnamee.Text
                            CmdCommit.CommandText = "UPDATE MstItm set approve='1' where ItemNme=@itemnme"
                            CmdCommit.Parameters.AddWithValue("@itemnme", str12)
                            CmdCommit.Connection = ConCommit
                            CmdCommit.ExecuteNonQuery()
                            CmdCommit.Parameters.Clear()
                            ConCommit.Close()
                        End If
                        MsgBox("Record Inserted !!", , msgTitle)
                        ' Runs through the ADODB connection cn1, outside the transaction. It sets
                        ' approve to 0 on every item in MstItm whose approve is still null, not
                        ' just this one.
                        cn1.Execute(" Update MstItm set approve=0 where approve is null")


                    Else
                        insertitem = False
                    End If
                End If
            Catch ex As Exception
                insertitem = False
                Try
                    ' Failures after Trans.Commit leave Connection Nothing, so the committed
                    ' insert is not undone. Only the message reports the failure.
                    If (Not Trans Is Nothing) AndAlso (Not Trans.Connection Is Nothing) Then
                        Trans.Rollback()
                    End If
                Catch ex2 As SqlException
                    If (Not Trans.Connection Is Nothing) Then
                        MsgBox("An exception of type " + ex2.GetType().ToString() + " was encountered while attempting to roll back the transaction.")
                    End If
                End Try
                MsgBox("Data Not Inserted " & Chr(13) & "An exception of type " + ex.GetType().ToString() + " was encountered while inserting the data.")

            Finally
                CmdCommit.Dispose()
                ConCommit.Close()
                If Not Trans Is Nothing Then Trans.Dispose()
            End Try
        End If
    End Function

    ''' <summary>
    ''' Resolves a name within one MstGen category, such as "UNIT" or "LOCATION", to its integer
    ''' MstID returned as text. If several rows match, only the first read is used.
    ''' </summary>
    Private Function getmstid(ByVal mstnm As String, ByVal txtval As String) As String
        cmd = New SqlClient.SqlCommand("select MstID from MstGen where MstName=@mstname and Name=@name", cn)
        cmd.Parameters.AddWithValue("@mstname", mstnm)
        cmd.Parameters.AddWithValue("@name", txtval)
        cn.Close()
        cn.Open()
        Dim reader As SqlDataReader
        reader = cmd.ExecuteReader
        Dim mstid As String
        ' No match gives an empty string. For example, a row with MstID 7 yields "7". The reader
        ' is left open and is released when cn is closed next.
        If reader.Read() Then
            mstid = CStr(reader.GetInt32(0))
        Else
            mstid = ""
        End If
        cn.Close()
        getmstid = mstid
    End Function

#End Region

End Class
End Namespace
