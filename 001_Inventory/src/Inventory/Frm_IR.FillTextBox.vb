' Loads one saved intimation, identified by its entry number, into the form for editing. It locks
' the key fields and then fills the header boxes from the first row of up to three header queries,
' tried in turn until one returns a row. The first two find the department through different
' joins, and the third returns no department. If all three come back empty, every header box is
' cleared. The item grid is then rebuilt from the line rows of the linked MIN, and the caption is
' set to show who last saved the record, when, and from which host. Every query reuses the
' form-level cn, cmd, dr and sql, so each reader must be closed through cn.Close() before the next
' command is opened.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_IR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the whole form for the intimation whose EntNo equals no. When no row matches, the
    ''' header boxes end up empty and the grid keeps only its empty row, and the method raises no
    ''' error of its own. Every read uses typed getters such as GetInt64, GetString, GetDateTime and
    ''' GetDouble. These do not convert between types, so a column whose database type differs from
    ''' the getter throws InvalidCastException.
    ''' </summary>
    Public Sub filltextbox(ByVal no As Integer)
        ' Stored in the form field first because every query below builds its WHERE clause from
        ' intimationcd rather than from the parameter.
        intimationcd = no
        ' The series, IR number, IR date and MIN number identify the record being edited, so they
        ' stay read-only while it is loaded.
        gridtxtseries.TextBox1.Enabled = False

        txtirno.Enabled = False
        mtbirdate.Enabled = False
        gridtxtminno.TextBox1.Enabled = False
       
        lblmode.Text = "EDIT MODE"
        lbltitle.Text = "Intimation"
        Panel3.Visible = False

        ' Printing is only meaningful once a saved record is shown, so it is enabled here.
        btnprint1.Enabled = True

        ' First header attempt. It reaches the department through TrnMINL, then TrnPOL1, then
        ' TrnIndent.CdDept. MstGen holds several kinds of master rows, which is why MstName =
        ' 'DEPARTMENT' is needed. DISTINCT collapses the repeats caused by joining every MIN line,
        ' but lines from different departments still give several rows, and only the first is
        ' read.
        sql = "SELECT DISTINCT  TrnIntimation.EntNo AS EntNo, TrnIntimation.IRSeries AS IRSeries, TrnIntimation.CdIRNo AS IRNo, TrnIntimation.IRDate AS IRDate, " &
            " TrnIntimation.Minseries AS Minseries, TrnIntimation.MinNo AS MinNo, TrnMIN.MINDt AS MINDt, TrnMIN.MINType AS MINType, " &
            " MstGen.Name AS DeptName, MstEmp.empnm AS ReceivedBy, MstLedger.LedNmE AS SupplierName, TrnMIN.BillNo AS BillNo, TrnMIN.BillDt AS BillDt, " &
            " TrnMIN.ChlnNo AS ChlnNo, TrnMIN.ChlnDt AS ChlnDt, TrnMIN.Remks AS Remks, TrnIntimation.IRRemks AS IRRemks, " &
            " MstEmp_1.empnm AS IntimationBy FROM TrnIntimation INNER JOIN " &
            " TrnMIN ON TrnIntimation.MINEntno = TrnMIN.EntNo INNER JOIN " &
            " MstEmp ON TrnMIN.CdReceivedBy = MstEmp.empid INNER JOIN " &
            " MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed INNER JOIN " &
            " MstEmp MstEmp_1 ON TrnIntimation.IRBy = MstEmp_1.empid INNER JOIN " &
            " TrnMINL ON TrnMIN.EntNo = TrnMINL.EntNo INNER JOIN " &
            " TrnPOL1 ON TrnMINL.POEntNo = TrnPOL1.EntNo INNER JOIN " &
            " TrnIndent ON TrnPOL1.IndentEntno = TrnIndent.EntNo INNER JOIN " &
            " MstGen ON TrnIndent.CdDept = MstGen.MstID " &
            " WHERE TrnIntimation.EntNo = '" & intimationcd.ToString & "' AND MstGen.MstName = 'DEPARTMENT'"

        cmd = New SqlCommand(sql, cn)
        ' Closing before Open means Open never meets a connection that is already open, whatever
        ' state earlier code left cn in.
        cn.Close()

        cn.Open()
        dr = cmd.ExecuteReader

        ' Only one row is consumed. When there is none, control falls through to the second query
        ' instead of clearing the form.
        If (dr.Read = True) Then
            ' The trimmed text is compared with a single space, which a trimmed string can never
            ' equal. So only a NULL column takes the Else branch, and an empty or blank string is
            ' written as it is. The same test guards every column below.
            If Trim(Convert.ToString(dr.GetValue(0))) <> " " And dr.IsDBNull(0) = False Then
                ' The Long is converted implicitly to text for the box. The column must be bigint,
                ' or GetInt64 throws.
                txtentno.Text = dr.GetInt64(0)

            Else
                txtentno.Text = ""
            End If

            If Trim(Convert.ToString(dr.GetValue(1))) <> " " And dr.IsDBNull(1) = False Then
                gridtxtseries.TextBox1.Text = dr.GetString(1)
                ' gridvis is called only when a value was actually set. The empty branch just
                ' clears the text.
                gridtxtseries.gridvis()

            Else
                gridtxtseries.TextBox1.Text = ""
            End If

            If Trim(Convert.ToString(dr.GetValue(2))) <> " " And dr.IsDBNull(2) = False Then
                txtirno.Text = dr.GetInt64(2)

            Else
                txtirno.Text = ""
            End If

            If Trim(Convert.ToString(dr.GetValue(3))) <> " " And dr.IsDBNull(3) = False Then
                ' VB6.Format treats mm as the month here because it does not follow an hour token.
                ' The result is a two-digit day, a two-digit month and a four-digit year,
                ' separated by slashes, with the time part dropped by .Date.
                mtbirdate.Text = VB6.Format((dr.GetDateTime(3)).Date, "dd/mm/yyyy")

            Else
                mtbirdate.Text = ""
            End If

            Dim minseries As String
            Dim minno As String

            If Trim(Convert.ToString(dr.GetValue(4))) <> " " And dr.IsDBNull(4) = False Then
                minseries = dr.GetString(4)

            Else
                minseries = ""
            End If

            ' The Long becomes its plain decimal text, for example 12 becomes "12". A NULL number
            ' leaves "" so the box shows the series followed by a bare hyphen.
            If Trim(Convert.ToString(dr.GetValue(5))) <> " " And dr.IsDBNull(5) = False Then
                minno = dr.GetInt64(5)

            Else
                minno = ""
            End If

            ' Shown as series, a hyphen, then the number. The number is already text with no
            ' leading space, and LTrim keeps it that way. For example, series "A" with number 12
            ' gives "A-12" rather than "A- 12".
            gridtxtminno.TextBox1.Text = minseries & "-" & LTrim(minno)
            gridtxtminno.gridvis()

            If Trim(Convert.ToString(dr.GetValue(6))) <> " " And dr.IsDBNull(6) = False Then
                txtmindate.Text = VB6.Format((dr.GetDateTime(6)).Date, "dd/mm/yyyy")

            Else
                txtmindate.Text = ""
            End If

            ' MINType is a one-letter code mapped to a display name. A non-null code other than P,
            ' D or G matches no branch, so txttype keeps whatever text it already had.
            If Trim(Convert.ToString(dr.GetValue(7))) <> " " And dr.IsDBNull(7) = False Then
                If dr.GetString(7) = "P" Then

                    txttype.Text = "Purchase Order"


                ElseIf dr.GetString(7) = "D" Then

                    txttype.Text = "Direct"


                ElseIf dr.GetString(7) = "G" Then

                    txttype.Text = "GatePass Return"


                End If
            Else
                txttype.Text = ""
            End If

            ' In this query DeptName is the MstGen name found through the indent's CdDept.
            If Trim(Convert.ToString(dr.GetValue(8))) <> " " And dr.IsDBNull(8) = False Then
                txtdept.Text = dr.GetString(8)

            Else
                txtdept.Text = ""
            End If

            If Trim(Convert.ToString(dr.GetValue(9))) <> " " And dr.IsDBNull(9) = False Then
                txtreceiveby.Text = dr.GetString(9)

            Else
                txtreceiveby.Text = ""
            End If

            If Trim(Convert.ToString(dr.GetValue(10))) <> " " And dr.IsDBNull(10) = False Then
                txtparty.Text = dr.GetString(10)

            Else
                txtparty.Text = ""
            End If

            If Trim(Convert.ToString(dr.GetValue(11))) <> " " And dr.IsDBNull(11) = False Then
                txtbillno.Text = dr.GetString(11)

            Else
                txtbillno.Text = ""
            End If

            If Trim(Convert.ToString(dr.GetValue(12))) <> " " And dr.IsDBNull(12) = False Then
                txtbilldate.Text = VB6.Format((dr.GetDateTime(12)).Date, "dd/mm/yyyy")

            Else
                txtbilldate.Text = ""
            End If

            If Trim(Convert.ToString(dr.GetValue(13))) <> " " And dr.IsDBNull(13) = False Then
                txtchlnno.Text = dr.GetString(13)

            Else
                txtchlnno.Text = ""
            End If

            If Trim(Convert.ToString(dr.GetValue(14))) <> " " And dr.IsDBNull(14) = False Then
                txtchlndate.Text = VB6.Format((dr.GetDateTime(14).Date), "dd/mm/yyyy")

            Else
                txtchlndate.Text = ""
            End If

            If Trim(Convert.ToString(dr.GetValue(15))) <> " " And dr.IsDBNull(15) = False Then
                txtrmks.Text = dr.GetString(15)

            Else
                txtrmks.Text = ""
            End If

            If Trim(Convert.ToString(dr.GetValue(16))) <> " " And dr.IsDBNull(16) = False Then
                txtremark.Text = dr.GetString(16)

            Else
                txtremark.Text = ""
            End If

            If Trim(Convert.ToString(dr.GetValue(17))) <> " " And dr.IsDBNull(17) = False Then
                gridtxtintimation.TextBox1.Text = dr.GetString(17)
                gridtxtintimation.gridvis()

            Else
                gridtxtintimation.TextBox1.Text = ""
            End If

        Else
            ' Second header attempt, reached only when the indent path returns no row. It has the
            ' same eighteen columns in the same order, so the filling code is identical. The
            ' department here comes from TrnPOL.DepId, joined through TrnPOL instead of TrnPOL1
            ' and TrnIndent.
            sql = "SELECT DISTINCT  TrnIntimation.EntNo AS EntNo, TrnIntimation.IRSeries AS IRSeries, TrnIntimation.CdIRNo AS IRNo, TrnIntimation.IRDate AS IRDate, " &
            " TrnIntimation.Minseries AS Minseries, TrnIntimation.MinNo AS MinNo, TrnMIN.MINDt AS MINDt, TrnMIN.MINType AS MINType, " &
            " MstGen.Name AS DeptName, MstEmp.empnm AS ReceivedBy, MstLedger.LedNmE AS SupplierName, TrnMIN.BillNo AS BillNo, TrnMIN.BillDt AS BillDt, " &
            " TrnMIN.ChlnNo AS ChlnNo, TrnMIN.ChlnDt AS ChlnDt, TrnMIN.Remks AS Remks, TrnIntimation.IRRemks AS IRRemks, " &
            " MstEmp_1.empnm AS IntimationBy FROM TrnIntimation INNER JOIN " &
            " TrnMIN ON TrnIntimation.MINEntno = TrnMIN.EntNo INNER JOIN " &
            " MstEmp ON TrnMIN.CdReceivedBy = MstEmp.empid INNER JOIN " &
            " MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed INNER JOIN " &
            " MstEmp MstEmp_1 ON TrnIntimation.IRBy = MstEmp_1.empid INNER JOIN " &
            " TrnMINL ON TrnMIN.EntNo = TrnMINL.EntNo INNER JOIN " &
            " TrnPOL ON TrnMINL.POEntNo = TrnPOL.EntNo INNER JOIN " &
            " MstGen ON TrnPOL.DepId = MstGen.MstID " &
            " WHERE TrnIntimation.EntNo = '" & intimationcd.ToString & "' AND MstGen.MstName = 'DEPARTMENT'"

            cmd = New SqlCommand(sql, cn)
            ' The reader from the first query is still open on cn. Closing the connection also
            ' closes that reader and frees the connection for the next ExecuteReader.
            cn.Close()


            cn.Open()
            dr = cmd.ExecuteReader

            ' Column indexes 0 to 17 follow the SELECT order. Reordering or inserting a column in
            ' the SQL would shift every GetValue and Get call in this block.
            If (dr.Read = True) Then
                If Trim(Convert.ToString(dr.GetValue(0))) <> " " And dr.IsDBNull(0) = False Then
                    txtentno.Text = dr.GetInt64(0)

                Else
                    txtentno.Text = ""
                End If

                If Trim(Convert.ToString(dr.GetValue(1))) <> " " And dr.IsDBNull(1) = False Then
                    gridtxtseries.TextBox1.Text = dr.GetString(1)
                    gridtxtseries.gridvis()
                Else
                    gridtxtseries.TextBox1.Text = ""
                End If

                If Trim(Convert.ToString(dr.GetValue(2))) <> " " And dr.IsDBNull(2) = False Then
                    txtirno.Text = dr.GetInt64(2)

                Else
                    txtirno.Text = ""
                End If

                If Trim(Convert.ToString(dr.GetValue(3))) <> " " And dr.IsDBNull(3) = False Then
                    mtbirdate.Text = VB6.Format((dr.GetDateTime(3)).Date, "dd/mm/yyyy")

                Else
                    mtbirdate.Text = ""
                End If

                Dim minseries As String
                Dim minno As String

                If Trim(Convert.ToString(dr.GetValue(4))) <> " " And dr.IsDBNull(4) = False Then
                    minseries = dr.GetString(4)

                Else
                    minseries = ""
                End If

                If Trim(Convert.ToString(dr.GetValue(5))) <> " " And dr.IsDBNull(5) = False Then
                    minno = dr.GetInt64(5)

                Else
                    minno = ""
                End If

                gridtxtminno.TextBox1.Text = minseries & "-" & LTrim(minno)
                gridtxtminno.gridvis()

                If Trim(Convert.ToString(dr.GetValue(6))) <> " " And dr.IsDBNull(6) = False Then
                    txtmindate.Text = VB6.Format((dr.GetDateTime(6)).Date, "dd/mm/yyyy")

                Else
                    txtmindate.Text = ""
                End If

                If Trim(Convert.ToString(dr.GetValue(7))) <> " " And dr.IsDBNull(7) = False Then
                    If dr.GetString(7) = "P" Then

                        txttype.Text = "Purchase Order"


                    ElseIf dr.GetString(7) = "D" Then

                        txttype.Text = "Direct"


                    ElseIf dr.GetString(7) = "G" Then

                        txttype.Text = "GatePass Return"


                    End If
                Else
                    txttype.Text = ""
                End If

                If Trim(Convert.ToString(dr.GetValue(8))) <> " " And dr.IsDBNull(8) = False Then
                    txtdept.Text = dr.GetString(8)

                Else
                    txtdept.Text = ""
                End If

                If Trim(Convert.ToString(dr.GetValue(9))) <> " " And dr.IsDBNull(9) = False Then
                    txtreceiveby.Text = dr.GetString(9)

                Else
                    txtreceiveby.Text = ""
                End If

                If Trim(Convert.ToString(dr.GetValue(10))) <> " " And dr.IsDBNull(10) = False Then
                    txtparty.Text = dr.GetString(10)

                Else
                    txtparty.Text = ""
                End If

                If Trim(Convert.ToString(dr.GetValue(11))) <> " " And dr.IsDBNull(11) = False Then
                    txtbillno.Text = dr.GetString(11)

                Else
                    txtbillno.Text = ""
                End If

                If Trim(Convert.ToString(dr.GetValue(12))) <> " " And dr.IsDBNull(12) = False Then
                    txtbilldate.Text = VB6.Format((dr.GetDateTime(12)).Date, "dd/mm/yyyy")

                Else
                    txtbilldate.Text = ""
                End If

                If Trim(Convert.ToString(dr.GetValue(13))) <> " " And dr.IsDBNull(13) = False Then
                    txtchlnno.Text = dr.GetString(13)

                Else
                    txtchlnno.Text = ""
                End If

                If Trim(Convert.ToString(dr.GetValue(14))) <> " " And dr.IsDBNull(14) = False Then
                    txtchlndate.Text = VB6.Format((dr.GetDateTime(14)).Date, "dd/mm/yyyy")

                Else
                    txtchlndate.Text = ""
                End If

                If Trim(Convert.ToString(dr.GetValue(15))) <> " " And dr.IsDBNull(15) = False Then
                    txtrmks.Text = dr.GetString(15)

                Else
                    txtrmks.Text = ""
                End If

                If Trim(Convert.ToString(dr.GetValue(16))) <> " " And dr.IsDBNull(16) = False Then
                    txtremark.Text = dr.GetString(16)

                Else
                    txtremark.Text = ""
                End If

                If Trim(Convert.ToString(dr.GetValue(17))) <> " " And dr.IsDBNull(17) = False Then
                    gridtxtintimation.TextBox1.Text = dr.GetString(17)
                    gridtxtintimation.gridvis()

                Else
                    gridtxtintimation.TextBox1.Text = ""
                End If
            Else


                ' Third fallback, used when neither department path finds a row. It has no
                ' department join, so DeptName comes back as a single-space literal and the
                ' department box shows a space rather than a name. Unlike the two queries above,
                ' it also requires TrnMIN.ISEDITDEL = 'C'. If this query returns no row too, every
                ' header field is cleared.
                sql = "SELECT DISTINCT  TrnIntimation.EntNo AS EntNo, TrnIntimation.IRSeries AS IRSeries, TrnIntimation.CdIRNo AS IRNo, TrnIntimation.IRDate AS IRDate, " &
            " TrnIntimation.Minseries AS Minseries, TrnIntimation.MinNo AS MinNo, TrnMIN.MINDt AS MINDt, TrnMIN.MINType AS MINType, " &
            " ' ' AS DeptName, MstEmp.empnm AS ReceivedBy, MstLedger.LedNmE AS SupplierName, TrnMIN.BillNo AS BillNo, TrnMIN.BillDt AS BillDt, " &
            " TrnMIN.ChlnNo AS ChlnNo, TrnMIN.ChlnDt AS ChlnDt, TrnMIN.Remks AS Remks, TrnIntimation.IRRemks AS IRRemks, " &
            " MstEmp_1.empnm AS IntimationBy FROM         TrnMINL INNER JOIN " &
                      " TrnIntimation INNER JOIN " &
                      " TrnMIN ON TrnIntimation.MINEntno = TrnMIN.EntNo INNER JOIN " &
                      " MstEmp ON TrnMIN.CdReceivedBy = MstEmp.empid INNER JOIN " &
                      " MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed INNER JOIN " &
                      " MstEmp AS MstEmp_1 ON TrnIntimation.IRBy = MstEmp_1.empid ON " &
                      " TrnMINL.EntNo = TrnMIN.EntNo " &
            " WHERE TrnIntimation.EntNo = '" & intimationcd.ToString & "' AND TRNMIN.ISEDITDEL='C'"

                cmd = New SqlCommand(sql, cn)
                ' Releases the reader left open by the second query before the fallback query
                ' runs.
                cn.Close()


                cn.Open()
                dr = cmd.ExecuteReader

                ' The nested join puts TrnMINL outside the ON clause, so a row needs at least one
                ' MIN line even though no line column is selected.
                If (dr.Read = True) Then
                    If Trim(Convert.ToString(dr.GetValue(0))) <> " " And dr.IsDBNull(0) = False Then
                        txtentno.Text = dr.GetInt64(0)

                    Else
                        txtentno.Text = ""
                    End If

                    If Trim(Convert.ToString(dr.GetValue(1))) <> " " And dr.IsDBNull(1) = False Then
                        gridtxtseries.TextBox1.Text = dr.GetString(1)
                        gridtxtseries.gridvis()
                    Else
                        gridtxtseries.TextBox1.Text = ""
                    End If

                    If Trim(Convert.ToString(dr.GetValue(2))) <> " " And dr.IsDBNull(2) = False Then
                        txtirno.Text = dr.GetInt64(2)

                    Else
                        txtirno.Text = ""
                    End If

                    If Trim(Convert.ToString(dr.GetValue(3))) <> " " And dr.IsDBNull(3) = False Then
                        mtbirdate.Text = VB6.Format((dr.GetDateTime(3)).Date, "dd/mm/yyyy")

                    Else
                        mtbirdate.Text = ""
                    End If

                    Dim minseries As String
                    Dim minno As String

                    If Trim(Convert.ToString(dr.GetValue(4))) <> " " And dr.IsDBNull(4) = False Then
                        minseries = dr.GetString(4)

                    Else
                        minseries = ""
                    End If

                    If Trim(Convert.ToString(dr.GetValue(5))) <> " " And dr.IsDBNull(5) = False Then
                        minno = dr.GetInt64(5)

                    Else
                        minno = ""
                    End If

                    gridtxtminno.TextBox1.Text = minseries & "-" & LTrim(minno)
                    gridtxtminno.gridvis()

                    If Trim(Convert.ToString(dr.GetValue(6))) <> " " And dr.IsDBNull(6) = False Then
                        txtmindate.Text = VB6.Format((dr.GetDateTime(6)).Date, "dd/mm/yyyy")

                    Else
                        txtmindate.Text = ""
                    End If

                    If Trim(Convert.ToString(dr.GetValue(7))) <> " " And dr.IsDBNull(7) = False Then
                        If dr.GetString(7) = "P" Then

                            txttype.Text = "Purchase Order"


                        ElseIf dr.GetString(7) = "D" Then

                            txttype.Text = "Direct"


                        ElseIf dr.GetString(7) = "G" Then

                            txttype.Text = "GatePass Return"


                        End If
                    Else
                        txttype.Text = ""
                    End If

                    If Trim(Convert.ToString(dr.GetValue(8))) <> " " And dr.IsDBNull(8) = False Then
                        txtdept.Text = dr.GetString(8)

                    Else
                        txtdept.Text = ""
                    End If

                    If Trim(Convert.ToString(dr.GetValue(9))) <> " " And dr.IsDBNull(9) = False Then
                        txtreceiveby.Text = dr.GetString(9)

                    Else
                        txtreceiveby.Text = ""
                    End If

                    If Trim(Convert.ToString(dr.GetValue(10))) <> " " And dr.IsDBNull(10) = False Then
                        txtparty.Text = dr.GetString(10)

                    Else
                        txtparty.Text = ""
                    End If

                    If Trim(Convert.ToString(dr.GetValue(11))) <> " " And dr.IsDBNull(11) = False Then
                        txtbillno.Text = dr.GetString(11)

                    Else
                        txtbillno.Text = ""
                    End If

                    If Trim(Convert.ToString(dr.GetValue(12))) <> " " And dr.IsDBNull(12) = False Then
                        txtbilldate.Text = VB6.Format((dr.GetDateTime(12)).Date, "dd/mm/yyyy")

                    Else
                        txtbilldate.Text = ""
                    End If

                    If Trim(Convert.ToString(dr.GetValue(13))) <> " " And dr.IsDBNull(13) = False Then
                        txtchlnno.Text = dr.GetString(13)

                    Else
                        txtchlnno.Text = ""
                    End If

                    If Trim(Convert.ToString(dr.GetValue(14))) <> " " And dr.IsDBNull(14) = False Then
                        txtchlndate.Text = VB6.Format((dr.GetDateTime(14)).Date, "dd/mm/yyyy")

                    Else
                        txtchlndate.Text = ""
                    End If

                    If Trim(Convert.ToString(dr.GetValue(15))) <> " " And dr.IsDBNull(15) = False Then
                        txtrmks.Text = dr.GetString(15)

                    Else
                        txtrmks.Text = ""
                    End If

                    If Trim(Convert.ToString(dr.GetValue(16))) <> " " And dr.IsDBNull(16) = False Then
                        txtremark.Text = dr.GetString(16)

                    Else
                        txtremark.Text = ""
                    End If

                    If Trim(Convert.ToString(dr.GetValue(17))) <> " " And dr.IsDBNull(17) = False Then
                        gridtxtintimation.TextBox1.Text = dr.GetString(17)
                        gridtxtintimation.gridvis()

                    Else
                        gridtxtintimation.TextBox1.Text = ""
                    End If

                Else
                    ' All three queries found nothing, so every header box is blanked, including
                    ' the combined MIN number box, which the found-row paths fill with at least a
                    ' hyphen.
                    txtentno.Text = ""
                    gridtxtseries.TextBox1.Text = ""
                    txtirno.Text = ""
                    mtbirdate.Text = ""
                    gridtxtminno.TextBox1.Text = ""
                    txtmindate.Text = ""
                    txttype.Text = ""
                    txtdept.Text = ""
                    txtreceiveby.Text = ""
                    txtparty.Text = ""
                    txtbillno.Text = ""
                    txtbilldate.Text = ""
                    txtchlnno.Text = ""
                    txtchlndate.Text = ""
                    txtrmks.Text = ""
                    txtremark.Text = ""
                    gridtxtintimation.TextBox1.Text = ""
                End If
            End If

        End If
        ' Closes whichever header reader ran last before the grid query reuses cn.
        cn.Close()

        ' Captured after every header branch has run, so it holds the loaded IR date text, or ""
        ' when no row was found.
        OriginalDate = mtbirdate.Text

        ' Setting Rows to 1 drops every data row left from an earlier load. Setting it to 2 then
        ' gives one empty row after row 0 for the loop to start filling.
        MSF.Rows = 1
        MSF.Rows = 2

        ' Unlike the header queries, this one also requires both TrnIntimation and TrnMIN to have
        ' ISEDITDEL 'C' and the intimation to belong to the current branch. A header can therefore
        ' load while the grid stays empty. Unit and location both come from MstGen, told apart by
        ' MstName. Rows come in TrnMINL.AutoNo order.
        cmd = New SqlCommand("SELECT dbo.MstItm.ItemNmE, dbo.MstGen.Name AS Unit, MstGen_1.Name AS Location, dbo.TrnMINL.CdPONo, " &
                            "dbo.TrnMINL.POQty, dbo.TrnMINL.ChlnQty,dbo.TrnMINL.RecdQty, dbo.TrnMIN.Series, dbo.TrnMIN.CdMINNo " &
                            "FROM dbo.TrnMINL INNER JOIN dbo.TrnMIN ON dbo.TrnMINL.EntNo = dbo.TrnMIN.EntNo INNER JOIN " &
                            "dbo.MstItm ON dbo.TrnMINL.CdItem = dbo.MstItm.CdItem INNER JOIN " &
                            "dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID INNER JOIN " &
                            "dbo.MstGen MstGen_1 ON dbo.TrnMINL.CdLocation = MstGen_1.MstID INNER JOIN " &
                            "dbo.TrnIntimation ON dbo.TrnMIN.EntNo = dbo.TrnIntimation.MINEntno " &
                            "WHERE dbo.TrnIntimation.EntNo = '" & intimationcd.ToString & "' AND dbo.MstGen.MstName = 'UNIT' AND MstGen_1.MstName = 'LOCATION' " &
                            "AND MstItm.Data = 'ITM' and TRNINTIMATION.ISEDITDEL='C' and trnmin.iseditdel='C'  AND dbo.TrnIntimation.Branch = @branch " &
                            "ORDER BY dbo.TrnMINL.AutoNo", cn)
        ' The branch is passed as a parameter, while the entry number is concatenated into the
        ' text as a quoted literal.
        cmd.Parameters.AddWithValue("@branch", branchno)

        cn.Open()
        dr = cmd.ExecuteReader

        Dim itemname As String

        ' Each row read adds one more grid row, so the grid always keeps a single empty row after
        ' the last filled one. With no matching lines it holds only row 0 and the empty row.
        While dr.Read
            ' The serial number shown in column 0 is the grid row index itself, so the first line
            ' written at row 1 shows 1.
            MSF.TextMatrix(MSF.Row, 0) = MSF.Row

            ' Data goes only into even columns from 2 to 16. On a NULL column the cell is simply
            ' not written, which leaves it empty because the row was just added. itemname is only
            ' a scratch variable reused for each column.
            If Trim(Convert.ToString(dr.GetValue(0))) <> " " And dr.IsDBNull(0) = False Then
                itemname = dr.GetString(0)
                MSF.TextMatrix(MSF.Row, 2) = itemname

            Else
                itemname = ""
            End If

            If Trim(Convert.ToString(dr.GetValue(1))) <> " " And dr.IsDBNull(1) = False Then
                itemname = dr.GetString(1)
                MSF.TextMatrix(MSF.Row, 4) = itemname

            Else
                itemname = ""
            End If

            If Trim(Convert.ToString(dr.GetValue(2))) <> " " And dr.IsDBNull(2) = False Then
                itemname = dr.GetString(2)
                MSF.TextMatrix(MSF.Row, 6) = itemname

            Else
                itemname = ""
            End If

            If Trim(Convert.ToString(dr.GetValue(3))) <> " " And dr.IsDBNull(3) = False Then
                itemname = dr.GetString(3)
                MSF.TextMatrix(MSF.Row, 8) = itemname

            Else
                itemname = ""
            End If

            ' The three quantity columns are read as Double, so they must be float columns. Their
            ' text is the Double's default string, for example 2.5 becomes "2.5".
            If Trim(Convert.ToString(dr.GetValue(4))) <> " " And dr.IsDBNull(4) = False Then
                itemname = dr.GetDouble(4)
                MSF.TextMatrix(MSF.Row, 10) = itemname

            Else
                itemname = ""
            End If

            If Trim(Convert.ToString(dr.GetValue(5))) <> " " And dr.IsDBNull(5) = False Then
                itemname = dr.GetDouble(5)
                MSF.TextMatrix(MSF.Row, 12) = itemname

            Else
                itemname = ""
            End If

            If Trim(Convert.ToString(dr.GetValue(6))) <> " " And dr.IsDBNull(6) = False Then
                itemname = dr.GetDouble(6)
                MSF.TextMatrix(MSF.Row, 14) = itemname

            Else
                itemname = ""
            End If

            ' These hold the MIN series and number for column 16. mno is an Integer, so the bigint
            ' read below must fit in Integer range or the assignment overflows.
            Dim mseries As String
            Dim mno As Integer

            If Trim(Convert.ToString(dr.GetValue(7))) <> " " And dr.IsDBNull(7) = False Then
                mseries = dr.GetString(7)

            Else
                mseries = ""
            End If

            If Trim(Convert.ToString(dr.GetValue(8))) <> " " And dr.IsDBNull(8) = False Then
                ' A NULL number becomes 0, so that line shows the series followed by "-0".
                mno = dr.GetInt64(8)

            Else
                mno = 0
            End If

            ' Str puts a leading space before a non-negative number, and LTrim removes it. For
            ' example, series "B" with number 7 gives " 7", then "7", so the cell shows "B-7".
            MSF.TextMatrix(MSF.Row, 16) = mseries & "-" & LTrim(Str(mno))

            ' Grows the grid first and then moves the current row onto the new empty row, so the
            ' next read writes there.
            MSF.Rows = MSF.Rows + 1
            MSF.Row = MSF.Row + 1

        End While
        ' Closing ends the item reader so cn can be reopened for the audit query.
        cn.Close()

        ' The LEFT OUTER JOINs keep the intimation row even when its host or user has no match.
        ' Those names then come back NULL and are replaced with "NONE" below.
        sql = "SELECT MstAddUser.UserNm, TrnIntimation.UseDt, MstHost.HostNm FROM TrnIntimation LEFT OUTER JOIN " &
          "MstHost ON TrnIntimation.Host = MstHost.Id LEFT OUTER JOIN " &
          "MstAddUser ON TrnIntimation.CdUser = MstAddUser.CdUser WHERE TrnIntimation.EntNo= '" & intimationcd.ToString & "'"
        cmd = New SqlCommand(sql, cn)
        cn.Close()


        cn.Open()
        dr = cmd.ExecuteReader

        If (dr.Read = True) Then
            ' The caption is reset to its base text first, so loading another record replaces the
            ' audit details instead of appending to them.
            Me.Text = "Frm_IR"

            If Not (IsDBNull(dr.GetValue(0))) Then
                username = dr.GetString(0)
            Else
                username = "NONE"
            End If

            If Not (IsDBNull(dr.GetValue(2))) Then
                hostname = dr.GetString(2)
            Else
                hostname = "NONE"
            End If
            ' The caption is built as the base text, ten spaces, the user, five spaces, UseDt in
            ' the current culture's default date format, five spaces, and the host. UseDt is read
            ' without a null check, so it must hold a value.
            Me.Text = Me.Text & Space(10) & username & Space(5) & dr.GetDateTime(1) & Space(5) & hostname
        End If
        ' Leaves cn closed on exit, so later code can open it again.
        cn.Close()

    End Sub

End Class
End Namespace
