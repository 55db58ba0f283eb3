' Builds a fixed-width text printout of one indent and hands it to an external print program,
' alongside the form's handlers for printing, record lookup, date-range setup and INI settings.
' PrintFormat4 reads the company row, the indent header and the indent lines into three DataSets,
' writes the heading, item rows and footer into the string array printarr, and counts lines per
' page in the Pline field. The finished array goes to C:\Temp1\Indent.txt, which C:\Temp1\dpnt.exe
' is then started with. The remaining handlers pass key presses and combo-box changes to
' filltextbox, the print routines and the INI wrappers.
Imports System.IO

Namespace Inventory
Partial Public Class Frm_Indent
    Inherits System.Windows.Forms.Form

#Region "Print Format four"
    
    ''' <summary>
    ''' Prints the indent whose entry number is in txtcodeno for the current branchno. Any
    ''' exception, including a missing company or header row, is caught at the end and shown in a
    ''' message box.
    ''' </summary>
    Public Sub PrintFormat4()

        Try

            Dim loopvariable1 As Integer

            Dim Ptlqty As Double
            Dim Prate As Double
            Dim Pamt As Double
            Dim Preq As Double


            Dim slno As Integer = 0
            ' Pline is a form field rather than a local, so it is zeroed here and again at the end
            ' to keep a later print from starting part-way down a page.
            Pline = 0
            Dim linestr As Integer = 1
            Dim nol As Integer
            Dim lineint As Integer = MaxLine

            Dim printarr(lineint) As String

            ' Only row 0 of this result is read further down, for the name and the two address
            ' lines.
            adp = New SqlClient.SqlDataAdapter("SELECT CmpNme, Add1, add2, city, Phone, Mobile, Email, Per1, Per2 FROM MstCmp where CmpNo=@CmpNo", cn)
            adp.SelectCommand.Parameters.AddWithValue("@CmpNo", branchno)
            dsCname.Reset()
            adp.Fill(dsCname, "Cmpny")

            ' The header columns are read by position further down: 0 series, 1 code number, 2
            ' date, 3 department name, 4 employee name, 5 remarks. IndentHead is read by name. The
            ' inner joins drop the header if its department or employee is missing, and Rows(0)
            ' then throws into the Catch.
            adp = New SqlClient.SqlDataAdapter("SELECT dbo.TrnIndent.Series, dbo.TrnIndent.CdIndNo, dbo.TrnIndent.IndDate, dbo.MstGen.Name, dbo.MstEmp.empnm, dbo.TrnIndent.Remk,TrnIndent.IndentHead FROM dbo.TrnIndent INNER JOIN dbo.MstGen ON dbo.TrnIndent.CdDept = dbo.MstGen.MstID INNER JOIN dbo.MstEmp ON dbo.TrnIndent.IndBy = dbo.MstEmp.empid WHERE (dbo.MstGen.MstName = 'DEPARTMENT') AND (dbo.TrnIndent.EntNo = @EntNo) AND (dbo.TrnIndent.Branchno = @Branchno) AND (dbo.TrnIndent.IsEditDel = 'C')", cn)
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
            adp.SelectCommand.Parameters.AddWithValue("@Branchno", branchno)
            dsetM.Reset()
            adp.Fill(dsetM, "MstInd")

            ' Positions used below are 0 item number, 1 name, 5 required date and 6 unit, with
            ' UnitStock, IQty, Rate and Amount read by name. Ordering by AutoNo prints the lines
            ' in the order they were entered.
            adp = New SqlClient.SqlDataAdapter("SELECT dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, dbo.MstGen.Name, dbo.TrnIndentL.IQty, dbo.TrnIndentL.Days, dbo.TrnIndentL.ReqDate, dbo.MstItm.Unit,MstGen_1.Det2Eng,TrnIndentL.Rate,TrnIndentL.Amount,MstItm.UnitStock FROM dbo.TrnIndent INNER JOIN dbo.TrnIndentL ON dbo.TrnIndent.EntNo = dbo.TrnIndentL.EntNo INNER JOIN dbo.MstItm ON dbo.TrnIndentL.CdItem = dbo.MstItm.CdItem INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID INNER JOIN dbo.MstGen MstGen_1 ON dbo.MstItm.ItPGrCd = MstGen_1.MstID WHERE dbo.MstGen.MstName = 'UNIT' AND dbo.TrnIndent.EntNo = @EntNo AND dbo.TrnIndent.IsEditDel = 'C' AND dbo.TrnIndent.Branchno = @Branchno AND MstGen_1.MstName = 'PRODUCT GROUP' Order by dbo.TrnIndentL.AutoNo", cn)
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtcodeno.Text)
            adp.SelectCommand.Parameters.AddWithValue("@Branchno", branchno)
            dset.Reset()
            adp.Fill(dset, "IndDet")

            ' No item lines means nothing is printed and no file is written.
            If dset.Tables(0).Rows.Count = 0 Then
                MsgBox("No Data Found.")
                Exit Sub
            End If

            Dim recordcount As Integer = dset.Tables(0).Rows.Count()
            Dim nolstr As String
            ' The Double result is stored as text so the whole-number part can be cut at the "."
            ' below. With MaxLine 60 and 75 rows: (75+60)/60 = 2.25, the whole part is "2", and
            ' the array is sized 60+75+(2+1)*5 = 150.
            nolstr = (dset.Tables(0).Rows.Count() + lineint) / MaxLine
            Dim noloop As Integer
            Dim totala As String

            If nolstr > 1 Then
                totala = nolstr
                noloop = InStr(nolstr, ".")
                Dim totalarr As String

                totalarr = If(noloop > 0, Mid(totala, 1, noloop - 1), totala)

                ' The five extra slots per estimated page leave room for the break lines that are
                ' added between pages.
                ReDim printarr(lineint + dset.Tables(0).Rows.Count + (CInt(totalarr) + 1) * 5)

            Else
                ReDim printarr(lineint + dset.Tables(0).Rows.Count)
            End If

            printarr(slno) = ""
            slno = slno + 1
            Pline = Pline + 1

            '' ****  HEADING 
            If dsCname.Tables(0).Rows(0).ItemArray(0).ToString.Length <= 40 Then
                ' The company name's length picks the layout. Names of up to 40 characters use
                ' width 40, names of up to 48 use width 48 with the C96 and C80 codes around them,
                ' and longer names use width 80. A 45-character name takes the middle branch.
                printarr(slno) = dchr.BBon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 40), 40) & dchr.BBoff
            ElseIf dsCname.Tables(0).Rows(0).ItemArray(0).ToString.Length <= 48 Then
                printarr(slno) = dchr.C96 & dchr.BBon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 48), 48) & dchr.BBoff & dchr.C80
            Else
                printarr(slno) = dchr.Bon & ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 80), 80) & dchr.Boff
            End If
            slno = slno + 1
            Pline = Pline + 1
            printarr(slno) = ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(1), 80), 80)
            slno = slno + 1
            Pline = Pline + 1
            printarr(slno) = ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(2), 80), 80)
            slno = slno + 1
            Pline = Pline + 1
            ' ESC/P codes switch underline and emphasis on before the title and off again after
            ' it, so only the word "Indent" is styled. They are kept out of the width used to
            ' centre the title.
            printarr(slno) = Space((80 - Len("Indent")) \ 2) & Chr(27) & "-1" & Chr(27) & "E" & "Indent" & Chr(27) & "F" & Chr(27) & "-0"


            slno = slno + 1
            Pline = Pline + 1
            printarr(slno) = dchr.Con & "-----------------------------------------------------------------------------------------------------------------------------------" & dchr.Coff
            slno = slno + 1
            Pline = Pline + 1
            ' Each half of these two-column lines is a 15-character label plus a 32-wide value, so
            ' the right-hand label starts at column 48 on both rows.
            printarr(slno) = "Depatrment   : " & ks002Lib.TxtL(dsetM.Tables(0).Rows(0).ItemArray(3), 32)
            printarr(slno) = printarr(slno) & "Indent No    : " & ks002Lib.TxtL(dsetM.Tables(0).Rows(0).ItemArray(0) + "-" + dsetM.Tables(0).Rows(0).ItemArray(1).ToString, 32)
            slno = slno + 1
            Pline = Pline + 1
            ' With IsIndentHead off, 47 blanks stand in for the label and value, so Indent Date
            ' stays in the same column.
            If IsIndentHead = True Then
                If Not IsDBNull(dsetM.Tables(0).Rows(0).Item("IndentHead")) Then
                    printarr(slno) = "Indent Head  : " & ks002Lib.TxtL(dsetM.Tables(0).Rows(0).Item("IndentHead"), 32)
                Else
                    printarr(slno) = "Indent Head  : " + Space(32)
                End If
            Else
                printarr(slno) = "               " + Space(32)
            End If
            printarr(slno) = printarr(slno) & "Indent Date  : " & ks002Lib.TxtL(dsetM.Tables(0).Rows(0).ItemArray(2), 32) & "                               "
            slno = slno + 1
            Pline = Pline + 1
            ' This dchr.Con has no matching Coff on this line. The next Coff comes either at a
            ' page break or on the rule below the total, so the whole item table lies between
            ' them.
            printarr(slno) = dchr.Con & "-----------------------------------------------------------------------------------------------------------------------------------"
            slno = slno + 1
            Pline = Pline + 1
            printarr(slno) = "#   ItemNo       ItemName                                      Req.Date       Unit         Stock    UnitQty       Rate       Amount"
            slno = slno + 1
            Pline = Pline + 1
            printarr(slno) = "-----------------------------------------------------------------------------------------------------------------------------------"
            slno = slno + 1
            Pline = Pline + 1
            Dim rate As Double
            Preq = 0
            Dim reqfor_rate As Double = 0

            ' Each line's numeric fields are reset first, so a DBNull column prints as zero and no
            ' value carries over from the previous row.
            For loopvariable1 = 0 To dset.Tables(0).Rows.Count - 1

                rate = 0
                Ptlqty = 0
                Prate = 0
                Pamt = 0

                ' The variable named rate actually holds UnitStock and is printed under the Stock
                ' heading. Val keeps only the leading numeric part of the value.
                If IsDBNull(dset.Tables(0).Rows(loopvariable1).Item("UnitStock")) = False Then
                    rate = Val(dset.Tables(0).Rows(loopvariable1).Item("UnitStock"))
                Else
                    rate = 0
                End If

                If IsDBNull(dset.Tables(0).Rows(loopvariable1).Item("Iqty")) = False Then
                    Ptlqty = Val(dset.Tables(0).Rows(loopvariable1).Item("Iqty"))
                Else
                    Ptlqty = 0
                End If

                If IsDBNull(dset.Tables(0).Rows(loopvariable1).Item("Rate")) = False Then
                    Prate = Val(dset.Tables(0).Rows(loopvariable1).Item("Rate"))
                Else
                    Prate = 0
                End If

                If IsDBNull(dset.Tables(0).Rows(loopvariable1).Item("Amount")) = False Then
                    Pamt = Val(dset.Tables(0).Rows(loopvariable1).Item("Amount"))
                Else
                    Pamt = 0
                End If

                ' The printed total is the sum of the stored Amount column, not quantity times
                ' rate.
                Preq = Preq + Pamt

                '' **** WHEN REACH MAX NO OF LINES
                If Pline >= 25 Then
                    ' A page break needs six slots (closing rule, a skipped line, indent head,
                    ' rule, headings, dash rule), hence the +6. Page one has 11 heading lines, so
                    ' items go on at Pline 11 to 24: 14 items per page. Str puts a space before
                    ' the page number.
                    ReDim Preserve printarr(UBound(printarr) + 6)
                    printarr(slno) = "-----------------------------------------------------------------------------------------------------------------------------------" & Str(linestr) & " Contd..." & dchr.Coff & Chr(12)
                    slno = slno + 1
                    Pline = Pline + 1
                    linestr = linestr + 1
                    slno = slno + 1
                    ' Resetting Pline to 9 counts the company and department lines as if they were
                    ' repeated, though they are not. The four lines below bring Pline to 13, which
                    ' leaves 12 items per continuation page.
                    Pline = 9
                    If IsIndentHead = True Then
                        If Not IsDBNull(dsetM.Tables(0).Rows(0).Item("IndentHead")) Then
                            printarr(slno) = "Indent Head  : " & ks002Lib.TxtL(dsetM.Tables(0).Rows(0).Item("IndentHead"), 32)
                        Else
                            printarr(slno) = "Indent Head  : " + Space(32)
                        End If
                    Else
                        printarr(slno) = "               " + Space(32)
                    End If
                    printarr(slno) = printarr(slno) & "Indent Date  : " & ks002Lib.TxtL(dsetM.Tables(0).Rows(0).ItemArray(2), 32) & "                               "
                    slno = slno + 1
                    Pline = Pline + 1
                    printarr(slno) = dchr.Con & "-----------------------------------------------------------------------------------------------------------------------------------"
                    slno = slno + 1
                    Pline = Pline + 1
                    printarr(slno) = "#   ItemNo       ItemName                                      Req.Date       Unit         Stock    UnitQty       Rate       Amount"
                    slno = slno + 1
                    Pline = Pline + 1
                    printarr(slno) = "-----------------------------------------------------------------------------------------------------------------------------------"
                    slno = slno + 1
                    Pline = Pline + 1
                End If


                If dset.Tables(0).Rows(loopvariable1).ItemArray(2) = dset.Tables(0).Rows(loopvariable1).ItemArray(6) Then
                    reqfor_rate = dset.Tables(0).Rows(loopvariable1).ItemArray(3)
                Else
                    reqfor_rate = Val(dset.Tables(0).Rows(loopvariable1).ItemArray(3)) / Val(dset.Tables(0).Rows(loopvariable1).ItemArray(7))
                End If

                ' The serial number comes from the row index, so the numbering continues across
                ' pages.
                printarr(slno) = ks002Lib.TxtL(loopvariable1 + 1, 4)
                printarr(slno) = printarr(slno) & ks002Lib.TxtL(dset.Tables(0).Rows(loopvariable1).ItemArray(0).ToString, 12) & " "
                printarr(slno) = printarr(slno) & ks002Lib.TxtL(dset.Tables(0).Rows(loopvariable1).ItemArray(1).ToString, 45) & " "
                printarr(slno) = printarr(slno) & ks002Lib.TxtR(Format(dset.Tables(0).Rows(loopvariable1).ItemArray(5), "dd/MM/yyyy"), 10)
                printarr(slno) = printarr(slno) & ks002Lib.TxtR(dset.Tables(0).Rows(loopvariable1).ItemArray(6).ToString, 8) & " "
                printarr(slno) = printarr(slno) & ks002Lib.TxtR(Format(rate, "0.000"), 14) & " "
                printarr(slno) = printarr(slno) & ks002Lib.TxtR(Format(Ptlqty, "0.000"), 10) & " "
                printarr(slno) = printarr(slno) & ks002Lib.TxtR(Format(Prate, "0.00"), 10) & " "
                printarr(slno) = printarr(slno) & ks002Lib.TxtR(Format(Pamt, "0.00"), 12) & " "

                slno = slno + 1
                Pline = Pline + 1

            Next loopvariable1

            ' The padding loop runs from Pline to 25 inclusive, so the last page ends at Pline 26.
            ' For example, Pline 20 gives 6 blank lines. A page already at 25 gets no padding.
            If Pline < 25 Then
                For loopvariable1 = Pline To 25
                    printarr(slno) = ""
                    slno = slno + 1
                    Pline = Pline + 1
                Next loopvariable1
            End If

            ' nol is the character count of the formatted total and is passed as the width for the
            ' dash run above it. A total of 1234.5 formats as "1234.50", so nol is 7.
            nol = Len(Trim(Format(Preq, "0.00")))
            printarr(slno) = ks002Lib.TxtR("                           " & ks002Lib.TxtR("----------------------", nol), 131)
            slno = slno + 1
            Pline = Pline + 1
            printarr(slno) = ks002Lib.TxtR("Approximate Indent Value : " & Format(Preq, "0.00"), 131)
            slno = slno + 1
            Pline = Pline + 1
            printarr(slno) = "-----------------------------------------------------------------------------------------------------------------------------------" & dchr.Coff
            slno = slno + 1
            Pline = Pline + 1

            printarr(slno) = "Indent By :  " & ks002Lib.TxtL(dsetM.Tables(0).Rows(0).ItemArray(4), 32)

            slno = slno + 1
            Pline = Pline + 1
            ' Carriage returns and line feeds become spaces so that remarks entered over several
            ' lines print on the single Remarks row.
            Dim yy As String = dsetM.Tables(0).Rows(0).ItemArray(5)
            yy = Replace(yy, Chr(13), " ")
            yy = Replace(yy, Chr(10), " ")
            printarr(slno) = "Remarks   :  " & dchr.Con & ks002Lib.TxtL(yy, 60) & dchr.Coff

            ' The three increments skip two slots, which stay empty and print as blank lines above
            ' the signature captions.
            slno = slno + 1
            Pline = Pline + 1
            slno = slno + 1
            Pline = Pline + 1
            slno = slno + 1
            Pline = Pline + 1

            printarr(slno) = "Prepaired By                Approved By              Authorised Signature"
            slno = slno + 1
            Pline = Pline + 1

            printarr(slno) = dchr.Con & "-----------------------------------------------------------------------------------------------------------------------------------" & dchr.Coff
            slno = slno + 1
            Pline = Pline + 1

            ' The server timestamp line ends with a form feed, which ejects the last page.
            printarr(slno) = dchr.Con & ks002Lib.TxtL(ServerDateTime, 30) & dchr.Coff & Chr(12)
            slno = slno + 1
            Pline = Pline + 1
            ' Only the reset of the Pline field matters after this point. slno is local and goes
            ' out of scope.
            slno = 0
            Pline = 0


            ' Both branches end with WriteAllLines, which replaces the file's contents. The array
            ' is written in full, including any unused slots after the footer. The C:\Temp1 folder
            ' must already exist, or the write fails into the Catch.
            If System.IO.File.Exists("C:\Temp1\Indent.txt") = True Then
                System.IO.File.WriteAllLines("C:\Temp1\Indent.txt", printarr)
            Else
                Dim sw As New StreamWriter("C:\Temp1\Indent.txt")
                sw.Close()
                System.IO.File.WriteAllLines("C:\Temp1\Indent.txt", printarr)
            End If

            ' The file path and the ",,,0" suffix are passed together as one argument string.
            System.Diagnostics.Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\Indent.txt,,,0")

        Catch ex As Exception
            ' The full exception text, stack trace included, is shown, and the method then
            ' returns.
            MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

    
    ''' <summary>
    ''' The button's enabled state is recomputed from URights.Printing on every click. A value of 0
    ''' disables the button and nothing prints.
    ''' </summary>
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then Exit Sub

        ' Only the combo text "1" to "4" starts a print, each value with its own routine. Any
        ' other text does nothing.
        If cmbprint.Text = "1" Then
            printPeviewWin()
        ElseIf cmbprint.Text = "2" Then
            PrintPeview()
        ElseIf cmbprint.Text = "3" Then
            printPreviewWin()
        ElseIf cmbprint.Text = "4" Then
            PrintFormat4()
        End If
    End Sub

    
    Private Sub txtserchindentno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtserchindentno.KeyPress
        ' The typed character is replaced by whatever onlynum returns for its character code.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
    End Sub

    
    Private Sub DGV_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DGV.KeyPress
        ' Only the Enter key loads a record, and nothing happens when the grid has no current row.
        If Asc(e.KeyChar) = 13 Then
            Dim valstr1 As String
            If Asc(e.KeyChar) = 13 Then
                If DGV.CurrentRow Is Nothing Then Exit Sub
                valstr1 = DGV.CurrentRow.Index
                ' The row read is the one before the current row. Its second cell gives cdno and
                ' its first gives ser, and an empty cdno stops the load.
                valstr1 = Convert.ToString(Convert.ToInt16(valstr1) - 1)
                cdno = DGV.Rows(valstr1).Cells(1).Value
                ser = DGV.Rows(valstr1).Cells(0).Value
                If cdno = "" Then Exit Sub
                filltextbox(cdno)
                gridtxtdepartment.TextBox1.Focus()
            End If
        End If
    End Sub

    Public Sub SetFromToDate()
        Dim fromdt As String
        Dim filterby As Integer

        ' In the VB6 Format pattern "mm" after "dd" means month, so fromdt is the server date as
        ' day/month/year.
        fromdt = Microsoft.VisualBasic.Compatibility.VB6.Format(ServerDateTime, "dd/mm/yyyy")

        Dim aa As String = accountye

        Dim strarr() As String

        strarr = aa.Split(New Char() {" "c})


        ' accountye is split on spaces, and tokens 0 and 5 are used as the start and end of the
        ' account year. A server date inside that range sets the filter to the month given by
        ' sermon and seryear, up to today. A date outside it sets the filter to the whole year.
        If CDate(fromdt) < CDate(strarr(0)) OrElse CDate(fromdt) > CDate(strarr(5)) Then
            filterby = 0
        Else
            filterby = 1
        End If

        If filterby <> 0 Then
            dtprickerfrom.Text = "01" & "/" & sermon & "/" & seryear
            dtpickerto.Text = fromdt
        Else
            dtprickerfrom.Text = strarr(0)
            dtpickerto.Text = strarr(5)
        End If
    End Sub


    ''' <summary>
    ''' Returns the INI value, or DefaultValue when the key is absent, because
    ''' GetPrivateProfileString copies the default into the buffer and returns its length. Only an
    ''' empty result gives zero and so "".
    ''' </summary>
    Public Function INIRead(ByVal INIPath As String, _
                           ByVal SectionName As String, _
                           ByVal KeyName As String, _
                           ByVal DefaultValue As String) As String

        ' Declare local variables
        Dim WorkingVal As Int32
        ' The 1024-space buffer caps the value, since the API truncates longer strings to fit the
        ' buffer.
        Dim TheValue As String = Space(1024)

        ' Read the INI file, enter return value in WorkingVal
        WorkingVal = GetPrivateProfileString(SectionName, _
        KeyName, _
        DefaultValue, _
        TheValue, _
        TheValue.Length, _
        INIPath)

        ' If the return is 0, return an empty string, else
        ' return TheValue
        If WorkingVal > 0 Then
            ' The return value is the number of characters copied, so the substring drops the
            ' unused padding.
            Return TheValue.Substring(0, WorkingVal)
        Else
            Return ""
        End If

    End Function
    ' ******************************
    '  Name: INIWrite
    ' ******************************
    Public Sub INIWrite(ByVal INIPath As String, _
                        ByVal SectionName As String, _
                        ByVal KeyName As String, _
                        ByVal TheValue As String)

        ' The API's success result is ignored, so a failed write goes unreported.
        WritePrivateProfileString(SectionName, _
        KeyName, _
        TheValue, _
        INIPath)

    End Sub

    
    Private Sub cmbindenttype_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbindenttype.TextChanged
        ' Every text change writes straight to the INI file at sPath. Clearing the box stores
        ' "P.O." rather than an empty type.
        If cmbindenttype.Text = "" Then
            INIWrite(sPath, "Indent_Type", "Type", "P.O.")
        Else
            INIWrite(sPath, "Indent_Type", "Type", cmbindenttype.Text)
        End If

    End Sub

    Private Sub gridtxtentno_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtentno.TKeyPress
        ' Enter loads the typed entry number through filltextbox, then save and delete are
        ' disabled for the record that was looked up.
        If Asc(e.KeyChar) = 13 Then
            filltextbox(gridtxtentno.TextBox1.Text)
            gridtxtentno.gridvis()
            btnsave1.Enabled = False
            btndelete1.Enabled = False
        End If
    End Sub

End Class
End Namespace
