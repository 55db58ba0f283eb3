' Saves a gate pass return as one header row in TrnGPR and one TrnGPRL row per grid line, and
' reconfigures the form's lookups when the gate pass type changes. insertproc rejects a GPR number
' already saved in this branch and checks that the issue or clearance reference is filled for the
' chosen source. It then resolves the party code and writes the header, the lines and a RtnQty
' update through CmdCommit inside one transaction on ConCommit. Lookups run separately on cn.
' cmbgatepass_SelectedIndexChanged sets cmb to "R" or "N", and insertproc writes that value as
' GPTyp and derives its pending and clearance flags from it, so the gate pass type must be chosen
' before saving.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_GetPassReturn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in a fixed order: duplicate check, reference validation, party lookup, header insert,
    ''' line inserts, RtnQty update, commit, then printing and form reset. Every validation exit
    ''' happens before BeginTransaction, so a rejected save writes nothing.
    ''' </summary>
    Sub insertproc()

        Dim Bckdt As String
        Dim J, UBound As Integer
        Dim Cd As String

        Dim itm, Entdt As String
        Dim directIcCode, insertSql, passType As String
        Dim pkingqty1 As Integer = 0
        Dim Party As String

        ' The transaction started later needs an open connection, and ConCommit may already be
        ' open from an earlier save, so it is opened only when closed.
        If ConCommit.State = ConnectionState.Closed Then
            ConCommit.Open()
        End If

        ' A row with IsEditDel 'C' and the same series, number and current branch blocks the save.
        cmd = New SqlCommand("select series,GPNo from TrnGPR where IsEditDel='C' and Series=@Series and GPNo=@GPNo AND branchno='" & branchno & "'", cn)
        cmd.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
        cmd.Parameters.AddWithValue("@GPNo", txtgetpassno.Text)
        ' Closing before opening avoids the exception SqlConnection raises when Open is called on
        ' a connection that is already open.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read = True Then
            ' Column 1 is read with GetInt64, so GPNo must come back as a bigint for this message
            ' to be built.
            MsgBox("GPR No. " & dr.GetInt64(1).ToString & " Of " & dr.GetString(0).ToString & " Is Already Exits", , MsgTitle)
            cn.Close()
            txtgetpassno.Focus()
            Exit Sub
        End If
        cn.Close()

        ' The combo text is upper-cased before comparing: "DIRECT" gives D, "ISSUE" gives IS, and
        ' anything else, including Inspection Clearance, gives IC.
        If cmbdirectic.Text.ToUpper = "DIRECT" Then
            directIcCode = "D"
        ElseIf cmbdirectic.Text.ToUpper = "ISSUE" Then
            directIcCode = "IS"
        Else
            directIcCode = "IC"
        End If

        If cmbdirectic.Text.ToUpper = "ISSUE" Then
            ' An Issue source needs both the issue series and the issue number; either one empty
            ' stops the save.
            If Gridtxtissseries.TextBox1.Text = "" Or Gridtxtissno.TextBox1.Text = "" Then
                MsgBox("Please Enter The Issue Series", vbInformation, MsgTitle)
                Gridtxtissseries.TextBox1.Focus()
                Exit Sub
            End If
        End If

        If cmbdirectic.Text.ToUpper = "INSPECTION CLEARANCE" Then
            ' A Returnable inspection clearance needs no clearance reference, which matches its
            ' header insert below that omits ICSeries and ICNo.
            If cmbgatepass.Text = "Returnable" Then
            Else
                If gridtxtclearanceseries.TextBox1.Text = "" Or gridtxtclearanceno.TextBox1.Text = "" Then
                    MsgBox("Please Enter The Clearance Series", vbInformation, MsgTitle)
                    gridtxtclearanceseries.TextBox1.Focus()
                    Exit Sub
                End If
            End If

        End If

        ' Party stays empty when no ledger matches the entered name, and that empty text is then
        ' written as CdPartyNm.
        Party = ""
        Cd = ""
        cmd = New SqlCommand("select CdLed from MstLedger where LedNme=@LedNme", cn)
        cmd.Parameters.AddWithValue("@LedNme", gridtxtpartyname.TextBox1.Text)
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read = True Then
            ' A DBNull converts to an empty string, so it passes the single-space test and is
            ' caught by IsDBNull instead. A real code is read as Int64 and kept as text, so 1205
            ' becomes "1205".
            If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                Party = dr.GetInt64(0)
            Else
                Party = ""
            End If
        End If
        cn.Close()

        Entdt = VB6.Format(ServerDateTime, "dd-mmm-yyyy hh:mm:ss")

        ' The masked date text is reformatted with an abbreviated month name and sent as the @GPDt
        ' string, so SQL Server parses it from text.
        Bckdt = VB6.Format(msktextbox.Text, "dd/mmm/yyyy")

        ' cmb "R" gives PndStatus YES and ClrStus01 N, and any other value, including "N", gives
        ' NO and Y. PndStatus goes into each line's PndStus, and ClrStus01 goes into the header's
        ' ClrStus.
        If cmb = "R" Then
            PndStatus = "YES"
        Else
            PndStatus = "NO"
        End If
        If cmb = "R" Then
            ClrStus01 = "N"
        Else
            ClrStus01 = "Y"
        End If

        itm = ""
        insertSql = ""
        passType = ""

        ' The upper-cased source picks the header insert. If it matches none of the three texts,
        ' insertSql stays empty.
        itm = cmbdirectic.Text.ToUpper.ToString
        passType = cmbgatepass.Text

        ' The transaction starts only after every check and lookup has passed. CmdCommit needs
        ' both this transaction and ConCommit as its connection before each ExecuteNonQuery.
        Trans = ConCommit.BeginTransaction
        CmdCommit.Transaction = Trans

        If itm = "DIRECT" Then
            ' The Direct header has no issue or clearance columns. IsEditDel is fixed at 'C', and
            ' GPTyp, party, user, host, branch, source code and clearance flag are placed into the
            ' text directly; the rest come from parameters.
            insertSql = "insert into TrnGPR(EntNo,Series,GPNo,GPDt,GPTyp,CdPartyNm,VehicleNo,Purpose,Remrks,CdUser,Host,IsEditDel,Branchno,DirectIC,ClrStus) values(@EntNo,@Series,@GPNo,@GPDt,'" & cmb & "','" & Party.ToString & "',@VehicleNo,@Purpose,@Remrks,'" & Convert.ToString(UserCode) & "','" & Convert.ToString(host1) & "','C','" & branchno.ToString & "','" & directIcCode & "','" & ClrStus01 & "')"

        ElseIf itm = "ISSUE" Then
            ' The Issue header adds ISSSeries and ISSNo, taken from the issue lookup boxes.
            insertSql = "insert into TrnGPR(EntNo,Series,GPNo,GPDt,GPTyp,CdPartyNm,VehicleNo,Purpose,Remrks,CdUser,Host,IsEditDel,Branchno,DirectIC,ISSSeries,ISSNo,ClrStus) " & _
            "values(@EntNo,@Series,@GPNo, " & _
            "@GPDt,'" & cmb & "','" & Party.ToString & "',@VehicleNo, " & _
            "@Purpose,@Remrks,'" & Convert.ToString(UserCode) & "', " & _
            "'" & Convert.ToString(host1) & "','C','" & branchno.ToString & "', " & _
            "'" & directIcCode & "',@ISSSeries,@ISSNo,'" & ClrStus01 & "')"


        ElseIf itm = "INSPECTION CLEARANCE" Then
            If passType = "Returnable" Then
                insertSql = "insert into TrnGPR(EntNo,Series,GPNo,GPDt,GPTyp,CdPartyNm,VehicleNo,Purpose,Remrks,CdUser,Host,IsEditDel,Branchno,DirectIC,ClrStus) values(@EntNo,@Series,@GPNo,@GPDt,'" & cmb & "','" & Party.ToString & "',@VehicleNo,@Purpose,@Remrks,'" & Convert.ToString(UserCode) & "','" & Convert.ToString(host1) & "','C','" & branchno.ToString & "','" & directIcCode & "','" & ClrStus01 & "')"

            Else
                ' Any clearance pass whose type text is not "Returnable" adds ICSeries and ICNo.
                insertSql = "insert into TrnGPR(EntNo,Series,GPNo,GPDt,GPTyp,CdPartyNm,VehicleNo,Purpose,Remrks,CdUser,Host,IsEditDel,Branchno,ICSeries,ICNo,DirectIC,ClrStus) values(@EntNo,@Series,@GPNo,@GPDt,'" & cmb & "','" & Party.ToString & "',@VehicleNo,@Purpose,@Remrks,'" & Convert.ToString(UserCode) & "','" & Convert.ToString(host1) & "','C','" & branchno.ToString & "',@ICSeries,@ICNo,'" & directIcCode & "','" & ClrStus01 & "')"
            End If

        End If
        CmdCommit.CommandText = insertSql
        ' CmdCommit is shared, so old parameters are cleared first. All eleven are then added
        ' whatever insert was chosen, so one parameter set serves all four texts; those the text
        ' does not name go unused.
        CmdCommit.Parameters.Clear()
        CmdCommit.Parameters.AddWithValue("@EntNo", txtgatecode.Text)
        CmdCommit.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
        CmdCommit.Parameters.AddWithValue("@GPNo", txtgetpassno.Text)
        CmdCommit.Parameters.AddWithValue("@GPDt", Bckdt)
        CmdCommit.Parameters.AddWithValue("@VehicleNo", txtvehicleno.Text)
        CmdCommit.Parameters.AddWithValue("@Purpose", txtpurpose.Text)
        CmdCommit.Parameters.AddWithValue("@Remrks", txtremarks.Text)
        CmdCommit.Parameters.AddWithValue("@ISSSeries", Gridtxtissseries.TextBox1.Text)
        CmdCommit.Parameters.AddWithValue("@ISSNo", Gridtxtissno.TextBox1.Text)
        CmdCommit.Parameters.AddWithValue("@ICSeries", gridtxtclearanceseries.TextBox1.Text)
        CmdCommit.Parameters.AddWithValue("@ICNo", gridtxtclearanceno.TextBox1.Text)
        CmdCommit.Connection = ConCommit
        ins = CmdCommit.ExecuteNonQuery()
        ' Rows minus 2 is the number of line rows read. J starts at 1, so row 0 is never read. For
        ' example, Rows = 5 gives UBound 3 and inserts rows 1, 2 and 3. With 2 rows or fewer the
        ' loop is skipped and only the header is saved.
        UBound = MSF.Rows
        UBound = UBound - 2

        J = 1
        Do While UBound > 0
            ' Column 4 holds either an item number or an item code. Returnable with Issue uses it
            ' as is, and Returnable otherwise looks it up by ItemNo. Non Returnable looks it up by
            ' ItemNo for Direct or by CdItem for Issue, and otherwise uses it as is.
            If cmbgatepass.Text = "Returnable" Then
                If cmbdirectic.Text.ToUpper = "ISSUE" Then
                    Cd = MSF.TextMatrix(J, 4)
                Else
                    ' Read Uncommitted lets this lookup on cn read without waiting for shared
                    ' locks held by other sessions.
                    cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select CdItem from MstItm where ItemNo=@ItemNo", cn)
                    cmd.Parameters.AddWithValue("@ItemNo", MSF.TextMatrix(J, 4))
                    cn.Open()
                    dr = cmd.ExecuteReader
                    ' When no item row is found, Cd is not reassigned, so it keeps the previous
                    ' row's code, or the empty start value on the first row.
                    If dr.Read = True Then
                        If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                            Cd = dr.GetInt64(0)
                        Else
                            Cd = ""
                        End If
                    End If
                    cn.Close()
                End If
            Else
                If cmbdirectic.Text.ToUpper = "DIRECT" Then
                    cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select CdItem from MstItm where ItemNo=@ItemNo", cn)
                    cmd.Parameters.AddWithValue("@ItemNo", MSF.TextMatrix(J, 4))
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read = True Then
                        If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                            Cd = dr.GetInt64(0)
                        Else
                            Cd = ""
                        End If
                    End If
                    cn.Close()
                ElseIf cmbdirectic.Text.ToUpper = "ISSUE" Then
                    ' This lookup matches on CdItem itself, so when the item exists it returns the
                    ' same code that was looked up.
                    cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select CdItem from MstItm where CdItem=@CdItem", cn)
                    cmd.Parameters.AddWithValue("@CdItem", MSF.TextMatrix(J, 4))
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read = True Then
                        If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                            Cd = dr.GetInt64(0)
                        Else
                            Cd = ""
                        End If
                    End If
                    cn.Close()
                Else
                    Cd = MSF.TextMatrix(J, 4)
                End If
            End If

            ' Every line row takes the header's EntNo. PndStus is the YES/NO flag derived from
            ' cmb, and MinStus is always 0 from pkingqty1. Unit comes from grid column 8 and Qty
            ' from column 10.
            CmdCommit.CommandText = "Insert into TrnGPRL(EntNo,CdItem,Unit,Qty,PndStus,MinStus) " & _
                   "values(@EntNo,@CdItem,@Unit,@Qty,'" & PndStatus & "','" & pkingqty1 & "')"
            CmdCommit.Parameters.Clear()
            CmdCommit.Parameters.AddWithValue("@EntNo", txtgatecode.Text)
            CmdCommit.Parameters.AddWithValue("@CdItem", Cd.ToString)
            CmdCommit.Parameters.AddWithValue("@Unit", MSF.TextMatrix(J, 8))
            CmdCommit.Parameters.AddWithValue("@Qty", MSF.TextMatrix(J, 10))
            CmdCommit.Connection = ConCommit
            ins = CmdCommit.ExecuteNonQuery()
            ' UBound counts the rows left while J walks forward one row per pass.
            UBound = UBound - 1
            J = J + 1
        Loop
        CmdCommit.Parameters.Clear()
        ' This sets RtnQty to 0.0 on every TrnGPRL row where it is null, not only on this entry's
        ' rows, and it runs inside the same transaction before the commit.
        CmdCommit.CommandText = "update trngprl set RtnQty='0.0' where RtnQty is null"
        CmdCommit.Connection = ConCommit
        CmdCommit.ExecuteNonQuery()
        Trans.Commit()
        ' ins holds the row count of the last insert, so the success message and printing
        ' depend on that insert saving a row.
        If ins > 0 Then
            MsgBox("Data Is Inserted Sucessfully", , MsgTitle)
            ' cmbprint "1" gives the HTML preview, "2" calls printpreview(1) and "4" calls
            ' printpreview(0); any other value prints nothing. clear, codegenerate and fillseries
            ' then reset the form. An exception from any of these only shows a message, because
            ' the data is already committed.
            Try

                If chksaveprint.Checked = True Then

                    If cmbprint.Text = "1" Then 'SIMPLE PRINT
                        PrintPreviewHtml(0)
                    ElseIf cmbprint.Text = "2" Then 'PRE PRINT
                        printpreview(1)
                    ElseIf cmbprint.Text = "4" Then 'GST PRINT
                        printpreview(0)
                    End If
                End If

                clear()
                codegenerate()
                fillseries()

            Catch ex As Exception
                MsgBox("Error While Generating Document" & Chr(13) & ex.ToString)

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Switching the type rebuilds the series lookup, the item lookups and the reference-field
    ''' visibility, and sets cmb for insertproc. Returnable always hides the clearance fields and
    ''' shows the issue fields only for Issue.
    ''' </summary>
    Private Sub cmbgatepass_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbgatepass.SelectedIndexChanged
        If cmbgatepass.Text = "Returnable" Then
            fillseries()


            gridtxtseries.fieldnm = "Series"
            gridtxtseries.TabNm = "TrnGPR"
            ' Returnable series are the distinct series already saved with gptyp 'R' in the
            ' current branch.
            gridtxtseries.DbQuery = "select Distinct Series from TrnGPR where gptyp='R' and branchno='" & branchno & "' order by Series"
            gridtxtseries.CheckValue = True

            If cmbdirectic.Text.ToUpper = "DIRECT" Then

                lblclearanceseries.Visible = False
                gridtxtclearanceseries.Visible = False
                lblclearanceno.Visible = False
                gridtxtclearanceno.Visible = False
                lblissseries.Visible = False
                Gridtxtissseries.Visible = False
                lblissno.Visible = False
                Gridtxtissno.Visible = False


            ElseIf cmbdirectic.Text.ToUpper = "ISSUE" Then
                lblissseries.Visible = True
                Gridtxtissseries.Visible = True
                lblissno.Visible = True
                Gridtxtissno.Visible = True

                lblclearanceseries.Visible = False
                gridtxtclearanceseries.Visible = False
                lblclearanceno.Visible = False
                gridtxtclearanceno.Visible = False

            ElseIf cmbdirectic.Text.ToUpper = "INSPECTION CLEARANCE" Then
                If cmbdirectic.Text.ToUpper = "INSPECTION CLEARANCE" Then
                    lblclearanceseries.Visible = False
                    gridtxtclearanceseries.Visible = False
                    lblclearanceno.Visible = False
                    gridtxtclearanceno.Visible = False
                    lblissseries.Visible = False
                    Gridtxtissseries.Visible = False
                    lblissno.Visible = False
                    Gridtxtissno.Visible = False
                End If

            End If

            ' insertproc reads "R" to set GPTyp, PndStatus YES and ClrStus01 N.
            cmb = "R"


            gridtxtitemcode.TabNm = "MstItm"
            gridtxtitemcode.fieldnm = "ItemNo"
            ' Returnable items are limited to active, approved 'ITM' items whose purchase unit and
            ' unit match a MstGen row of type UNIT.
            gridtxtitemcode.DbQuery = "SELECT dbo.MstItm.ItemNo FROM dbo.MstItm INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID AND dbo.MstItm.Unit = dbo.MstGen.Name WHERE mstitm.ChkActInact=0 and MstItm.Approve='1' and MstItm.Approve='1' and dbo.MstItm.Data = 'ITM' AND dbo.MstGen.MstName = 'UNIT' ORDER BY dbo.MstItm.ItemNo"
            gridtxtitemname.TabNm = "MstItm"
            gridtxtitemname.fieldnm = "ItemNmE"
            gridtxtitemname.DbQuery = "SELECT dbo.MstItm.ItemNmE FROM dbo.MstItm INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID AND dbo.MstItm.Unit = dbo.MstGen.Name WHERE mstitm.ChkActInact=0 and MstItm.Approve='1' and dbo.MstItm.Data = 'ITM' AND dbo.MstGen.MstName = 'UNIT' ORDER BY dbo.MstItm.ItemNmE"


        ElseIf cmbgatepass.Text = "Non Returnable" Then

            fillseries()


            ' Non Returnable series come from the mstproperty row for the NR gate pass series.
            gridtxtseries.DbQuery = "select provalt from mstproperty where proform='series' and pronm='NRGetPass_Series'"
            gridtxtseries.fieldnm = "provalt"
            gridtxtseries.TabNm = "mstproperty"
            gridtxtseries.CheckValue = True

            ' For Direct in Non Returnable, only the clearance fields are hidden, so the issue
            ' fields keep whatever visibility they had before.
            If cmbdirectic.Text.ToUpper = "DIRECT" Then
                lblclearanceseries.Visible = False
                gridtxtclearanceseries.Visible = False
                lblclearanceno.Visible = False
                gridtxtclearanceno.Visible = False
            ElseIf cmbdirectic.Text.ToUpper = "ISSUE" Then
                If cmbdirectic.Text.ToUpper = "ISSUE" Then
                    lblissseries.Visible = True
                    Gridtxtissseries.Visible = True
                    lblissno.Visible = True
                    Gridtxtissno.Visible = True
                    lblclearanceseries.Visible = False
                    gridtxtclearanceseries.Visible = False
                    lblclearanceno.Visible = False
                    gridtxtclearanceno.Visible = False
                Else
                    lblissseries.Visible = False
                    Gridtxtissseries.Visible = False
                    lblissno.Visible = False
                    Gridtxtissno.Visible = False
                    lblclearanceseries.Visible = False
                    gridtxtclearanceseries.Visible = False
                    lblclearanceno.Visible = False
                    gridtxtclearanceno.Visible = False
                End If
            ElseIf cmbdirectic.Text.ToUpper = "INSPECTION CLEARANCE" Then
                If cmbdirectic.Text.ToUpper = "INSPECTION CLEARANCE" Then
                    lblclearanceseries.Visible = True
                    gridtxtclearanceseries.Visible = True
                    lblclearanceno.Visible = True
                    gridtxtclearanceno.Visible = True
                Else
                    lblclearanceseries.Visible = False
                    gridtxtclearanceseries.Visible = False
                    lblclearanceno.Visible = False
                    gridtxtclearanceno.Visible = False
                End If

            End If

            ' insertproc reads "N" to set GPTyp, PndStatus NO and ClrStus01 Y.
            cmb = "N"
            gridtxtitemcode.TabNm = "MstItm"
            gridtxtitemcode.fieldnm = "ItemNo"
            ' Non Returnable item lookups drop the MstGen unit join and filter only on active and
            ' approved items.
            gridtxtitemcode.DbQuery = "SELECT dbo.MstItm.ItemNo FROM dbo.MstItm where mstitm.ChkActInact=0 and MstItm.Approve='1' ORDER BY dbo.MstItm.ItemNo"
            gridtxtitemname.TabNm = "MstItm"
            gridtxtitemname.fieldnm = "ItemNmE"
            gridtxtitemname.DbQuery = "SELECT dbo.MstItm.ItemNmE FROM dbo.MstItm where mstitm.ChkActInact=0 and MstItm.Approve='1' ORDER BY dbo.MstItm.ItemNmE"

        End If
    End Sub

    ''' <summary>
    ''' The find button runs the form's searching routine.
    ''' </summary>
    Private Sub btnfind1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind1.Click
        searching()

    End Sub

End Class
End Namespace
