' KS002 report writer (part of the Inventory program's own KS002 library, written from its callers).
' Set_Repot_Format reads the column layout: the rows of table R_Set1 (FNm, FHeder, Sz, DTyp, Ali, Spc,
' Frmt, Gtot1, Gtot2, BoldGroup1, BoldGroup2, Lt, AllPageTot, FontNm, DupPrintYN, DupPrintField) in the
' order the caller's query gives them. Text_Rpt, HTML_Export and Excel_Export then lay the rows of a
' data recordset out in those columns, with group subtotals (Gtot1 outer, Gtot2 inner group field),
' grand totals (Lt = "Y") and page totals (AllPageTot = "Y", text only), into a .txt, .html or .xls file.
Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Text
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace KS002

    Partial Public Class Class1

        ''' <summary>One report column, from one R_Set1 row.</summary>
        Friend Class Column
            ''' <summary>
            ''' Name of the recordset field the column shows. When it is empty or not a field of the
            ''' data recordset, BuildLines' valueOf gives Nothing and the cell stays blank.
            ''' </summary>
            Public Field As String = ""
            Public Header As String = ""
            ''' <summary>
            ''' Width in characters. Set_Repot_Format raises it to at least 1. It sets the text
            ''' column width, the HTML head width in ch, and with Spc the Excel column width.
            ''' </summary>
            Public Size As Integer = 10
            ''' <summary>
            ''' Set_Repot_Format stores this upper-cased and turns an empty value into "T". Only "N"
            ''' (number) and "D" (date) get special handling anywhere.
            ''' </summary>
            Public DType As String = "T"
            Public Align As String = "L"
            ''' <summary>
            ''' Spaces written after the column in text output. Set_Repot_Format keeps it at 0 or
            ''' more, and Excel_Export adds it to the column width.
            ''' </summary>
            Public Spc As Integer = 1
            ''' <summary>
            ''' VB6 mask that FormatValue uses for "N" and "D" columns. Excel_Export also uses it as
            ''' the cell data format.
            ''' </summary>
            Public Frmt As String = ""
            ''' <summary>
            ''' A non-empty value makes a numeric column carry the outer (Group1) or inner (Group2)
            ''' subtotal. The first of these values that names a recordset field is the group key.
            ''' </summary>
            Public Group1 As String = ""
            Public Group2 As String = ""
            ''' <summary>
            ''' The first non-empty Bold1 or Bold2 in the layout makes that level's subtotal lines
            ''' bold. When it names a recordset field, its value becomes the subtotal label.
            ''' </summary>
            Public Bold1 As String = ""
            Public Bold2 As String = ""
            ''' <summary>
            ''' Total comes from Lt = "Y" and PageTotal from AllPageTot = "Y". Both only take effect
            ''' on numeric columns.
            ''' </summary>
            Public Total As Boolean
            Public PageTotal As Boolean
            Public Font As String = ""
            ''' <summary>
            ''' With DupYN "Y" and a DupField, the value is blanked on rows whose DupField value
            ''' equals that of the row before.
            ''' </summary>
            Public DupYN As String = ""
            Public DupField As String = ""

            ''' <summary>
            ''' A plain equality test is enough because DType was upper-cased on load, so a stored
            ''' "n" still counts as a number.
            ''' </summary>
            Public ReadOnly Property IsNumber As Boolean
                Get
                    Return DType = "N"
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Subtotal kinds as BuildLines emits them. When an outer key changes, the Inner line is
        ''' written before the Outer one.
        ''' </summary>
        Friend Enum LineKind
            Data
            Outer
            Inner
            Grand
        End Enum

        ''' <summary>One report line: a data row, a group subtotal or the grand total.</summary>
        Friend Class ReportLine
            ''' <summary>
            ''' Values holds the raw field value, a Double sum, or Nothing for a blank cell. Texts
            ''' holds the formatted strings. Both have one slot per entry of mColumns.
            ''' </summary>
            Public Kind As LineKind
            Public Values As Object()
            Public Texts As String()
            Public Bold As Boolean
        End Class

        ''' <summary>
        ''' Layout shared by every writer. Set_Repot_Format must fill it before Text_Rpt,
        ''' HTML_Export or Excel_Export; BuildLines throws while it is empty.
        ''' </summary>
        Private mColumns As New List(Of Column)

        ''' <summary>Reads the column layout from the R_Set1 rows of the recordset, from its first to its last row.</summary>
        Public Sub Set_Repot_Format(ByVal rs As ADODB.Recordset)
            ' A new list, so each call replaces the previous layout instead of adding to it.
            mColumns = New List(Of Column)
            ' Field names of the layout recordset, compared ignoring case. col returns "" for any
            ' R_Set1 column the query left out, so a partial layout table still loads.
            Dim names As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For i As Integer = 0 To rs.Fields.Count - 1
                names.Add(rs.Fields(i).Name)
            Next
            Dim col = Function(name As String) As String
                          If Not names.Contains(name) Then Return ""
                          Dim v As Object = rs.Fields(name).Value
                          Return If(v Is Nothing OrElse v Is DBNull.Value, "", CStr(v).Trim())
                      End Function
            ' An empty recordset has BOF and EOF both true and no row to move to, so the move is
            ' skipped. The loop then adds nothing and a later BuildLines throws.
            If Not (rs.BOF AndAlso rs.EOF) Then rs.MoveFirst()
            Do While Not rs.EOF
                Dim c As New Column With {
                    .Field = col("FNm"), .Header = col("FHeder"), .DType = col("DTyp").ToUpperInvariant(),
                    .Align = col("Ali").ToUpperInvariant(), .Frmt = col("Frmt"),
                    .Group1 = col("Gtot1"), .Group2 = col("Gtot2"), .Bold1 = col("BoldGroup1"), .Bold2 = col("BoldGroup2"),
                    .Total = col("Lt").ToUpperInvariant() = "Y", .PageTotal = col("AllPageTot").ToUpperInvariant() = "Y",
                    .Font = col("FontNm"), .DupYN = col("DupPrintYN").ToUpperInvariant(), .DupField = col("DupPrintField")}
                ' Val turns text that does not start with a number into 0, so Sz "abc" gives width
                ' 1. CInt rounds, so "12.7" gives 13.
                c.Size = Math.Max(1, CInt(Val(col("Sz"))))
                c.Spc = Math.Max(0, CInt(Val(col("Spc"))))
                If c.DType = "" Then c.DType = "T"
                mColumns.Add(c)
                rs.MoveNext()
            Loop
        End Sub

        ''' <summary>The report as lines: data rows, then subtotals when a group field changes, then the grand total.</summary>
        Friend Function BuildLines(ByVal rs As ADODB.Recordset, ByVal formats As Dictionary(Of TypeCode, String)) As List(Of ReportLine)
            If mColumns.Count = 0 Then Throw New InvalidOperationException("Set_Repot_Format must be called before the report is written.")
            Dim names As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For i As Integer = 0 To rs.Fields.Count - 1
                names.Add(rs.Fields(i).Name)
            Next
            ' Gives Nothing for an empty name, a name the data recordset lacks, or a DBNull value.
            ' Every later lookup can therefore treat a missing field and a null alike.
            Dim valueOf = Function(name As String) As Object
                              If name = "" OrElse Not names.Contains(name) Then Return Nothing
                              Dim v As Object = rs.Fields(name).Value
                              Return If(v Is DBNull.Value, Nothing, v)
                          End Function
            ' Outer group field: the first Group1 that is a field of the data. When none is, g1 is
            ' Nothing and no outer subtotals are made. g2 works the same way for the inner group.
            Dim g1 As String = mColumns.Select(Function(c) c.Group1).FirstOrDefault(Function(g) names.Contains(g))
            Dim g2 As String = mColumns.Select(Function(c) c.Group2).FirstOrDefault(Function(g) names.Contains(g))
            ' Unlike the group fields, the bold fields need not exist in the data. Any non-empty
            ' value makes that level's subtotal lines bold.
            Dim b1 As String = mColumns.Select(Function(c) c.Bold1).FirstOrDefault(Function(g) g <> "")
            Dim b2 As String = mColumns.Select(Function(c) c.Bold2).FirstOrDefault(Function(g) g <> "")
            Dim n As Integer = mColumns.Count
            ' Running sums per column index: sum1 for the open outer group, sum2 for the open
            ' inner group, grand for the whole report.
            Dim sum1(n - 1) As Double, sum2(n - 1) As Double, grand(n - 1) As Double
            Dim lastDup(n - 1) As Object
            Dim lines As New List(Of ReportLine)
            ' Stays True until the first data row. This stops a subtotal being written before any
            ' row and stops the first row being blanked as a duplicate.
            Dim first As Boolean = True
            Dim key1 As Object = Nothing, key2 As Object = Nothing
            Dim label1 As String = "", label2 As String = ""

            ' Writes one subtotal line. Numeric columns with a non-empty Group1 (outer) or Group2
            ' (inner) show the sum. The sums of all columns are reset, including ones not shown,
            ' so the next group starts from 0.
            Dim subtotal = Sub(kind As LineKind, sums As Double(), label As String, boldField As String)
                               Dim line As New ReportLine With {.Kind = kind, .Values = New Object(n - 1) {}, .Texts = New String(n - 1) {}, .Bold = boldField <> ""}
                               For i As Integer = 0 To n - 1
                                   Dim c As Column = mColumns(i)
                                   Dim grouped As Boolean = If(kind = LineKind.Outer, c.Group1 <> "", c.Group2 <> "")
                                   line.Texts(i) = ""
                                   If c.IsNumber AndAlso grouped Then
                                       line.Values(i) = sums(i)
                                       line.Texts(i) = FormatValue(c, sums(i), formats)
                                   End If
                                   sums(i) = 0
                               Next
                               ' The label goes into column 0 only when that column holds no sum.
                               ' Label "North" gives "Total North"; an empty label gives just
                               ' "Total".
                               If line.Texts(0) = "" Then line.Texts(0) = ("Total " & label).Trim()
                               lines.Add(line)
                           End Sub

            If Not (rs.BOF AndAlso rs.EOF) Then rs.MoveFirst()
            Do While Not rs.EOF
                ' Keys of the current row. They are compared with the previous row's keys before
                ' those are replaced.
                Dim k1 As Object = valueOf(g1), k2 As Object = valueOf(g2)
                If Not first Then
                    ' A new outer key closes the inner group first, even if the inner key is
                    ' unchanged. Outer/inner keys A/x, A/y, B/y give: an inner subtotal before
                    ' A/y, then inner and outer subtotals before B/y.
                    If g1 IsNot Nothing AndAlso Not Object.Equals(k1, key1) Then
                        If g2 IsNot Nothing Then subtotal(LineKind.Inner, sum2, label2, b2)
                        subtotal(LineKind.Outer, sum1, label1, b1)
                    ElseIf g2 IsNot Nothing AndAlso Not Object.Equals(k2, key2) Then
                        subtotal(LineKind.Inner, sum2, label2, b2)
                    End If
                End If
                ' Labels are set after the subtotal calls. So a subtotal written when a key
                ' changes still carries the label of the group's last row.
                key1 = k1 : key2 = k2
                ' The label is the bold field's value when it is a recordset field, otherwise the
                ' group key. If(b1, "") keeps a Nothing bold field from reaching names.Contains.
                label1 = AsText(If(names.Contains(If(b1, "")), valueOf(b1), k1))
                label2 = AsText(If(names.Contains(If(b2, "")), valueOf(b2), k2))

                Dim line As New ReportLine With {.Kind = LineKind.Data, .Values = New Object(n - 1) {}, .Texts = New String(n - 1) {}}
                For i As Integer = 0 To n - 1
                    Dim c As Column = mColumns(i)
                    Dim v As Object = valueOf(c.Field)
                    line.Values(i) = v
                    line.Texts(i) = FormatValue(c, v, formats)
                    ' Each row is compared with the row just before, not with the last printed
                    ' value. DupField values 7, 7, 8 print, blank, print.
                    If c.DupYN = "Y" AndAlso c.DupField <> "" Then
                        ' the value is printed once for each value of DupPrintField
                        Dim dk As Object = valueOf(c.DupField)
                        If Not first AndAlso Object.Equals(dk, lastDup(i)) Then line.Texts(i) = "" : line.Values(i) = Nothing
                        lastDup(i) = dk
                    End If
                    ' totals count a value as often as it is printed
                    v = line.Values(i)
                    If c.IsNumber Then
                        Dim d As Double = Val(AsText(v))
                        If TypeOf v Is IConvertible AndAlso Not TypeOf v Is String AndAlso Not TypeOf v Is Date Then d = Convert.ToDouble(v)
                        sum1(i) += d : sum2(i) += d : grand(i) += d
                    End If
                Next
                lines.Add(line)
                first = False
                rs.MoveNext()
            Loop
            ' With no data rows, no lines are produced at all: no subtotals and no grand total.
            If Not first Then
                ' The open groups close inner first, then outer, matching the order used inside
                ' the loop.
                If g2 IsNot Nothing Then subtotal(LineKind.Inner, sum2, label2, b2)
                If g1 IsNot Nothing Then subtotal(LineKind.Outer, sum1, label1, b1)
                ' The grand total line is added only when at least one numeric column has Lt =
                ' "Y".
                If mColumns.Any(Function(c) c.Total AndAlso c.IsNumber) Then
                    Dim line As New ReportLine With {.Kind = LineKind.Grand, .Values = New Object(n - 1) {}, .Texts = New String(n - 1) {}, .Bold = True}
                    For i As Integer = 0 To n - 1
                        line.Texts(i) = ""
                        If mColumns(i).Total AndAlso mColumns(i).IsNumber Then
                            line.Values(i) = grand(i)
                            line.Texts(i) = FormatValue(mColumns(i), grand(i), formats)
                        End If
                    Next
                    If line.Texts(0) = "" Then line.Texts(0) = "Grand Total"
                    lines.Add(line)
                End If
            End If
            Return lines
        End Function

        ''' <summary>A value as the column shows it: numbers and dates through their VB6 mask (Frmt), or the
        ''' mask the caller gave for the value's type.</summary>
        Friend Shared Function FormatValue(ByVal c As Column, ByVal v As Object, ByVal formats As Dictionary(Of TypeCode, String)) As String
            ' A null cell is shown as an empty string in every output format.
            If v Is Nothing OrElse v Is DBNull.Value Then Return ""
            Dim code As TypeCode = Type.GetTypeCode(v.GetType())
            Select Case code
                ' Integer and decimal types are folded into the two codes the caller's dictionary
                ' uses. IntFormat therefore also covers Int16, Int64 and Byte, and DblFormat
                ' covers Single and Decimal.
                Case TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.Byte : code = TypeCode.Int32
                Case TypeCode.Single, TypeCode.Decimal : code = TypeCode.Double
            End Select
            Dim mask As String = Nothing
            ' A non-empty caller mask for the value's type overrides the column's Frmt. Only
            ' Excel_Export passes masks. A Nothing or empty entry falls through to the column
            ' rules.
            If formats IsNot Nothing AndAlso formats.TryGetValue(code, mask) AndAlso Not String.IsNullOrEmpty(mask) Then Return VB6.Format(v, mask)
            Select Case c.DType
                Case "N"
                    ' A number with no Frmt is shown through CStr, in the current culture.
                    Return If(c.Frmt = "", CStr(v), VB6.Format(v, c.Frmt))
                Case "D"
                    Return VB6.Format(v, If(c.Frmt = "", "dd/mm/yyyy", c.Frmt))
            End Select
            ' Dates in columns that are not "D" still get the day/month/year mask, not CStr's
            ' culture-dependent form.
            If TypeOf v Is Date Then Return VB6.Format(v, "dd/mm/yyyy")
            Return CStr(v)
        End Function

        ''' <summary>
        ''' Empty or Nothing titles are dropped, so they take no line on any page.
        ''' </summary>
        Private Function Titles(ParamArray t As String()) As List(Of String)
            Return t.Where(Function(s) Not String.IsNullOrEmpty(s)).ToList()
        End Function

        '------------------------------------------------------------------ text

        ''' <summary>Writes the report as fixed-width text for a dot-matrix printer: PageLength lines a page,
        ''' the titles and column heads on every page, pages parted by a form feed. NewFile 0 adds to the file.
        ''' NoOfBlankLine blank lines follow each row and NoOfNewLine blank lines end the report.</summary>
        Public Sub Text_Rpt(ByVal rs As ADODB.Recordset, ByVal FileName As String, ByVal t1 As String, ByVal t2 As String, ByVal t3 As String,
                            ByVal t4 As String, ByVal t5 As String, Optional ByVal PageLength As Integer = 60, Optional ByVal NewFile As Integer = 1,
                            Optional ByVal NoOfBlankLine As Integer = 0, Optional ByVal NoOfNewLine As Integer = 0)
            ' No caller masks here, so values are formatted only by each column's Frmt and DType.
            Dim lines As List(Of ReportLine) = BuildLines(rs, Nothing)
            ' Line width is the sum of Size + Spc. Sizes 10 and 8 with Spc 1 and 2 give 21. It
            ' centres titles, right-aligns the page number and sets the dash rules.
            Dim width As Integer = mColumns.Sum(Function(c) c.Size + c.Spc)
            Dim heads As List(Of String) = Titles(t1, t2, t3, t4, t5)
            Dim pageSums(mColumns.Count - 1) As Double
            Dim hasPageTotal As Boolean = mColumns.Any(Function(c) c.PageTotal AndAlso c.IsNumber)
            Dim sb As New StringBuilder()
            ' page is the page number printed in the header. used counts lines already on the
            ' current page.
            Dim page As Integer = 0, used As Integer = 0
            Dim dash As String = New String("-"c, width)

            ' The header takes heads.Count + 4 lines: the titles, the page line, a dash rule, the
            ' column heads and another dash rule.
            Dim writeHeader = Sub()
                                  page += 1
                                  used = 0
                                  For Each h As String In heads
                                      sb.AppendLine(StrCenter(h, width)) : used += 1
                                  Next
                                  sb.AppendLine(TxtR("Page : " & page, width)) : used += 1
                                  sb.AppendLine(dash)
                                  sb.AppendLine(TextRow(mColumns.Select(Function(c) c.Header).ToArray(), True))
                                  sb.AppendLine(dash)
                                  used += 3
                              End Sub
            ' Writes a dash and the page sums, then resets them for the next page. When column 0
            ' has no sum it carries the "Page Total" label, left-aligned.
            Dim writePageTotal = Sub()
                                     If Not hasPageTotal Then Return
                                     Dim texts(mColumns.Count - 1) As String
                                     For i As Integer = 0 To mColumns.Count - 1
                                         texts(i) = If(mColumns(i).PageTotal AndAlso mColumns(i).IsNumber, FormatValue(mColumns(i), pageSums(i), Nothing), "")
                                         pageSums(i) = 0
                                     Next
                                     If texts(0) = "" Then texts(0) = "Page Total"
                                     sb.AppendLine(dash)
                                     sb.AppendLine(TextRow(texts, False, texts(0) = "Page Total"))
                                 End Sub
            ' Two lines (dash and page total) are kept free at the foot of every page when any
            ' page total is printed.
            Dim footerRoom As Integer = If(hasPageTotal, 2, 0)

            writeHeader()
            For Each line As ReportLine In lines
                ' A data row needs itself plus its blank lines. A total line needs its dash and
                ' its row.
                Dim need As Integer = If(line.Kind = LineKind.Data, 1 + NoOfBlankLine, 2)
                ' PageLength 0 or less turns paging off. The used > heads.Count + 4 test requires
                ' at least one line below the header, so a line taller than a page still prints
                ' instead of forcing empty pages. With PageLength 60, two titles and page totals,
                ' a row at used 57 fits (57 + 1 + 2 = 60); at 58 it moves to the next page.
                If PageLength > 0 AndAlso used + need + footerRoom > PageLength AndAlso used > heads.Count + 4 Then
                    writePageTotal()
                    sb.Append(vbFormFeed)
                    writeHeader()
                End If
                If line.Kind <> LineKind.Data Then sb.AppendLine(dash) : used += 1
                ' On total lines column 0 is left-aligned as a label, unless that column is
                ' numeric and holds a sum.
                sb.AppendLine(TextRow(line.Texts, False, line.Kind <> LineKind.Data AndAlso Not (mColumns(0).IsNumber AndAlso line.Values(0) IsNot Nothing)))
                used += 1
                If line.Kind = LineKind.Data Then
                    For i As Integer = 0 To mColumns.Count - 1
                        ' Page sums use data lines only, through the shown Values, so blanked
                        ' duplicates and subtotals are not counted again.
                        If mColumns(i).PageTotal AndAlso mColumns(i).IsNumber Then pageSums(i) += Val(AsText(line.Values(i)))
                    Next
                    For b As Integer = 1 To NoOfBlankLine
                        sb.AppendLine() : used += 1
                    Next
                End If
            Next
            writePageTotal()
            sb.AppendLine(dash)
            For b As Integer = 1 To NoOfNewLine
                sb.AppendLine()
            Next
            EnsureFolder(FileName)
            ' NewFile 0 appends to any existing file; any other value replaces it.
            If NewFile = 0 Then
                File.AppendAllText(FileName, sb.ToString(), Ansi)
            Else
                File.WriteAllText(FileName, sb.ToString(), Ansi)
            End If
        End Sub

        ''' <summary>One line of text columns. heading: the column heads (numbers' heads right-aligned);
        ''' label: texts(0) is a total's label, left-aligned whatever the first column is.</summary>
        Private Function TextRow(ByVal texts As String(), ByVal heading As Boolean, Optional ByVal label As Boolean = False) As String
            Dim sb As New StringBuilder()
            Dim i As Integer = 0
            While i < mColumns.Count
                Dim c As Column = mColumns(i)
                Dim s As String = If(texts(i), "")
                ' Heads are cut to the column width. Data texts are cut later: TxtL keeps the left
                ' part, TxtR the rightmost characters, StrCenter the start.
                If heading Then s = Left(s, c.Size)
                ' Numeric heads are right-aligned. A total's label in column 0 is left-aligned.
                ' Everything else follows the column's Ali.
                Dim align As String = If(heading AndAlso c.IsNumber, "R", If(label AndAlso i = 0, "L", c.Align))
                If align <> "R" AndAlso align <> "C" AndAlso s.Length > c.Size AndAlso i + 1 < mColumns.Count AndAlso String.IsNullOrEmpty(texts(i + 1)) Then
                    ' a long left-aligned text (a total's label) runs on over the empty columns after it
                    Dim width As Integer = c.Size + c.Spc
                    ' With Size 5 and 8, Spc 1 and 1, texts "Grand Total" and "", the width grows
                    ' from 6 to 15. The label is padded to 14 characters, followed by one space,
                    ' and output resumes at column 2.
                    Dim j As Integer = i + 1
                    ' Stops at the first column that has text, or once the joined width without
                    ' its last gap holds the label.
                    While j < mColumns.Count AndAlso String.IsNullOrEmpty(texts(j)) AndAlso width - mColumns(j - 1).Spc < s.Length
                        width += mColumns(j).Size + mColumns(j).Spc
                        j += 1
                    End While
                    ' If the empty columns together are still too narrow, TxtL cuts the label to
                    ' fit them.
                    sb.Append(TxtL(s, width - mColumns(j - 1).Spc)).Append(Space(mColumns(j - 1).Spc))
                    i = j
                    Continue While
                End If
                Select Case align
                    Case "R" : sb.Append(TxtR(s, c.Size))
                    Case "C" : sb.Append(StrCenter(s, c.Size))
                    Case Else : sb.Append(TxtL(s, c.Size))
                End Select
                sb.Append(Space(c.Spc))
                i += 1
            End While
            ' Trailing padding is removed, so lines end at their last printed character.
            Return sb.ToString().TrimEnd()
        End Function

        '------------------------------------------------------------------ HTML

        ''' <summary>Writes the report as an HTML page: t1 in FontName1, t2 in FontName2, t3 to t5 in FontName3,
        ''' the table in FontSize points, landscape when PL is "L", the footers under the table.
        ''' NewFile 0 adds the report to the end of the page already in the file.</summary>
        Public Sub HTML_Export(ByVal rs As ADODB.Recordset, ByVal FileName As String, ByVal t1 As String, ByVal t2 As String, ByVal t3 As String,
                               ByVal t4 As String, ByVal t5 As String, Optional ByVal NewFile As Integer = 1, Optional ByVal NoOfBlankLine As Integer = 0,
                               Optional ByVal NoOfNewLine As Integer = 0, Optional ByVal ReportFooter1 As String = "", Optional ByVal ReportFooter2 As String = "",
                               Optional ByVal FontName1 As String = Nothing, Optional ByVal FontName2 As String = Nothing, Optional ByVal FontName3 As String = Nothing,
                               Optional ByVal FontSize As Single = 8, Optional ByVal PL As String = "P")
            Dim lines As List(Of ReportLine) = BuildLines(rs, Nothing)
            ' A size of 0 or less falls back to 8 points, both for the CSS and for the title sizes
            ' derived from it.
            If FontSize <= 0 Then FontSize = 8
            Dim body As New StringBuilder()
            ' t3, t4 and t5 share FontName3. A missing font name leaves that title in the page's
            ' default font.
            Dim titleFonts As String() = {FontName1, FontName2, FontName3, FontName3, FontName3}
            Dim ts As String() = {t1, t2, t3, t4, t5}
            For i As Integer = 0 To 4
                If String.IsNullOrEmpty(ts(i)) Then Continue For
                ' t1 is FontSize + 6 and t2 is FontSize + 2, both bold; size 8 gives 14pt and
                ' 10pt. The other titles use the body size.
                Dim style As String = "text-align:center;" & If(i = 0, "font-weight:bold;font-size:" & Pt(FontSize + 6) & ";", If(i = 1, "font-weight:bold;font-size:" & Pt(FontSize + 2) & ";", ""))
                If Not String.IsNullOrEmpty(titleFonts(i)) Then style &= "font-family:'" & Attr(titleFonts(i)) & "';"
                body.AppendLine("<div style=""" & style & """>" & Html(ts(i)) & "</div>")
            Next
            body.AppendLine("<table>")
            body.Append("<tr>")
            For Each c As Column In mColumns
                ' The head width in ch units matches the column's character Size. Numeric heads
                ' get the right-align class.
                body.Append("<th style=""width:" & c.Size & "ch;" & FontStyle(c) & """" & If(c.IsNumber, " class=""r""", "") & ">" & Html(c.Header) & "</th>")
            Next
            body.AppendLine("</tr>")
            For Each line As ReportLine In lines
                Dim cls As String = RowClass(line.Kind)
                body.Append("<tr" & If(cls = "", "", " class=""" & cls & """") & ">")
                For i As Integer = 0 To mColumns.Count - 1
                    Dim c As Column = mColumns(i)
                    ' Numeric cells on total lines are right-aligned whatever Ali says. Otherwise
                    ' Ali "R" or "C" picks the class and anything else stays left.
                    Dim align As String = If(c.Align = "R" OrElse (line.Kind <> LineKind.Data AndAlso c.IsNumber), "r", If(c.Align = "C", "c", ""))
                    Dim style As String = FontStyle(c)
                    body.Append("<td" & If(align = "", "", " class=""" & align & """") & If(style = "", "", " style=""" & style & """") & ">" &
                                If(line.Bold, "<b>", "") & Html(line.Texts(i)) & If(line.Bold, "</b>", "") & "</td>")
                Next
                body.AppendLine("</tr>")
                If line.Kind = LineKind.Data Then
                    For b As Integer = 1 To NoOfBlankLine
                        ' A blank row spans every column so it adds height without empty-cell
                        ' borders.
                        body.AppendLine("<tr><td colspan=""" & mColumns.Count & """>&nbsp;</td></tr>")
                    Next
                End If
            Next
            body.AppendLine("</table>")
            For Each f As String In {ReportFooter1, ReportFooter2}
                If Not String.IsNullOrEmpty(f) Then body.AppendLine("<div>" & Html(f) & "</div>")
            Next
            For b As Integer = 1 To NoOfNewLine
                body.AppendLine("<br/>")
            Next

            Const Closing As String = "</body></html>"
            Dim page As String
            ' In append mode the report goes in before the last closing tag, matched ignoring
            ' case. The old head and its style are kept, so this call's FontSize and PL do not
            ' apply. With no closing tag, the body is added after the whole old text.
            If NewFile = 0 AndAlso File.Exists(FileName) Then
                page = File.ReadAllText(FileName, Encoding.UTF8)
                Dim at As Integer = page.LastIndexOf(Closing, StringComparison.OrdinalIgnoreCase)
                If at >= 0 Then page = page.Substring(0, at)
                page &= body.ToString() & Closing & vbCrLf
            Else
                Dim head As New StringBuilder()
                head.AppendLine("<!DOCTYPE html>")
                ' The browser title is t2, encoded because it sits inside the title element.
                head.AppendLine("<html><head><meta charset=""utf-8""/><title>" & Attr(If(t2, "")) & "</title><style>")
                head.AppendLine("body{font-family:Arial,sans-serif;font-size:" & Pt(FontSize) & ";}")
                head.AppendLine("table{border-collapse:collapse;font-size:" & Pt(FontSize) & ";margin-top:6px;}")
                head.AppendLine("th,td{padding:1px 5px;white-space:nowrap;} th{border-top:1px solid black;border-bottom:1px solid black;text-align:left;}")
                head.AppendLine(".r{text-align:right;} .c{text-align:center;} tr.sub td{border-top:1px solid black;} tr.grand td{border-top:1px solid black;border-bottom:3px double black;}")
                ' PL "L" in any case gives a landscape print page; anything else gives portrait.
                head.AppendLine("@page{size:" & If(UCase(If(PL, "")) = "L", "landscape", "portrait") & ";}")
                head.AppendLine("</style></head><body>")
                page = head.ToString() & body.ToString() & Closing & vbCrLf
            End If
            EnsureFolder(FileName)
            ' Written as UTF-8 without a byte-order mark, to match the meta charset in the head.
            File.WriteAllText(FileName, page, New UTF8Encoding(False))
        End Sub

        Private Shared Function RowClass(ByVal kind As LineKind) As String
            Select Case kind
                Case LineKind.Outer, LineKind.Inner : Return "sub"
                Case LineKind.Grand : Return "grand"
            End Select
            Return ""
        End Function

        Private Shared Function FontStyle(ByVal c As Column) As String
            Return If(c.Font = "", "", "font-family:'" & Attr(c.Font) & "';")
        End Function

        ''' <summary>
        ''' The invariant culture keeps a decimal point whatever the locale: 8.5 gives "8.5pt",
        ''' never "8,5pt".
        ''' </summary>
        Private Shared Function Pt(ByVal size As Single) As String
            Return size.ToString(Globalization.CultureInfo.InvariantCulture) & "pt"
        End Function

        ''' <summary>Titles and values go into the page as they are: the program puts HTML markup (&lt;b&gt;) into
        ''' report rows and titles for this page.</summary>
        Private Shared Function Html(ByVal s As String) As String
            Return If(s, "")
        End Function

        ''' <summary>
        ''' Used for font names and the page title, which sit inside quoted style attributes or the
        ''' title element.
        ''' </summary>
        Private Shared Function Attr(ByVal s As String) As String
            Return WebUtility.HtmlEncode(If(s, ""))
        End Function

        '------------------------------------------------------------------ Excel

        ''' <summary>Writes the report to an Excel file (.xls; .xlsx when the name says so), numbers and dates as
        ''' typed cells. With no FileName it goes to C:\temp1\5.xls and is opened with the program the system
        ''' has for it. NewFile 0 adds the report as a new sheet to the file. StrFormat..BoolFormat, when given,
        ''' are the VB6 masks for values of that type. Reserved1 and Reserved2 are accepted and not used: every
        ''' caller passes 0 or leaves them out.</summary>
        Public Sub Excel_Export(ByVal rs As ADODB.Recordset, Optional ByVal FileName As String = "", Optional ByVal t1 As String = "",
                                Optional ByVal t2 As String = "", Optional ByVal t3 As String = "", Optional ByVal t4 As String = "",
                                Optional ByVal t5 As String = "", Optional ByVal PL As String = "L", Optional ByVal ReportFooter1 As String = "",
                                Optional ByVal ReportFooter2 As String = "", Optional ByVal NoOfBlankLine As Integer = 0, Optional ByVal NoOfNewLine As Integer = 0,
                                Optional ByVal FontSize As Integer = 0, Optional ByVal Reserved1 As Integer = 0, Optional ByVal Reserved2 As Integer = 0,
                                Optional ByVal NewFile As Integer = 1, Optional ByVal StrFormat As String = Nothing, Optional ByVal IntFormat As String = Nothing,
                                Optional ByVal DblFormat As String = Nothing, Optional ByVal DateFormat As String = Nothing, Optional ByVal BoolFormat As String = Nothing)
            ' Keys are the codes FormatValue folds types into. Masks left as Nothing are skipped
            ' there, so those types keep the column rules.
            Dim formats As New Dictionary(Of TypeCode, String) From {
                {TypeCode.String, StrFormat}, {TypeCode.Int32, IntFormat}, {TypeCode.Double, DblFormat},
                {TypeCode.DateTime, DateFormat}, {TypeCode.Boolean, BoolFormat}}
            Dim lines As List(Of ReportLine) = BuildLines(rs, formats)
            Dim show As Boolean = String.IsNullOrEmpty(FileName)
            If show Then FileName = "C:\temp1\5.xls"
            ' The output format follows the extension, ignoring case; any other name gives the
            ' older binary format.
            Dim xlsx As Boolean = FileName.EndsWith(".xlsx", StringComparison.OrdinalIgnoreCase)

            Dim book As IWorkbook = Nothing
            ' WorkbookFactory reads either format from the file's content. The whole book is in
            ' memory before the file is rewritten below, so existing sheets are kept.
            If NewFile = 0 AndAlso File.Exists(FileName) Then
                Using fs As New FileStream(FileName, FileMode.Open, FileAccess.Read)
                    book = WorkbookFactory.Create(fs)
                End Using
            End If
            If book Is Nothing Then book = If(xlsx, CType(New XSSFWorkbook(), IWorkbook), New HSSFWorkbook())
            ' An empty book gets "Report". A book with 2 sheets gets "Report3".
            Dim sheet As ISheet = book.CreateSheet("Report" & If(book.NumberOfSheets = 0, "", CStr(book.NumberOfSheets + 1)))
            sheet.PrintSetup.Landscape = UCase(If(PL, "")) = "L"

            ' Font size defaults to 10 points, and the first title is 4 points larger.
            Dim size As Short = CShort(If(FontSize > 0, FontSize, 10))
            Dim plain As ICellStyle = NewStyle(book, size, False)
            Dim bold As ICellStyle = NewStyle(book, size, True)
            Dim titleStyle As ICellStyle = NewStyle(book, CShort(size + 4), True)
            ' Styles are cached by mask and weight, e.g. key "#,##0.00|True", so cells share one
            ' style per pair instead of adding one style per cell to the workbook.
            Dim styles As New Dictionary(Of String, ICellStyle)
            Dim styleFor = Function(mask As String, isBold As Boolean) As ICellStyle
                               Dim k As String = mask & "|" & isBold
                               Dim st As ICellStyle = Nothing
                               If Not styles.TryGetValue(k, st) Then
                                   st = book.CreateCellStyle()
                                   st.CloneStyleFrom(If(isBold, bold, plain))
                                   ' GetFormat returns the index of the mask, adding it to the
                                   ' book as a custom format when it is new.
                                   st.DataFormat = book.CreateDataFormat().GetFormat(mask)
                                   styles(k) = st
                               End If
                               Return st
                           End Function

            Dim r As Integer = 0
            For Each t As String In Titles(t1, t2, t3, t4, t5)
                Dim cell As ICell = sheet.CreateRow(r).CreateCell(0)
                cell.SetCellValue(t)
                cell.CellStyle = If(r = 0, titleStyle, bold)
                r += 1
            Next
            ' One empty row separates the titles from the column heads, but only when there are
            ' titles.
            If r > 0 Then r += 1
            Dim headRow As IRow = sheet.CreateRow(r)
            For i As Integer = 0 To mColumns.Count - 1
                Dim cell As ICell = headRow.CreateCell(i)
                cell.SetCellValue(mColumns(i).Header)
                cell.CellStyle = bold
                ' Widths are in 1/256 of a character and capped at 255 characters. Size 10 with
                ' Spc 1 gives 12 * 256 = 3072.
                sheet.SetColumnWidth(i, Math.Min(255, mColumns(i).Size + mColumns(i).Spc + 1) * 256)
            Next
            r += 1
            For Each line As ReportLine In lines
                Dim row As IRow = sheet.CreateRow(r)
                For i As Integer = 0 To mColumns.Count - 1
                    Dim c As Column = mColumns(i)
                    Dim v As Object = line.Values(i)
                    Dim cell As ICell = row.CreateCell(i)
                    ' Numbers, including the Double sums on total lines, become numeric cells only
                    ' while the caller gave no number mask (DblFormat, or else IntFormat). With a
                    ' mask the cell holds FormatValue's text instead.
                    If c.IsNumber AndAlso v IsNot Nothing AndAlso IsNumeric(v) AndAlso Not TypeOf v Is String AndAlso String.IsNullOrEmpty(If(DblFormat, IntFormat)) Then
                        cell.SetCellValue(Convert.ToDouble(v))
                        cell.CellStyle = If(c.Frmt = "", If(line.Bold, bold, plain), styleFor(c.Frmt, line.Bold))
                    ElseIf c.DType = "D" AndAlso TypeOf v Is Date AndAlso String.IsNullOrEmpty(DateFormat) Then
                        cell.SetCellValue(CDate(v))
                        cell.CellStyle = styleFor(If(c.Frmt = "", "dd/mm/yyyy", c.Frmt.ToLowerInvariant()), line.Bold)
                    Else
                        ' Everything else is written as the line's text: labels, blanked
                        ' duplicates (""), and values that went through a caller mask.
                        cell.SetCellValue(line.Texts(i))
                        cell.CellStyle = If(line.Bold, bold, plain)
                    End If
                Next
                r += 1
                ' Blank lines after data rows are left as rows that are never created.
                If line.Kind = LineKind.Data Then r += Math.Max(0, NoOfBlankLine)
            Next
            For Each f As String In {ReportFooter1, ReportFooter2}
                If String.IsNullOrEmpty(f) Then Continue For
                ' Each footer follows one empty row.
                r += 1
                sheet.CreateRow(r).CreateCell(0).SetCellValue(f)
            Next

            EnsureFolder(FileName)
            ' FileMode.Create replaces any existing file, so in append mode the loaded book is
            ' written back whole.
            Using fs As New FileStream(FileName, FileMode.Create, FileAccess.Write)
                book.Write(fs, False)
            End Using
            If show Then
                Try
                    ' UseShellExecute opens the file with the program the system has for its type.
                    Process.Start(New ProcessStartInfo(FileName) With {.UseShellExecute = True})
                Catch ex As Exception
                    ' no program to show the sheet: the file stays for the user
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Each call creates a new font and a new cell style, so Excel_Export makes these base
        ''' styles once and clones them for masks.
        ''' </summary>
        Private Shared Function NewStyle(ByVal book As IWorkbook, ByVal size As Short, ByVal isBold As Boolean) As ICellStyle
            Dim f As IFont = book.CreateFont()
            f.FontHeightInPoints = size
            f.IsBold = isBold
            Dim st As ICellStyle = book.CreateCellStyle()
            st.SetFont(f)
            Return st
        End Function

    End Class

End Namespace
