' Runs the purchase-entry form. Load applies stored properties and INI choices, fills the lookups
' and combos, lays out the MSF item grid with flx_Gr and finishes with UserRights. While a line is
' edited, the Set* routines overlay a text box or the unit combo on the current grid cell.
' msfunit, vatcal and checkunit then fill or check that row's unit, company, tax rate and cess
' columns from master tables, keyed by the item name in AtxtSet. All queries share the form-level
' cn, cmd and dr, and cn is closed and reopened before each reader, so only one reader is open at
' a time.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm_Purchase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks TxtSet.Text one character at a time and accepts a month from 01 to 12, a separator at
    ''' position 2 and a four-digit part after it. Most failures only show a message and carry on,
    ''' so one bad entry can raise several messages. Empty text skips the loop and shows nothing.
    ''' </summary>
    Sub checkdate()
        Dim i As Integer
        Dim k As Integer
        Dim pass As String
        i = 0
        ' k is fixed before any rewrite. It is the number of characters after the first two, which
        ' the padding at position 1 copies unchanged.
        k = TxtSet.Text.Length - 2
        ' The length is read again on each pass, so the extra character added by the padding below
        ' is scanned too.
        Do While i <> TxtSet.Text.Length
            If i = 0 Then
                If Asc(TxtSet.Text.Substring(i, 1)) >= 48 And Asc(TxtSet.Text.Substring(i, 1)) <= 57 Then
                    ' Only 0 or 1 may start a two-digit month; any other digit is reported.
                    If TxtSet.Text.Substring(i, 1) <> 0 And TxtSet.Text.Substring(i, 1) <> 1 Then
                        MsgBox("Please Check The Date", MsgBoxStyle.OkOnly, MsgTitle)
                    End If
                Else
                    MsgBox("Please Check The Date", MsgBoxStyle.OkOnly, MsgTitle)
                End If
            ElseIf i = 1 Then
                ' A separator at position 1 means a one-digit month, so the text is padded to two
                ' digits. For example "1/2024" becomes "01/2024" (k = 4), and a lone 0 becomes
                ' month 01. The scan then goes on at position 2, which now holds the separator.
                If Asc(TxtSet.Text.Substring(i, 1)) = 92 Or Asc(TxtSet.Text.Substring(i, 1)) = 47 Then
                    If TxtSet.Text.Substring(0, 1) = "0" Then
                        TxtSet.Text = "01" & TxtSet.Text.Substring(1, 1) & TxtSet.Text.Substring(2, k)
                    Else
                        TxtSet.Text = "0" & TxtSet.Text.Substring(0, 1) & TxtSet.Text.Substring(1, 1) & TxtSet.Text.Substring(2, k)
                    End If
                ElseIf Asc(TxtSet.Text.Substring(i, 1)) >= 48 And Asc(TxtSet.Text.Substring(i, 1)) <= 57 Then
                    ' Reported unless the pair is 01 to 09 or 10 to 12. Both tests compare text,
                    ' so "1" followed by "3" fails the <= "2" test.
                    If Not (TxtSet.Text.Substring(0, 1) = "0" And TxtSet.Text.Substring(i, 1) <> "0") And Not (TxtSet.Text.Substring(0, 1) = "1" And TxtSet.Text.Substring(i, 1) <= "2") Then
                        MsgBox("Please Check The Date", MsgBoxStyle.OkOnly, MsgTitle)
                    End If
                Else
                    MsgBox("Please Check The Date", MsgBoxStyle.OkOnly, MsgTitle)
                End If
            ElseIf i = 2 Then
                ' Position 2 must be a slash, backslash or hyphen; the empty Then branch is the
                ' accepting case.
                If (Asc(TxtSet.Text.Substring(i, 1)) = 92 Or Asc(TxtSet.Text.Substring(i, 1)) = 47 Or Asc(TxtSet.Text.Substring(i, 1)) = 45) Then
                Else
                    MsgBox("Please Check The Date", MsgBoxStyle.OkOnly, MsgTitle)
                End If
            Else
                pass = TxtSet.Text
                ' From position 3 on, the whole text is split again on every pass, using the same
                ' three separators.
                Dim dateformat() As String = pass.Split("/"c, "\"c, "-"c)
                ' From position 3 on, the part after the first separator must be exactly four
                ' characters.
                If dateformat(1).Length <> 4 Then
                    MsgBox("Please Check The Date", MsgBoxStyle.OkOnly, MsgTitle)
                    Exit Sub
                Else
                    If Asc(TxtSet.Text.Substring(i, 1)) >= 48 And Asc(TxtSet.Text.Substring(i, 1)) <= 57 Then
                        If TxtSet.Text.Substring(i, 1) >= 0 And TxtSet.Text.Substring(i, 1) <= 9 Then
                        Else
                            MsgBox("Please Check The Date", MsgBoxStyle.OkOnly, MsgTitle)
                        End If
                    Else
                        MsgBox("Please Check The Date", MsgBoxStyle.OkOnly, MsgTitle)
                        ' A non-digit or a wrong length in this part stops the scan. Every other failed check
                        ' shows its message and keeps going.
                        Exit Sub
                    End If
                End If
            End If
            i += 1
        Loop
    End Sub

    ''' <summary>
    ''' Overlays AtxtSet on the current MSF cell, scaling the cell's position and size down by 15,
    ''' and shows the item info panel. When g is 1 it preloads the item name from column 4 of row v
    ''' and advances v on each call, so repeated calls step down the rows. Any other g clears the
    ''' box and resets g to 0.
    ''' </summary>
    Private Sub SetATextBox()
        AtxtSet.Left = MSF.Left + MSF.CellLeft / 15
        AtxtSet.Top = MSF.Top + MSF.CellTop / 15
        AtxtSet.Height = MSF.CellHeight / 15
        AtxtSet.Width = MSF.CellWidth / 15
        AtxtSet.Visible = True
        paniteminfo.Visible = True
        If g = 1 Then
            If MSF.TextMatrix(v, 4) <> "" Then
                AtxtSet.TextBox1.Text = MSF.TextMatrix(v, 4)
                v += 1
            Else
                AtxtSet.TextBox1.Text = ""
                v += 1
            End If
        Else
            AtxtSet.TextBox1.Text = ""
            g = 0
        End If
        ' Home then Shift+End selects the whole entry once the keys are processed, so typing
        ' replaces it.
        System.Windows.Forms.SendKeys.Send("{Home}+{End}")
        AtxtSet.Focus()
    End Sub

    ''' <summary>
    ''' Same overlay for the MSF1 grid, copying the current cell's text into TxtSet1 for editing.
    ''' </summary>
    Private Sub SetTextBox1()
        TxtSet1.Left = MSF1.Left + MSF1.CellLeft / 15
        TxtSet1.Top = MSF1.Top + MSF1.CellTop / 15
        TxtSet1.Height = MSF1.CellHeight / 15
        TxtSet1.Width = MSF1.CellWidth / 15
        TxtSet1.Visible = True
        TxtSet1.Focus()
        TxtSet1.Text = MSF1.Text
        System.Windows.Forms.SendKeys.Send("{home}+{end}")
    End Sub

    ''' <summary>
    ''' Puts the unit combo over the current MSF cell, holding that cell's text. checkunit writes
    ''' the chosen value back, and calls this again when the match is not exact.
    ''' </summary>
    Private Sub SetComboBox()
        cmbunit.Left = MSF.Left + MSF.CellLeft / 15
        cmbunit.Top = MSF.Top + MSF.CellTop / 15
        cmbunit.Height = MSF.CellHeight / 15
        cmbunit.Width = MSF.CellWidth / 15
        cmbunit.Visible = True
        cmbunit.Focus()
        System.Windows.Forms.SendKeys.Send("{Home}+{End}")
        cmbunit.Text = MSF.Text
    End Sub

    ''' <summary>
    ''' Runs only when cbimtoimvat is checked. It first maps the item name in AtxtSet to its tax
    ''' code, then takes the tax row in effect on the bill date and writes its rate to column 34 and
    ''' its cess to column 39 of the current row.
    ''' </summary>
    Sub vatcal()
        If cbimtoimvat.Checked = True Then
            cmd = New SqlCommand("select ItTxCd from MstItm where itemnme = @itemnme", cn)
            cmd.Parameters.AddWithValue("@itemnme", AtxtSet.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                ' A null, empty or zero code becomes "", and so does an unknown item; the rate
                ' lookup then searches with an empty code.
                If IsDBNull(dr.Item(0)) OrElse dr.Item(0).ToString = "" OrElse dr.Item(0).ToString = 0 Then
                    itcd = ""
                Else
                    itcd = dr.Item(0).ToString
                End If
            Else
                itcd = ""
            End If
            ' The bill date is formatted as day, abbreviated month name and four-digit year, and
            ' is sent as a string parameter.
            Dim da As String = Microsoft.VisualBasic.Compatibility.VB6.Support.Format(dtpbilldt.Text, "dd/mmm/yyyy")

            ' Top 1 ordered by date1 descending picks the latest rate not after the bill date.
            ' With rows dated in January at 5 and in April at 12, a May bill gets 12 and a
            ' February bill gets 5. With no such row, both columns keep their earlier values.
            cmd = New SqlCommand("select top 1 TaxRate,cess from msttaxl where cdtax = @cdtax and date1 <= @date1 order by date1 desc", cn)
            cmd.Parameters.AddWithValue("@cdtax", itcd)
            cmd.Parameters.AddWithValue("@date1", da)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                tr = dr.GetDouble(0)
                ce = dr.GetDouble(1)
                MSF.TextMatrix(MSF.Row, 34) = tr.ToString
                MSF.TextMatrix(MSF.Row, 39) = ce.ToString
            End If
            cn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Fills the current MSF row from the item named in AtxtSet. Its unit goes to column 8, and the
    ''' name of the COMPANY NAME entry whose id is the item's itsgrcd goes to column 14.
    ''' </summary>
    Sub msfunit()
        Dim un As String = ""
        Dim DgID As String = ""
        cmd = New SqlCommand("select unit,itsgrcd from mstitm where itemnme=@itemnme", cn)
        cmd.Parameters.AddWithValue("@itemnme", AtxtSet.TextBox1.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        ' An unknown item leaves column 8 as it was and DgID empty.
        If dr.Read Then
            un = dr.GetString(0)
            DgID = dr.Item(1).ToString
            MSF.TextMatrix(MSF.Row, 8) = un.ToString
        End If
        cn.Close()
        cmd = New SqlCommand("select name from mstgen where mstid=@mstid and mstname='COMPANY NAME'", cn)
        cmd.Parameters.AddWithValue("@mstid", DgID)
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' A single space or a null stores an empty string. When no matching entry exists,
            ' column 14 is left unchanged.
            If (Convert.ToString(dr.GetValue(0)) <> " ") And (Not dr.IsDBNull(0)) Then
                MSF.TextMatrix(MSF.Row, 14) = dr.GetString(0)
            Else
                MSF.TextMatrix(MSF.Row, 14) = "".ToString
            End If
        End If
        cn.Close()
    End Sub

    ''' <summary>
    ''' Checks the unit typed in cmbunit against the UNIT names in MstGen, and writes it to the
    ''' current MSF cell when a returned name is identical to it.
    ''' </summary>
    Sub checkunit()
        sql = "select Name from MstGen where Mstname='UNIT' and name=@name"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@name", cmbunit.Text)
        dr = cmd.ExecuteReader
        ' With no row, the message is shown and the cell is not written.
        If dr.Read() = False Then
            MsgBox("Invalid Unit Name , Unit Name Not In Database Check It Out The Unit Name !!!", 0 + 0, MsgTitle)
            Exit Sub
        Else
            Do
                ' This comparison is exact. A row the database matched but whose text differs, for
                ' example only in letter case, reopens the combo editor instead of committing.
                If dr.GetString(0) = cmbunit.Text Then
                    MSF.Text = cmbunit.Text
                Else
                    SetComboBox()
                End If
            Loop While dr.Read = True
            cn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Sets the MSF column layout for purchase type CNo, where Load passes 1, 2 and 3 for REGULAR,
    ''' PESTISIDE and FOOD. The first block fixes which columns never show and gives the rest
    ''' default widths. The branches then narrow that by whether cbimtoimvat is checked. Any other
    ''' CNo keeps only the default layout.
    ''' </summary>
    Private Sub flx_Gr(ByVal CNo As Byte)
        MSF.ColWidth(0) = 0
        MSF.ColWidth(2) = 0
        MSF.ColWidth(3) = 0
        MSF.ColWidth(5) = 0
        MSF.ColWidth(7) = 0
        MSF.ColWidth(9) = 0
        MSF.ColWidth(11) = 0
        MSF.ColWidth(13) = 0
        MSF.ColWidth(15) = 0
        MSF.ColWidth(17) = 0
        MSF.ColWidth(19) = 0
        MSF.ColWidth(21) = 0
        MSF.ColWidth(23) = 0
        MSF.ColWidth(25) = 0
        MSF.ColWidth(27) = 0
        MSF.ColWidth(29) = 0
        MSF.ColWidth(31) = 0
        MSF.ColWidth(33) = 0
        MSF.ColWidth(35) = 0
        MSF.ColWidth(39) = 0
        MSF.ColWidth(40) = 0
        MSF.ColWidth(41) = 0

        MSF.ColWidth(10) = 0
        MSF.ColWidth(12) = 0
        MSF.ColWidth(14) = 1000
        MSF.ColWidth(16) = 1000
        MSF.ColWidth(18) = 1000
        MSF.ColWidth(20) = 1000
        MSF.ColWidth(22) = 965
        MSF.ColWidth(24) = 970
        MSF.ColWidth(26) = 500
        MSF.ColWidth(28) = 870
        MSF.ColWidth(30) = 500
        MSF.ColWidth(32) = 870
        MSF.ColWidth(34) = 500
        MSF.ColWidth(36) = 870
        MSF.ColWidth(37) = 870


        ' Unchecked: the tax and related columns are hidden, and column 20 appears only when the
        ' type's FREEPICES property is "1". Checked: columns 14, 16 and 18 are hidden for this
        ' type and DispGrid runs.
        If CNo = 1 Then
            If cbimtoimvat.Checked = False Then
                MSF.ColWidth(10) = 0
                MSF.ColWidth(12) = 0
                MSF.ColWidth(14) = 0
                MSF.ColWidth(16) = 0
                MSF.ColWidth(18) = 0
                MSF.ColWidth(34) = 0
                MSF.ColWidth(36) = 0
                MSF.ColWidth(37) = 0
                MSF.ColWidth(26) = 0
                MSF.ColWidth(28) = 0
                MSF.ColWidth(30) = 0
                MSF.ColWidth(32) = 0
                ' True converts to 1, so only a stored value of 1 gives column 20 its width.
                If Convert.ToInt32(changecheck("REGU_FREEPICES") = "1") Then
                    MSF.ColWidth(20) = 1000
                Else
                    MSF.ColWidth(20) = 0
                End If
            Else
                MSF.ColWidth(14) = 0
                MSF.ColWidth(16) = 0
                MSF.ColWidth(18) = 0
                Call DispGrid()
            End If
        ElseIf CNo = 2 Then
            If cbimtoimvat.Checked = False Then
                MSF.ColWidth(10) = 0
                MSF.ColWidth(12) = 0
                MSF.ColWidth(34) = 0
                MSF.ColWidth(36) = 0
                MSF.ColWidth(37) = 0
                MSF.ColWidth(26) = 0
                MSF.ColWidth(28) = 0
                MSF.ColWidth(30) = 0
                MSF.ColWidth(32) = 0
                If Convert.ToInt32(changecheck("PEST_FREEPICES") = "1") Then
                    MSF.ColWidth(20) = 1000
                Else
                    MSF.ColWidth(20) = 0
                End If
            Else
                ' Unlike types 1 and 3, PESTISIDE shows columns 14, 16 and 18 when cbimtoimvat is
                ' checked.
                MSF.ColWidth(14) = 1000
                MSF.ColWidth(16) = 1000
                MSF.ColWidth(18) = 1000
                Call DispGrid()
            End If
        ElseIf CNo = 3 Then
            If cbimtoimvat.Checked = False Then
                MSF.ColWidth(10) = 0
                MSF.ColWidth(12) = 0
                MSF.ColWidth(14) = 0
                MSF.ColWidth(16) = 0
                MSF.ColWidth(18) = 0
                MSF.ColWidth(34) = 0
                MSF.ColWidth(36) = 0
                MSF.ColWidth(37) = 0
                MSF.ColWidth(26) = 0
                MSF.ColWidth(28) = 0
                MSF.ColWidth(30) = 0
                MSF.ColWidth(32) = 0
                If Convert.ToInt32(changecheck("FOOD_FREEPICES") = "1") Then
                    MSF.ColWidth(20) = 1000
                Else
                    MSF.ColWidth(20) = 0
                End If
            Else
                MSF.ColWidth(14) = 0
                MSF.ColWidth(16) = 0
                MSF.ColWidth(18) = 0
                Call DispGrid()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Load reads AccessibleDescription as a numeric id when ImportData is set, so it is emptied on
    ''' close.
    ''' </summary>
    Private Sub Frm_Purchase_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.AccessibleDescription = ""
    End Sub

    ''' <summary>
    ''' Prepares the form in a fixed order: colors and checkbox visibility, the lookup queries, the
    ''' combo fills, the stored property defaults, the initial grid and purchase type, and the saved
    ''' sort options. Then come the ledger codes, an optional import load and, last, the user's
    ''' rights.
    ''' </summary>
    Private Sub Frm_Purchase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = bkgcolor
        lblmode.Text = "INSERT MODE"
        DGV.BackgroundColor = lbox
        MSF1.BackColorBkg = lbox
        MSF.BackColorBkg = lbox

        ' cbimtoimvat is shown only when DISP_ITOI gives "1". It always starts unchecked, so
        ' vatcal does nothing until the user ticks it.
        Dim Data As String = Get_Property("DISP_ITOI", "PURCHASE", "0")

        If Data = "1" Then
            cbimtoimvat.Visible = True
        Else
            cbimtoimvat.Visible = False
        End If

        cbimtoimvat.Checked = False

        GridtxtPurHead.TextBox1.Focus()
        Panel6.Visible = False
        paniteminfo.Visible = False

        ' Each lookup box is given the query behind its list and the field name it uses.
        Gridtxtparty.DbQuery = "Select Distinct PartyNm from TrnPur Order By PartyNm"
        Gridtxtparty.fieldnm = "PartyNm"
        Gridtxtparty.CheckValue = True

        GridtxtPartyNm.DbQuery = "SELECT Distinct MstLedger.LedNme FROM MstLedger where MstLedger.approve='1' Order By MstLedger.LedNme "
        GridtxtPartyNm.fieldnm = "LedNme"
        GridtxtPartyNm.CheckValue = True

        GridtxtRegCol.DbQuery = "select Name from mstgen where MStName = 'REGCOLOUM' Order By mstgen.Name"
        GridtxtRegCol.fieldnm = "Name"
        GridtxtRegCol.CheckValue = True

        GridtxtPurHead.DbQuery = "SELECT MstLedger.LedNme FROM MstLedger Where AccTy='PB' and MstLedger.approve='1' Order By MstLedger.LedNme"
        GridtxtPurHead.fieldnm = "LedNme"
        GridtxtPurHead.CheckValue = True

        ' Both joins are inner, so only items whose group and sub-group rows exist in MstGen under
        ' ITEM GROUP and COMPANY NAME appear. msfunit follows the same sub-group link.
        AtxtSet.DbQuery = " SELECT MstItm.ItemNmE,MstItm.UnitStock, MstGen.Name AS [Item Group], MstGen_1.Name AS [Sub Group] FROM MstItm INNER JOIN  MstGen ON MstItm.ItGrCd = MstGen.MstID INNER JOIN  MstGen MstGen_1 ON MstItm.ItSGrCd = MstGen_1.MstID  WHERE (MstGen.MstName = 'ITEM GROUP') AND (MstGen_1.MstName = 'COMPANY NAME')  ORDER BY MstItm.ItemNmE"
        AtxtSet.fieldnm = "itemnme"
        AtxtSet.CheckValue = True

        gridtxtJVAc.DbQuery = "SELECT Distinct MstLedger.LedNme FROM MstLedger where MstLedger.approve='1' Order By MstLedger.LedNme"
        gridtxtJVAc.fieldnm = "LedNme"
        gridtxtJVAc.CheckValue = True

        MSF1.ColWidth(5) = 0
        MSF1.ColWidth(6) = 0
        MSF1.ColWidth(8) = 0
        MSF1.ColWidth(7) = 0

        CenterForm(Me)
        Call condb()
        codegenerate()
        fillcombobox()
        Call fillcommodity()
        Call fillbilltype()
        Call fillcmbunit()
        SC1.Language = "VBScript"
        Call changegridtype("GRID_TYPE")
        Call changecommidity("COMMIDITY_TYPE")
        Call changecashbook1("DEFAULT_CASH_BOOK")

        dtpbilldt.Text = Convert.ToString(System.DateTime.Now.Date)
        Call DispGrid()
        GridtxtRegCol.TextBox1.Text = "REGULAR"
        Call Flex_Data()
        cbpurchasetype.SelectedItem = "REGULAR"
        ' Maps the selected type to its two-letter code in purchasetype and the matching flx_Gr
        ' layout. Since REGULAR was just selected, RL and layout 1 are the usual result.
        If cbpurchasetype.Text = "REGULAR" Then
            purchasetype = "RL"
            flx_Gr(1)
        ElseIf cbpurchasetype.Text = "PESTISIDE" Then
            purchasetype = "PD"
            flx_Gr(2)
        ElseIf cbpurchasetype.Text = "FOOD" Then
            purchasetype = "FD"
            flx_Gr(3)
        End If
        rbbilldate.Checked = True
        ' Sort options are restored from the INI file. Pur_billdate defaults to the opposite of
        ' the party choice, so with no stored values bill-date order is on and party order off.
        ' Ascending defaults on and descending off.
        sValue = INIRead(sPath, "OrderBy", "Pur_Party", "False")
        If CBool(sValue) = True Then
            rbparty.Checked = True
        Else
            rbparty.Checked = False
        End If
        sValue = INIRead(sPath, "OrderBy", "Pur_billdate", CStr(Not rbparty.Checked))
        If CBool(sValue) = True Then
            rbbilldate.Checked = True
        Else
            rbbilldate.Checked = False
        End If
        sValue = INIRead(sPath, "OrderBy", "Pur_billno", "False")
        If CBool(sValue) = True Then
            rbbillno.Checked = True
        Else
            rbbillno.Checked = False
        End If
        sValue = INIRead(sPath, "OrderBy", "Pur_Amount", "False")
        If CBool(sValue) = True Then
            rbamt.Checked = True
        Else
            rbamt.Checked = False
        End If
        sValue = INIRead(sPath, "DateWise", "Pur_CHDate", "False")
        If CBool(sValue) = True Then
            chkdate.Checked = True
        Else
            chkdate.Checked = False
        End If
        sValue = INIRead(sPath, "Asc/Desc", "Pur_ASC", "True")
        If CBool(sValue) = True Then
            rbasc.Checked = True
        Else
            rbasc.Checked = False
        End If
        sValue = INIRead(sPath, "Asc/Desc", "Pur_DESC", "False")
        If CBool(sValue) = True Then
            rbdes.Checked = True
        Else
            rbdes.Checked = False
        End If

        cmbbilltype.Text = "TAX"

        cmbtype.SelectedItem = "CREDIT"

        ' CommId keeps its earlier value when no GRN commodity exists; otherwise the lowest
        ' matching mstid is used.
        cmd = New SqlCommand("select mstid from mstgen where MStName = 'COMMODITY' and name = 'GRN' Order by Mstid ", cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            CommId = dr.GetInt32(0)
        End If
        cn.Close()

        ' Import mode fills the form from the record whose id is in AccessibleDescription and
        ' clears the search filters. It also locks the new, search and delete buttons and the
        ' purchase type.
        If ImportData = True Then
            gridtxtJVAc.TextBox1.Text = ""
            txtJVRemark.Text = ""

            Call FillBuildData(CInt(Me.AccessibleDescription))

            txtinvoiceno.Text = ""
            Gridtxtparty.TextBox1.Text = ""
            chkinvno.Checked = False
            chkparty.Checked = False
            chkdate.Checked = False

            btnnew.Enabled = False
            btnsearch.Enabled = False
            btndelete.Enabled = False
            cbpurchasetype.Enabled = False
        End If

        ' The ledger codes of DEBIT NOTE and CREDIT NOTE are kept in CdDebit and CdCredit; a
        ' missing ledger leaves the old value.
        cmd = New SqlCommand("Select CdLed From MstLedger Where LedNme = 'DEBIT NOTE'", cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            CdDebit = dr.Item("CdLed").ToString
        End If
        cn.Close()

        cmd = New SqlCommand("Select CdLed From MstLedger Where LedNme = 'CREDIT NOTE'", cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            CdCredit = dr.Item("CdLed").ToString
        End If
        cn.Close()

        Panel9.Visible = False

        ' UserRights runs last, so its button states override the earlier ones.
        UserRights()
    End Sub

    ''' <summary>
    ''' Reads the user's rights for the purchase entry menu item into URights and shows them as
    ''' letters, such as "AEV" for add, edit and view.
    ''' </summary>
    Sub UserRights()
        Dim str As String = ""
        Get_Right(UserCode, MDIParent1.PurchaseEntryToolStripMenuItem.Tag, branch, 1, URights)
        If URights.Add = 1 Then str = str & "A"
        If URights.Edit = 1 Then str = str & "E"
        If URights.Del = 1 Then str = str & "D"
        If URights.Fshow = 1 Then str = str & "F"
        If URights.VEIW = 1 Then str = str & "V"
        If URights.Printing = 1 Then str = str & "P"

        LblRight.Text = str

        ' Import mode keeps delete off whatever the rights say, matching Load.
        If ImportData = True Then
            btndelete.Enabled = False
        Else
            btndelete.Enabled = IIf(URights.Del = 0, False, True)
        End If

        ' Saving needs the Add right.
        If URights.Add = 0 Then
            btnsave.Enabled = False
        Else
            btnsave.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Appends the SALE TYPE names to cmbbilltype. Items are added, not replaced, so a second call
    ''' lists each name twice.
    ''' </summary>
    Sub fillbilltype()
        sql = "select Name from MstGen Where MstName='SALE TYPE'"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        While dr.Read
            cmbbilltype.Items.Add(dr.GetString(0))
        End While
        cn.Close()
    End Sub

    ''' <summary>
    ''' Appends the UNIT names to cmbunit, the same list checkunit checks against.
    ''' </summary>
    Sub fillcmbunit()
        sql = "select Name from MstGen where Mstname='UNIT'"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        dr = cmd.ExecuteReader
        While dr.Read
            cmbunit.Items.Add(dr.GetString(0))
        End While
        cn.Close()
    End Sub

    ''' <summary>
    ''' Reads the numeric PURCHASE property named check from the LN rows of MstProperty and returns
    ''' it as text; a null check is sent as an empty string.
    ''' </summary>
    Function changecheck(ByVal check As String) As String
        Dim Value As String = "0"
        cmd = New SqlCommand("select ProValN from MstProperty where ProNm=@check and ProForm='PURCHASE' and ProDsp='LN'", cn)
        cmd.Parameters.AddWithValue("@check", If(check, ""))
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' The double is stored as text, so a stored 1 returns "1". With no row the result is
            ' "0", so the column stays hidden.
            Value = dr.GetDouble(0)
        End If
        cn.Close()
        Return (Value)
    End Function

    ''' <summary>
    ''' Ignores check and looks nothing up: it always sets both purchase type combos to REGULAR and
    ''' returns an empty string.
    ''' </summary>
    Function changegridtype(ByVal check As String) As String
        Dim Value As String = ""
        cbpurchasetype.Text = "REGULAR"
        cmbpurtype.Text = "REGULAR"
        Return (Value)
    End Function

    ''' <summary>
    ''' Copies the text value of the named PURCHASE property from the FT rows into cmbcomd in upper
    ''' case. With no row, cmbcomd is unchanged, and the return value is always empty.
    ''' </summary>
    Function changecommidity(ByVal check As String) As String
        Dim Value As String = ""
        cmd = New SqlCommand("select ProValT from MstProperty where ProNm=@check and ProForm='PURCHASE' and ProDsp='FT'", cn)
        cmd.Parameters.AddWithValue("@check", If(check, ""))
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            cmbcomd.Text = dr.GetString(0).ToUpper
        End If
        cn.Close()
        Return (Value)
    End Function

    ''' <summary>
    ''' Same lookup as changecommidity, but the upper-cased text goes to cbcashbook.
    ''' </summary>
    Function changecashbook1(ByVal check As String) As String
        Dim Value As String = ""
        cmd = New SqlCommand("select ProValT from MstProperty where ProNm=@check and ProForm='PURCHASE' and ProDsp='FT'", cn)
        cmd.Parameters.AddWithValue("@check", If(check, ""))
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            cbcashbook.Text = dr.GetString(0).ToUpper
        End If
        cn.Close()
        Return (Value)
    End Function

End Class
End Namespace
