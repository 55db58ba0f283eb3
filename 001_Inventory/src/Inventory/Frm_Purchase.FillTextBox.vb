' Loads a saved purchase entry back into the purchase form. filltextbox reads the entry's item
' lines from TrnPurL joined with MstItm into the MSF grid. It picks one of three column layouts
' from the text of cbpurchasetype, then sums the grid's ItAmt column into the amount, rounded net
' amount and round-off boxes while g is 0. Next it reads the tp1..ta14 pairs of the matching
' TrnPur row into columns 3 and 4 of MSF1 and moves focus to the head grid's text box. The shared
' connection cn is opened and closed once per query, so it must be closed when the method is
' entered.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient


Namespace Inventory
Partial Public Class Frm_Purchase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills both grids for one entry. The parameter no keys only the TrnPur query; the line-item
    ''' queries filter on txtcode.Text, so the two must name the same entry. Records are written
    ''' from the grid's current MSF.Row downward, so MSF must already point at the first row to
    ''' fill. A cell that a record leaves unset keeps whatever text it held before.
    ''' </summary>
    Public Sub filltextbox(ByVal no As Integer)
        txtinvoiceno.Text = ""

        Dim Value As Double
        Dim Entset As String
        Dim i, k As Integer
        ' Entset carries no as text for the @entset parameter of the TrnPur query.
        Entset = Convert.ToString(no)
        ' The comparison is exact and case-sensitive, so any other text, including an empty box,
        ' takes the last layout.
        If cbpurchasetype.Text = "REGULAR" Then
            ' Seventeen columns are selected. Ordinal 2 (MstItm.Unit) is never read below.
            ' Ordering by autono makes the grid rows follow autono order.
            sql = " SELECT MstItm.CdItem,MstItm.ItemNme , MstItm.Unit,TrnPurl.ItmDesc,TrnPurl.ItQty,TrnPurl.Rate,TrnPurl.Disper,TrnPurl.DisAmt,TrnPurl.SkimPer,TrnPurl.SkimAmt,TrnPurl.VatPer,TrnPurl.VatAmt,TrnPurl.ItAmt,TrnPurl.Unit,TrnPurl.Frpieces,TrnPurl.AVatPer,TrnPurl.AVatAmt" & _
                   " FROM TrnPurL INNER JOIN  MstItm ON TrnPurL.CdItem = MstItm.CdItem " & _
                   " Where TrnPurl.entno = @entno Order by TrnPurl.autono "
            cmd1 = New SqlCommand(sql, cn)
            ' The entry number comes from txtcode.Text here, not from no.
            cmd1.Parameters.AddWithValue("@entno", txtcode.Text)
            ' Open throws InvalidOperationException if cn is already open, so every earlier path
            ' must have closed it.
            cn.Open()
            dr1 = cmd1.ExecuteReader()
            Dim value1 As String
            Dim value6 As Double
            Dim value7, value18 As Long
            Dim value27 As Integer
            Dim value40 As Double
            Dim Value3 As String
            ' i numbers the records 1, 2, 3 and so on in grid column 1; only this branch writes
            ' that serial.
            i = 0
            While dr1.Read
                i = i + 1
                MSF.set_TextMatrix(MSF.Row, 1, i.ToString)

                ' A field is copied only if it is not DBNull and its text is not a single space.
                ' And evaluates both sides, which does no harm because Convert.ToString turns
                ' DBNull into an empty string. A skipped field leaves that grid cell unchanged.
                If (Not Convert.ToString(dr1.GetValue(0)) = " ") And (Not dr1.IsDBNull(0)) Then
                    ' Option Strict Off lets the Int32 result (and the Double results further
                    ' down) be assigned to the String value1 by implicit conversion.
                    value1 = dr1.GetInt32(0)
                    MSF.set_TextMatrix(MSF.Row, 0, value1.ToString)
                End If

                If (Not Convert.ToString(dr1.GetValue(1)) = " ") And (Not dr1.IsDBNull(1)) Then
                    value1 = dr1.GetString(1)
                    MSF.set_TextMatrix(MSF.Row, 4, value1.ToString)
                End If

                ' ItmDesc, ordinal 3, goes to column 6, right after ItemNme in column 4.
                If (Not Convert.ToString(dr1.GetValue(3)) = " ") And (Not dr1.IsDBNull(3)) Then
                    value1 = dr1.GetString(3)
                    MSF.set_TextMatrix(MSF.Row, 6, value1.ToString)
                End If

                If (Not Convert.ToString(dr1.GetValue(4)) = " ") And (Not dr1.IsDBNull(4)) Then
                    ' The numeric fields map to even columns: ItQty 22, Rate 24, Disper 26, DisAmt
                    ' 28, SkimPer 30, SkimAmt 32, VatPer 34, VatAmt 36, ItAmt 38. GetDouble needs
                    ' each of them to be a SQL float column; any other type throws
                    ' InvalidCastException.
                    value6 = dr1.GetDouble(4)
                    MSF.set_TextMatrix(MSF.Row, 22, value6.ToString)
                End If

                If (Not Convert.ToString(dr1.GetValue(5)) = " ") And (Not dr1.IsDBNull(5)) Then
                    value6 = dr1.GetDouble(5)
                    MSF.set_TextMatrix(MSF.Row, 24, value6.ToString)

                End If

                If (Not Convert.ToString(dr1.GetValue(6)) = " ") And (Not dr1.IsDBNull(6)) Then
                    value6 = dr1.GetDouble(6)
                    MSF.set_TextMatrix(MSF.Row, 26, value6.ToString)
                End If

                If (Not Convert.ToString(dr1.GetValue(7)) = " ") And (Not dr1.IsDBNull(7)) Then
                    value6 = dr1.GetDouble(7)
                    MSF.set_TextMatrix(MSF.Row, 28, value6.ToString)
                End If

                If (Not Convert.ToString(dr1.GetValue(8)) = " ") And (Not dr1.IsDBNull(8)) Then
                    value6 = dr1.GetDouble(8)
                    MSF.set_TextMatrix(MSF.Row, 30, value6.ToString)
                End If


                If (Not Convert.ToString(dr1.GetValue(9)) = " ") And (Not dr1.IsDBNull(9)) Then
                    value6 = dr1.GetDouble(9)
                    MSF.set_TextMatrix(MSF.Row, 32, value6.ToString)
                End If

                If (Not Convert.ToString(dr1.GetValue(10)) = " ") And (Not dr1.IsDBNull(10)) Then
                    value6 = dr1.GetDouble(10)
                    MSF.set_TextMatrix(MSF.Row, 34, value6.ToString)
                End If

                If (Not Convert.ToString(dr1.GetValue(11)) = " ") And (Not dr1.IsDBNull(11)) Then
                    value6 = dr1.GetDouble(11)
                    MSF.set_TextMatrix(MSF.Row, 36, value6.ToString)
                End If

                If (Not Convert.ToString(dr1.GetValue(12)) = " ") And (Not dr1.IsDBNull(12)) Then
                    value6 = dr1.GetDouble(12)
                    MSF.set_TextMatrix(MSF.Row, 38, value6.ToString)
                End If
                ' TrnPurl.Unit, not MstItm.Unit, is the unit shown in column 8.
                If (Not Convert.ToString(dr1.GetValue(13)) = " ") And (Not dr1.IsDBNull(13)) Then
                    value1 = dr1.GetString(13)
                    MSF.set_TextMatrix(MSF.Row, 8, value1.ToString)
                End If

                ' Frpieces is read as Double and stored as text in column 20 through the String
                ' value1.
                If (Not Convert.ToString(dr1.GetValue(14)) = " ") And (Not dr1.IsDBNull(14)) Then
                    value1 = dr1.GetDouble(14)
                    MSF.set_TextMatrix(MSF.Row, 20, value1.ToString)
                End If


                ' AVatPer goes to column 39 and AVatAmt to column 37, outside the even pattern
                ' used above.
                If (Not Convert.ToString(dr1.GetValue(15)) = " ") And (Not dr1.IsDBNull(15)) Then
                    value6 = dr1.GetDouble(15)
                    MSF.set_TextMatrix(MSF.Row, 39, value6.ToString)
                End If
                If (Not Convert.ToString(dr1.GetValue(16)) = " ") And (Not dr1.IsDBNull(16)) Then
                    value6 = dr1.GetDouble(16)
                    MSF.set_TextMatrix(MSF.Row, 37, value6.ToString)
                End If


                ' Column 22 (ItQty) is copied into column 40. The cell text is converted to Double
                ' implicitly, so a blank or non-numeric cell here throws InvalidCastException.
                Value = MSF.get_TextMatrix(MSF.Row, 22)
                MSF.set_TextMatrix(MSF.Row, 40, Value.ToString)
                ' The row is added before Row moves onto it, so Row always stays within the grid.
                ' After the loop the grid ends with one empty row past the last record.
                MSF.Rows = MSF.Rows + 1
                MSF.Row = MSF.Row + 1

            End While
            ' Totals are recomputed only when the field g is 0; otherwise the amount boxes keep
            ' their current values.
            If g = 0 Then
                g = 0
                Dim TOTAL As Double
                Dim j0 As Long
                TOTAL = 0
                ' Sums ItAmt (column 38) over every row from 1 down. This includes rows that were
                ' already in the grid before this call and the trailing empty row. Val reads an
                ' empty or non-numeric cell as 0 instead of failing.
                For j0 = 1 To MSF.Rows - 1
                    TOTAL += Val(MSF.get_TextMatrix(j0, 38))
                Next
                txtamt.Text = TOTAL
                netamt = txtamt.Text
                ' Decimal.Round with no mode rounds half to even. Items of 100.50 and 200.25 total
                ' 300.75, giving a net of 301 and a round-off of -0.25. A total of 300.50 rounds
                ' down to 300, while 301.50 rounds up to 302.
                txtnetamt.Text = Decimal.Round(txtamt.Text)
                ' Only this branch formats the round-off with two decimals, so -0.25 shows as
                ' "-0.25". The other two branches assign the difference without Format.
                txtrndoff.Text = Format(netamt - Convert.ToDecimal(txtnetamt.Text), "0.00")

            End If
            cn.Close()

        ElseIf cbpurchasetype.Text = "PESTISIDE" Then
            ' This layout adds MfgComp, BatchNo and ExpDt at ordinals 14 to 16. That moves
            ' Frpieces, AVatPer and AVatAmt to ordinals 17, 18 and 19, so the reads below differ
            ' from the REGULAR mapping from ordinal 14 on.
            sql = " SELECT MstItm.CdItem,MstItm.ItemNme , MstItm.Unit,TrnPurl.ItmDesc,TrnPurl.ItQty,TrnPurl.Rate,TrnPurl.Disper,TrnPurl.DisAmt,TrnPurl.SkimPer,TrnPurl.SkimAmt,TrnPurl.VatPer,TrnPurl.VatAmt,TrnPurl.ItAmt,TrnPurl.Unit,TrnPurl.MfgComp,TrnPurl.BatchNo,TrnPurl.ExpDt,TrnPurl.Frpieces,TrnPurl.AVatPer,TrnPurl.AVatAmt" & _
                              " FROM TrnPurL INNER JOIN  MstItm ON TrnPurL.CdItem = MstItm.CdItem " & _
                              " Where TrnPurl.entno = @entno Order by TrnPurl.autono "
            cmd1 = New SqlCommand(sql, cn)
            cmd1.Parameters.AddWithValue("@entno", txtcode.Text)
            cn.Open()
            dr1 = cmd1.ExecuteReader()

            Dim Value1, Value8 As String
            Dim value6 As Double
            Dim Value2 As Integer
            Dim Value7, Value18 As Long
            Dim Value27 As Integer
            Dim Value40 As Double
            Dim Value3, Value10 As String
            ' Unlike the REGULAR loop, this one writes no serial number into column 1.
            While dr1.Read

                If (Not Convert.ToString(dr1.GetValue(0)) = " ") And (Not dr1.IsDBNull(0)) Then
                    Value1 = dr1.GetInt32(0)
                    MSF.set_TextMatrix(MSF.Row, 0, Value1.ToString)
                End If

                If (Not Convert.ToString(dr1.GetValue(1)) = " ") And (Not dr1.IsDBNull(1)) Then
                    Value1 = dr1.GetString(1)
                    MSF.set_TextMatrix(MSF.Row, 4, Value1.ToString)
                End If

                If (Not Convert.ToString(dr1.GetValue(3)) = " ") And (Not dr1.IsDBNull(3)) Then
                    Value1 = dr1.GetString(3)
                    MSF.set_TextMatrix(MSF.Row, 6, Value1.ToString)
                End If

                If (Not Convert.ToString(dr1.GetValue(4)) = " ") And (Not dr1.IsDBNull(4)) Then
                    value6 = dr1.GetDouble(4)
                    MSF.set_TextMatrix(MSF.Row, 22, value6.ToString)
                End If

                If (Not Convert.ToString(dr1.GetValue(5)) = " ") And (Not dr1.IsDBNull(5)) Then
                    value6 = dr1.GetDouble(5)
                    MSF.set_TextMatrix(MSF.Row, 24, value6.ToString)

                End If

                If (Not Convert.ToString(dr1.GetValue(6)) = " ") And (Not dr1.IsDBNull(6)) Then
                    value6 = dr1.GetDouble(6)
                    MSF.set_TextMatrix(MSF.Row, 26, value6.ToString)
                End If

                If (Not Convert.ToString(dr1.GetValue(7)) = " ") And (Not dr1.IsDBNull(7)) Then
                    value6 = dr1.GetDouble(7)
                    MSF.set_TextMatrix(MSF.Row, 28, value6.ToString)
                End If

                If (Not Convert.ToString(dr1.GetValue(8)) = " ") And (Not dr1.IsDBNull(8)) Then
                    value6 = dr1.GetDouble(8)
                    MSF.set_TextMatrix(MSF.Row, 30, value6.ToString)
                End If


                If (Not Convert.ToString(dr1.GetValue(9)) = " ") And (Not dr1.IsDBNull(9)) Then
                    value6 = dr1.GetDouble(9)
                    MSF.set_TextMatrix(MSF.Row, 32, value6.ToString)
                End If

                If (Not Convert.ToString(dr1.GetValue(10)) = " ") And (Not dr1.IsDBNull(10)) Then
                    value6 = dr1.GetDouble(10)
                    MSF.set_TextMatrix(MSF.Row, 34, value6.ToString)
                End If

                If (Not Convert.ToString(dr1.GetValue(11)) = " ") And (Not dr1.IsDBNull(11)) Then
                    value6 = dr1.GetDouble(11)
                    MSF.set_TextMatrix(MSF.Row, 36, value6.ToString)
                End If

                If (Not Convert.ToString(dr1.GetValue(12)) = " ") And (Not dr1.IsDBNull(12)) Then
                    value6 = dr1.GetDouble(12)
                    MSF.set_TextMatrix(MSF.Row, 38, value6.ToString)
                End If
                If (Not Convert.ToString(dr1.GetValue(13)) = " ") And (Not dr1.IsDBNull(13)) Then
                    Value1 = dr1.GetString(13)
                    MSF.set_TextMatrix(MSF.Row, 8, Value1.ToString)
                End If

                ' MfgComp is read as a string and shown in column 14.
                If (Not Convert.ToString(dr1.GetValue(14)) = " ") And (Not dr1.IsDBNull(14)) Then
                    Value10 = dr1.GetString(14)
                    MSF.set_TextMatrix(MSF.Row, 14, Value10.ToString)
                End If
                ' BatchNo is read with GetInt32, so the column must be a SQL int or the read
                ' throws; its text goes to column 16.
                If (Not Convert.ToString(dr1.GetValue(15)) = " ") And (Not dr1.IsDBNull(15)) Then
                    Value2 = dr1.GetInt32(15)
                    MSF.set_TextMatrix(MSF.Row, 16, Value2.ToString)
                End If
                ' ExpDt is read with GetString, so it must be stored as character data rather than
                ' a date type, or the read throws InvalidCastException. Its text goes to column
                ' 18.
                If (Not Convert.ToString(dr1.GetValue(16)) = " ") And (Not dr1.IsDBNull(16)) Then
                    If dr1.GetString(16) = "" Then
                        Value8 = ""
                    Else
                        Value8 = dr1.GetString(16)
                    End If
                    MSF.set_TextMatrix(MSF.Row, 18, Value8.ToString)
                End If
                ' Frpieces is at ordinal 17 in this layout and still lands in column 20.
                If (Not Convert.ToString(dr1.GetValue(17)) = " ") And (Not dr1.IsDBNull(17)) Then
                    Value1 = dr1.GetDouble(17)
                    MSF.set_TextMatrix(MSF.Row, 20, Value1.ToString)
                End If


                ' AVatPer and AVatAmt come from ordinals 18 and 19 but fill the same columns 39
                ' and 37 as in the other layouts.
                If (Not Convert.ToString(dr1.GetValue(18)) = " ") And (Not dr1.IsDBNull(18)) Then
                    value6 = dr1.GetDouble(18)
                    MSF.set_TextMatrix(MSF.Row, 39, value6.ToString)
                End If
                If (Not Convert.ToString(dr1.GetValue(19)) = " ") And (Not dr1.IsDBNull(19)) Then
                    value6 = dr1.GetDouble(19)
                    MSF.set_TextMatrix(MSF.Row, 37, value6.ToString)
                End If


                Value = MSF.get_TextMatrix(MSF.Row, 22)
                MSF.set_TextMatrix(MSF.Row, 40, Value.ToString)
                MSF.Rows = MSF.Rows + 1
                MSF.Row = MSF.Row + 1

            End While
            If g = 0 Then
                g = 0
                Dim TOTAL As Double
                Dim j0 As Long
                TOTAL = 0
                For j0 = 1 To MSF.Rows - 1
                    TOTAL += Val(MSF.get_TextMatrix(j0, 38))
                Next
                txtamt.Text = TOTAL
                netamt = txtamt.Text
                txtnetamt.Text = Decimal.Round(txtamt.Text)
                txtrndoff.Text = netamt - Convert.ToDecimal(txtnetamt.Text)

            End If
            cn.Close()

        Else
            ' Any purchase type other than REGULAR and PESTISIDE uses the same seventeen-column
            ' query and grid mapping as REGULAR, but without the serial in column 1.
            sql = " SELECT MstItm.CdItem,MstItm.ItemNme , MstItm.Unit,TrnPurl.ItmDesc,TrnPurl.ItQty,TrnPurl.Rate,TrnPurl.Disper,TrnPurl.DisAmt,TrnPurl.SkimPer,TrnPurl.SkimAmt,TrnPurl.VatPer,TrnPurl.VatAmt,TrnPurl.ItAmt,TrnPurl.Unit,TrnPurl.Frpieces,TrnPurl.AVatPer,TrnPurl.AVatAmt" & _
                  " FROM TrnPurL INNER JOIN  MstItm ON TrnPurL.CdItem = MstItm.CdItem " & _
                  " Where TrnPurl.entno = @entno Order by TrnPurl.autono "
            cmd1 = New SqlCommand(sql, cn)
            cmd1.Parameters.AddWithValue("@entno", txtcode.Text)
            cn.Open()
            dr1 = cmd1.ExecuteReader()

            Dim Value1 As String
            Dim value6, value16 As Double
            Dim value7, value18 As Long
            Dim Value27 As Integer
            Dim Value40 As Double
            Dim Value3 As String
            While dr1.Read

                If (Not Convert.ToString(dr1.GetValue(0)) = " ") And (Not dr1.IsDBNull(0)) Then
                    Value1 = dr1.GetInt32(0)
                    MSF.set_TextMatrix(MSF.Row, 0, Value1.ToString)
                End If

                If (Not Convert.ToString(dr1.GetValue(1)) = " ") And (Not dr1.IsDBNull(1)) Then
                    Value1 = dr1.GetString(1)
                    MSF.set_TextMatrix(MSF.Row, 4, Value1.ToString)
                End If

                If (Not Convert.ToString(dr1.GetValue(3)) = " ") And (Not dr1.IsDBNull(3)) Then
                    Value1 = dr1.GetString(3)
                    MSF.set_TextMatrix(MSF.Row, 6, Value1.ToString)
                End If

                ' This branch reads the numeric fields into value16 rather than value6; the
                ' ordinals and target columns match the REGULAR branch.
                If (Not Convert.ToString(dr1.GetValue(4)) = " ") And (Not dr1.IsDBNull(4)) Then
                    value16 = dr1.GetDouble(4)
                    MSF.set_TextMatrix(MSF.Row, 22, value16.ToString)
                End If

                If (Not Convert.ToString(dr1.GetValue(5)) = " ") And (Not dr1.IsDBNull(5)) Then
                    value16 = dr1.GetDouble(5)
                    MSF.set_TextMatrix(MSF.Row, 24, value16.ToString)

                End If

                If (Not Convert.ToString(dr1.GetValue(6)) = " ") And (Not dr1.IsDBNull(6)) Then
                    value16 = dr1.GetDouble(6)
                    MSF.set_TextMatrix(MSF.Row, 26, value16.ToString)
                End If

                If (Not Convert.ToString(dr1.GetValue(7)) = " ") And (Not dr1.IsDBNull(7)) Then
                    value16 = dr1.GetDouble(7)
                    MSF.set_TextMatrix(MSF.Row, 28, value16.ToString)
                End If

                If (Not Convert.ToString(dr1.GetValue(8)) = " ") And (Not dr1.IsDBNull(8)) Then
                    value16 = dr1.GetDouble(8)
                    MSF.set_TextMatrix(MSF.Row, 30, value16.ToString)
                End If


                If (Not Convert.ToString(dr1.GetValue(9)) = " ") And (Not dr1.IsDBNull(9)) Then
                    value16 = dr1.GetDouble(9)
                    MSF.set_TextMatrix(MSF.Row, 32, value16.ToString)
                End If

                If (Not Convert.ToString(dr1.GetValue(10)) = " ") And (Not dr1.IsDBNull(10)) Then
                    value16 = dr1.GetDouble(10)
                    MSF.set_TextMatrix(MSF.Row, 34, value16.ToString)
                End If

                If (Not Convert.ToString(dr1.GetValue(11)) = " ") And (Not dr1.IsDBNull(11)) Then
                    value16 = dr1.GetDouble(11)
                    MSF.set_TextMatrix(MSF.Row, 36, value16.ToString)
                End If

                If (Not Convert.ToString(dr1.GetValue(12)) = " ") And (Not dr1.IsDBNull(12)) Then
                    value16 = dr1.GetDouble(12)
                    MSF.set_TextMatrix(MSF.Row, 38, value16.ToString)
                End If
                If (Not Convert.ToString(dr1.GetValue(13)) = " ") And (Not dr1.IsDBNull(13)) Then
                    Value1 = dr1.GetString(13)
                    MSF.set_TextMatrix(MSF.Row, 8, Value1.ToString)
                End If

                If (Not Convert.ToString(dr1.GetValue(14)) = " ") And (Not dr1.IsDBNull(14)) Then
                    Value1 = dr1.GetDouble(14)
                    MSF.set_TextMatrix(MSF.Row, 20, Value1.ToString)
                End If


                If (Not Convert.ToString(dr1.GetValue(15)) = " ") And (Not dr1.IsDBNull(15)) Then
                    value16 = dr1.GetDouble(15)
                    MSF.set_TextMatrix(MSF.Row, 39, value16.ToString)
                End If
                If (Not Convert.ToString(dr1.GetValue(16)) = " ") And (Not dr1.IsDBNull(16)) Then
                    value16 = dr1.GetDouble(16)
                    MSF.set_TextMatrix(MSF.Row, 37, value16.ToString)
                End If


                ' The ItQty cell is converted into value16 before it is copied to column 40, so a
                ' blank cell throws here too.
                value16 = MSF.get_TextMatrix(MSF.Row, 22)
                MSF.set_TextMatrix(MSF.Row, 40, value16.ToString)
                MSF.Rows = MSF.Rows + 1
                MSF.Row = MSF.Row + 1

            End While
            If g = 0 Then
                g = 0
                Dim TOTAL As Double
                Dim j0 As Long
                TOTAL = 0
                For j0 = 1 To MSF.Rows - 1
                    TOTAL += Val(MSF.get_TextMatrix(j0, 38))
                Next
                txtamt.Text = TOTAL
                netamt = txtamt.Text
                txtnetamt.Text = Decimal.Round(txtamt.Text)
                txtrndoff.Text = netamt - Convert.ToDecimal(txtnetamt.Text)

            End If


            cn.Close()

        End If
        ' The header row holds fourteen tp/ta pairs, selected in pair order so that pair n sits at
        ' ordinals 2(n-1) and 2(n-1)+1.
        cmd = New SqlCommand("select tp1,ta1,tp2,ta2,tp3,ta3,tp4,ta4,tp5,ta5,tp6,ta6,tp7,ta7,tp8,ta8,tp9,ta9,tp10,ta10,tp11,ta11,tp12,ta12,tp13,ta13,tp14,ta14 from TrnPur where EntNo = @entset", cn)
        cmd.Parameters.AddWithValue("@entset", Entset)

        cn.Open()

        ' This reader is separate from dr1, whose connection use ended with the cn.Close above; cn
        ' is reopened just before this call.
        dr = cmd.ExecuteReader()

        Dim j, l As Integer

        j = 1
        l = 0
        ' If no TrnPur row has this EntNo, MSF1 is left as it was.
        If dr.Read Then
            ' Grid row j takes pair j: row 1 reads ordinals 0 and 1 (tp1, ta1), and row 3 reads 4
            ' and 5 (tp3, ta3). With 28 columns, MSF1 can have at most 14 rows below row 0 before
            ' GetValue runs past the last ordinal.
            For j = 1 To MSF1.Rows - 1
                ' tp values go to column 3 and ta values to column 4. A DBNull or single-space
                ' value leaves that cell's existing text in place.
                If (Not Convert.ToString(dr.GetValue(l)) = " ") And (Not IsDBNull(dr.GetValue(l))) Then
                    Value = dr.GetDouble(l)
                    MSF1.set_TextMatrix(j, 3, Value.ToString)
                Else
                    Value = 0
                End If
                If (Not Convert.ToString(dr.GetValue(l + 1)) = " ") And (Not IsDBNull(dr.GetValue(l + 1))) Then
                    Value = dr.GetDouble(l + 1)
                    MSF1.set_TextMatrix(j, 4, Value.ToString)
                Else
                    Value = 0
                End If
                ' l advances by two so each grid row consumes exactly one tp/ta pair.
                l = l + 2
                If j = MSF1.Rows Then

                    cn.Close()
                    Exit Sub
                End If
            Next
        End If
        ' The reader dr is not closed separately; closing cn ends it along with the connection.
        cn.Close()

        ' Focus moves to the head grid's text box only after both grids and the amount boxes are
        ' filled.
        GridtxtPurHead.TextBox1.Focus()
    End Sub



End Class
End Namespace
