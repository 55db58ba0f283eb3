' Computes the tax lines of a goods receipt grid and loads a commodity's tax structure into a
' grid. Tax_Calc walks the MSFTax rows from top to bottom. For each row it passes the percent and
' amount to the SC1 script engine as variables named Tp and Ta followed by the row's code from
' column 7. A row's formula in column 5 can therefore use the assessable value Ass and the amounts
' of rows above it. Flex_Data_1 finds the commodity's id, picks the tax entry in force on the
' receipt date and fills MSF001 using the same column positions that Tax_Calc reads: sign,
' percent, amount, formula and code. It also stores the rows holding VAT, AVAT, CASH DISCOUNT and
' SKIM DISC in shared fields.
Imports System.Data.SqlClient
Imports ADODB
Imports System.Data.OleDb
Imports MSScriptControl
Namespace Inventory
Partial Public Class Frm_GRN
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Recomputes column 4 (the amount) of each tax row in one of two modes. When cbimtoimvat is
    ''' checked, the code 2, 7 and 8 rows can be filled by summing item grid columns 18, 22 and 24
    ''' instead of from formulas. Otherwise each row is evaluated from its formula, and codes 7 and
    ''' 8 may be based on the assessable value less the code 2 amount. The method sets the shared
    ''' fields cshamt, vtper, avtper, vtamt and avtamt.
    ''' </summary>
    Private Sub Tax_Calc()
        Dim i As Long
        Dim c As Double
        Dim str As String
        ' Val returns 0 for empty or non-numeric text, so the script always gets a number for Ass.
        SC1.ExecuteStatement("Ass = " & Val(txtassval.Text))
        SC1.ExecuteStatement("Qty = 0")
        cshamt = 0
        ' Row 0 is the header. Rows run in order, so in this pass a formula sees fresh Ta values
        ' only for rows above it.
        For i = 1 To MSFTax.Rows - 1
            If cbimtoimvat.Checked = True Then
                SC1.ExecuteStatement("Ass = " & Val(txtassval.Text))
                If MSFTax.TextMatrix(i, 7) = "2" Then
                    str = "0"
                    MSFTax.TextMatrix(i, 4) = str.ToString
                    For j = 1 To MSF.Rows - 1
                        ' The code 2 amount is a running total of item column 18 over all item
                        ' rows, kept as text in column 4 between additions.
                        c = Val(MSFTax.TextMatrix(i, 4)) + Val(MSF.TextMatrix(j, 18))
                        MSFTax.TextMatrix(i, 4) = c.ToString
                    Next
                    ' Joining the sign in column 2 to "1" gives the multiplier: "-" gives "-1",
                    ' which is -1, and "+" gives 1. A sum of 150 with sign "-" becomes -150.
                    c = Math.Abs(Val(c)) * Val(MSFTax.TextMatrix(i, 2) & "1")
                    MSFTax.TextMatrix(i, 4) = c.ToString
                    SC1.ExecuteStatement("Ta" & MSFTax.TextMatrix(i, 7) & " = " & Val(MSFTax.TextMatrix(i, 4)).ToString)
                ElseIf MSFTax.TextMatrix(i, 7) = "7" Then
                    ' When the item grid's current column is 22, code 7 becomes the sum of item
                    ' column 22. The script variable is updated after each addition, so it ends
                    ' with the full total.
                    If (MSF.Col = 22) Then
                        str = "0"
                        MSFTax.TextMatrix(i, 4) = str.ToString
                        For j = 1 To MSF.Rows - 1
                            c = Val(MSFTax.TextMatrix(i, 4)) + Val(MSF.TextMatrix(j, 22))
                            MSFTax.TextMatrix(i, 4) = c.ToString
                            SC1.ExecuteStatement("Ta" & MSFTax.TextMatrix(i, 7) & " = " & Val(MSFTax.TextMatrix(i, 4)).ToString)
                        Next
                    Else
                        ' When item column 22 is hidden (width 0), the amounts of the code 7 and
                        ' code 8 rows are set to zero.
                        If MSF.ColWidth(22) = 0 Then
                            Dim g As Double = 0
                            For j = 1 To MSFTax.Rows - 1
                                If MSFTax.TextMatrix(j, 7) = "7" Then
                                    MSFTax.TextMatrix(j, 4) = g.ToString
                                    SC1.ExecuteStatement("Ta" & MSFTax.TextMatrix(i, 7) & " = " & Val(MSFTax.TextMatrix(i, 4)).ToString)
                                End If
                                If MSFTax.TextMatrix(j, 7) = "8" Then
                                    MSFTax.TextMatrix(j, 4) = g.ToString
                                    SC1.ExecuteStatement("Ta" & MSFTax.TextMatrix(j, 7) & " = " & Val(MSFTax.TextMatrix(j, 4)).ToString)
                                End If
                            Next
                        End If
                    End If
                ElseIf MSFTax.TextMatrix(i, 7) = "8" Then
                    ' This is the same as the code 7 case, but driven by item column 24.
                    If (MSF.Col = 24) Then
                        str = "0"
                        MSFTax.TextMatrix(i, 4) = str.ToString
                        For j = 1 To MSF.Rows - 1
                            c = Val(MSFTax.TextMatrix(i, 4)) + Val(MSF.TextMatrix(j, 24))
                            MSFTax.TextMatrix(i, 4) = c.ToString
                            SC1.ExecuteStatement("Ta" & MSFTax.TextMatrix(i, 7) & " = " & Val(MSFTax.TextMatrix(i, 4)).ToString)
                        Next
                    Else
                        If MSF.ColWidth(24) = 0 Then
                            Dim g As Double = 0
                            For j = 1 To MSFTax.Rows - 1
                                If MSFTax.TextMatrix(j, 7) = "7" Then
                                    MSFTax.TextMatrix(j, 4) = g.ToString
                                    SC1.ExecuteStatement("Ta" & MSFTax.TextMatrix(j, 7) & " = " & Val(MSFTax.TextMatrix(j, 4)).ToString)
                                End If
                                If MSFTax.TextMatrix(j, 7) = "8" Then
                                    MSFTax.TextMatrix(j, 4) = g.ToString
                                    SC1.ExecuteStatement("Ta" & MSFTax.TextMatrix(i, 7) & " = " & Val(MSFTax.TextMatrix(i, 4)).ToString)
                                End If
                            Next
                        End If
                    End If
                Else
                    ' The percent is exposed as a Tp variable before the formula is evaluated, so
                    ' the formula can use it. For example, code 3 with 5 in column 3 runs "Tp3 =
                    ' 5".
                    SC1.ExecuteStatement("Tp" & MSFTax.TextMatrix(i, 7) & " = " & Val(MSFTax.TextMatrix(i, 3)).ToString)
                    ' For rows other than the last, a nonzero percent triggers evaluation and the
                    ' amount is stored without its sign. A zero percent leaves the existing column
                    ' 4 amount as it is.
                    If Val(MSFTax.TextMatrix(i, 3)) <> 0 And i <> MSFTax.Rows - 1 Then
                        c = (SC1.Eval(MSFTax.TextMatrix(i, 5))) * Val(MSFTax.TextMatrix(i, 2) & "1")
                        c = Math.Abs(c)
                        MSFTax.TextMatrix(i, 4) = c.ToString
                    End If
                    ' The last row is always evaluated and keeps the sign multiplier, so its
                    ' amount can be negative.
                    If i = MSFTax.Rows - 1 Then
                        c = (SC1.Eval(MSFTax.TextMatrix(i, 5))) * Val(MSFTax.TextMatrix(i, 2) & "1")
                        MSFTax.TextMatrix(i, 4) = c.ToString
                    End If
                    ' Ta carries the sign only when the percent is nonzero. An amount of 40 with
                    ' sign "-" gives "Ta3 = 40*-1", so later formulas receive -40.
                    If Val(MSFTax.TextMatrix(i, 3)) = 0 Then
                        SC1.ExecuteStatement("Ta" & MSFTax.TextMatrix(i, 7) & " = " & (Val(MSFTax.TextMatrix(i, 4))).ToString())
                    Else
                        SC1.ExecuteStatement("Ta" & MSFTax.TextMatrix(i, 7) & " = " & (Val(MSFTax.TextMatrix(i, 4))).ToString() & "*" & Val(MSFTax.TextMatrix(i, 2) & "1"))
                    End If
                    ' Format yields a string that is converted back to Double. This rounds to two
                    ' decimals, but the Double's ToString drops trailing zeros, so 5.00 is written
                    ' as "5".
                    c = Format(Val(MSFTax.TextMatrix(i, 3)), "0.00")
                    MSFTax.TextMatrix(i, 3) = c.ToString
                    c = Format(Val(MSFTax.TextMatrix(i, 4)), "0.00")
                    MSFTax.TextMatrix(i, 4) = c.ToString
                End If
            Else
                ' In this mode each row's percent is also published as a Tp variable first.
                SC1.ExecuteStatement("Tp" & MSFTax.TextMatrix(i, 7) & " = " & Val(MSFTax.TextMatrix(i, 3)).ToString)
                If Val(MSFTax.TextMatrix(i, 3)) <> 0 And i <> MSFTax.Rows Then
                    ' cshamt is cleared at the start of each call. When it is nonzero, rows 7 and
                    ' 8 are taken from the assessable value less cshamt, not from their formulas.
                    If cshamt = 0 Then
                        c = (SC1.Eval(MSFTax.TextMatrix(i, 5))) * Val(MSFTax.TextMatrix(i, 2) & "1")
                    Else
                        ' For example, with an assessable value of 1000, a code 2 amount of 50 and
                        ' a VAT percent of 5, c = (1000 - 50) * 5 / 100 = 47.5.
                        If MSFTax.TextMatrix(i, 7) = "7" Then
                            vtper = Val(MSFTax.TextMatrix(i, 3))
                            c = (Val(txtassval.Text) - cshamt) * vtper / 100
                        ElseIf MSFTax.TextMatrix(i, 7) = "8" Then
                            avtper = Val(MSFTax.TextMatrix(i, 3))
                            c = (Val(txtassval.Text) - cshamt) * avtper / 100
                        Else
                            c = (SC1.Eval(MSFTax.TextMatrix(i, 5))) * Val(MSFTax.TextMatrix(i, 2) & "1")
                        End If
                    End If
                    MSFTax.TextMatrix(i, 4) = c.ToString
                End If
                ' cshamt is set only when the code 2 row is reached, so code 7 and 8 rows above
                ' it are not reduced by it.
                If MSFTax.TextMatrix(i, 7) = "2" Then
                    ' The amount is stored without its sign, so the subtraction above always
                    ' lowers the base whatever the row's sign.
                    cshamt = Math.Abs(Val(MSFTax.TextMatrix(i, 4)))
                End If
                If MSFTax.TextMatrix(i, 7) = "7" Then
                    ' vtamt and avtamt keep the unsigned code 7 and 8 amounts once the loop
                    ' finishes.
                    vtamt = Math.Abs(Val(MSFTax.TextMatrix(i, 4)))
                End If
                If MSFTax.TextMatrix(i, 7) = "8" Then
                    avtamt = Math.Abs(Val(MSFTax.TextMatrix(i, 4)))
                End If
                If i = MSFTax.Rows Then
                    c = (SC1.Eval(MSFTax.TextMatrix(i, 5))) * Val(MSFTax.TextMatrix(i, 2) & "1")
                    MSFTax.TextMatrix(i, 4) = c.ToString
                End If
                If Val(MSFTax.TextMatrix(i, 3)) = 0 Then
                    SC1.ExecuteStatement("Ta" & MSFTax.TextMatrix(i, 7) & " = " & (Val(MSFTax.TextMatrix(i, 4))).ToString())
                Else
                    SC1.ExecuteStatement("Ta" & MSFTax.TextMatrix(i, 7) & " = " & (Val(MSFTax.TextMatrix(i, 4))).ToString() & "*" & Val(MSFTax.TextMatrix(i, 2) & "1"))
                End If
                c = Format(Val(MSFTax.TextMatrix(i, 3)), "0.00")
                MSFTax.TextMatrix(i, 3) = c.ToString
                If Math.Abs(Val(MSFTax.TextMatrix(i, 4))) < 0 Then
                    str = "0"
                    MSFTax.TextMatrix(i, 4) = str.ToString
                End If
                ' The code 2 amount is written back with its sign applied, so 50 with sign "-"
                ' becomes -50. Other codes are only rounded to two decimals.
                If MSFTax.TextMatrix(i, 7) = "2" Then
                    c = Math.Abs(Val(MSFTax.TextMatrix(i, 4))) * Val(MSFTax.TextMatrix(i, 2) & "1")
                Else
                    c = Format(Val(MSFTax.TextMatrix(i, 4)), "0.00")
                End If
                MSFTax.TextMatrix(i, 4) = c.ToString
            End If
        Next
    End Sub
    ''' <summary>
    ''' Loads the tax structure for the commodity selected in cmbcomd into MSF001. When no COMMODITY
    ''' master entry has that name, it exits with the grid holding a single blank row.
    ''' </summary>
    Private Sub Flex_Data_1()
        Dim MStidC As Integer
        Dim I As Integer
        Dim str As String
        Dim vatdate As String
        Dim i1 As Byte
        Dim qty As Double
        cn2 = cn
        ' Setting Rows to 1 and then 2 clears all data rows and leaves one empty row under the
        ' header.
        MSF001.Rows = 1
        MSF001.Rows = 2
        cmd = New SqlCommand("select mstid from mstgen where MStName = 'COMMODITY' and name = @name " & " Order by Mstid ", cn)
        cmd.Parameters.AddWithValue("@name", cmbcomd.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read = True Then
            ' Only the first match is used, and the ORDER BY makes it the lowest mstid when names
            ' repeat.
            MStidC = dr.GetInt32(0)
        Else
            Exit Sub
        End If
        cn.Close()
        ' An unfilled masked date shows only its separators, and in that case vatdate is left
        ' empty.
        If mtbgrndate.Text.Trim = "/  /" Then
            vatdate = ""
        Else
            vatdate = Convert.ToString(Format(Convert.ToDateTime(mtbgrndate.Text), "dd/MMM/yyyy"))
        End If
        ' The subquery takes the single MstComTax entry with the latest EffDt not after the
        ' receipt date, so the structure in force on that date is loaded, with its fields listed
        ' in DOrder order.
        str = " SELECT MstTaxFeild.*, MstTaxFeildM.TaxName1 AS tname," _
           & "MstTaxFeildM.Taxper1 AS ReportString,MstTaxFeildM.Gujarati AS Category " _
           & " FROM MstTaxFeild INNER JOIN MstTaxFeildM ON MstTaxFeild.SOrder = MstTaxFeildM.Entno " _
           & " WHERE MstTaxFeild.EntNo =  (SELECT TOP 1 Entno FROM MstComTax" _
           & " WHERE Mstid = '" & MStidC & "' " _
           & " AND Effdt <= '" & vatdate & "' ORDER BY EffDt DESC ) " _
           & " ORDER BY MstTaxFeild.DOrder "
        cmd = New SqlCommand(str, cn)
        cn.Open()
        dr = cmd.ExecuteReader
        I = 0
        MSF001.Rows = 1
        MSF001.Rows = 2
        While dr.Read
            ' Each record fills the last, blank row and then a new row is appended. The grid
            ' therefore always ends with one empty row, and column 0 numbers the data rows from 1.
            MSF001.Row = MSF001.Rows - 1
            str = MSF001.Rows - 1
            MSF001.TextMatrix(MSF001.Row, 0) = str.ToString
            str = If(dr.IsDBNull(10), "", dr.GetString(10))
            MSF001.TextMatrix(MSF001.Row, 1) = str.ToString
            ' A null sign defaults to "+", which Tax_Calc turns into a multiplier of 1.
            str = If(dr.IsDBNull(3), "+", dr.GetString(3))
            MSF001.TextMatrix(MSF001.Row, 2) = str.ToString
            ' The If yields text, either "0.00" or the value rounded to two decimals, and that
            ' text is converted to Double before it is written.
            qty = If(dr.IsDBNull(4), "0.00", Format(dr.GetDouble(4), "0.00"))
            MSF001.TextMatrix(MSF001.Row, 3) = qty.ToString
            qty = 0.0
            MSF001.TextMatrix(MSF001.Row, 4) = qty.ToString
            str = If(dr.IsDBNull(5), "", dr.GetString(5))
            MSF001.TextMatrix(MSF001.Row, 5) = str.ToString
            ' Grid column 6 takes reader field 7 and column 7 takes field 6. Column 7 is the code
            ' that Tax_Calc uses to name script variables.
            i1 = If(dr.IsDBNull(7), CByte(0), dr.GetByte(7))
            MSF001.TextMatrix(MSF001.Row, 6) = i1.ToString
            i1 = If(dr.IsDBNull(6), CByte(0), dr.GetByte(6))
            MSF001.TextMatrix(MSF001.Row, 7) = i1.ToString
            i1 = If(dr.IsDBNull(9), CByte(0), dr.GetByte(9))
            MSF001.TextMatrix(MSF001.Row, 8) = i1.ToString
            str = If(dr.IsDBNull(12), "", dr.GetString(12))
            MSF001.TextMatrix(MSF001.Row, 9) = str.ToString
            ' When several rows match a name, the last one wins, because each later match
            ' overwrites the stored row index.
            If dr.GetString(11).ToUpper = "VAT" Then
                vatrow = MSF001.Row
            End If
            If dr.GetString(11).ToUpper = "AVAT" Then
                avatrow = MSF001.Row
            End If
            If dr.GetString(11).ToUpper = "CASH DISCOUNT" Then
                cashrow = MSF001.Row
            End If
            If dr.GetString(11).ToUpper = "SKIM DISC" Then
                skimrow = MSF001.Row
            End If
            MSF001.Rows = MSF001.Rows + 1
            MSF001.Row = MSF001.Row + 1
        End While
    End Sub
End Class
End Namespace
