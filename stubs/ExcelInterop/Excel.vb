' Stand-in for the Excel interop assembly (Microsoft.Office.Interop.Excel) that the Inventory program
' uses to read a bill list and fill trial-balance templates. Only the members the program calls:
' Application, Workbooks.Open/Add, Workbook, Worksheets, Worksheet, Cells(r, c).Value, Range, Font.Bold,
' EntireColumn.AutoFit, Save/SaveAs, Close, Quit, DisplayAlerts. The file work is handed on to NPOI
' (.xls through HSSF, .xlsx through XSSF); no Excel program is started.
Imports System.Globalization
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports NPOI.XSSF.UserModel

Namespace Microsoft.Office.Interop.Excel

    Public Class Application
        ''' <summary>
        ''' DisplayAlerts and AlertBeforeOverwriting are stored but never read, so this stub never
        ''' asks anything: it overwrites files, and Quit or Close drop unsaved changes silently,
        ''' whereas Excel prompts for both when these are True.
        ''' </summary>
        Public Property DisplayAlerts As Boolean = True
        Public Property AlertBeforeOverwriting As Boolean = True
        Public Property Visible As Boolean
        Public ReadOnly Property Workbooks As Workbooks

        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return Workbooks.Active
            End Get
        End Property

        ''' <summary>The sheets of the active workbook.</summary>
        Public ReadOnly Property Worksheets As Sheets
            Get
                If ActiveWorkbook Is Nothing Then Throw New InvalidOperationException("No workbook is open.")
                Return ActiveWorkbook.Worksheets
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Object
            Get
                Return If(ActiveWorkbook Is Nothing, Nothing, ActiveWorkbook.ActiveSheet)
            End Get
        End Property

        ''' <summary>Closes the workbooks without saving.</summary>
        Public Sub Quit()
            Workbooks.Close()
        End Sub
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Workbooks
        Private ReadOnly mApp As Application
        Private ReadOnly mList As New List(Of Workbook)

        Friend Sub New(app As Application)
            mApp = app
        End Sub

        Friend ReadOnly Property Active As Workbook
            Get
                Return If(mList.Count = 0, Nothing, mList(mList.Count - 1))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return mList.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As Workbook
            Get
                If TypeOf Index Is String Then
                    ' A name that matches no open workbook gives Nothing here, unlike Excel, which
                    ' raises a "subscript out of range" error.
                    Return mList.Find(Function(b) String.Equals(System.IO.Path.GetFileName(b.FullName), CStr(Index), StringComparison.OrdinalIgnoreCase))
                End If
                Return mList(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>Opens an .xls or .xlsx file; the other arguments of the interop call are accepted and not used.</summary>
        Public Function Open(Filename As String, Optional UpdateLinks As Object = Nothing, Optional [ReadOnly] As Object = Nothing,
                             Optional Format As Object = Nothing, Optional Password As Object = Nothing, Optional WriteResPassword As Object = Nothing,
                             Optional IgnoreReadOnlyRecommended As Object = Nothing, Optional Origin As Object = Nothing, Optional Delimiter As Object = Nothing,
                             Optional Editable As Object = Nothing, Optional Notify As Object = Nothing, Optional Converter As Object = Nothing,
                             Optional AddToMru As Object = Nothing, Optional Local As Object = Nothing, Optional CorruptLoad As Object = Nothing) As Workbook
            Dim full As String = System.IO.Path.GetFullPath(Filename)
            Dim book As IWorkbook
            Using fs As New FileStream(full, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                book = WorkbookFactory.Create(fs)
            End Using
            Dim wb As New Workbook(Me, book, full)
            mList.Add(wb)
            Return wb
        End Function

        ''' <summary>A new workbook with one sheet (.xls format until SaveAs names another).</summary>
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            ' A template path opens the template file itself, so a later Save overwrites it;
            ' Excel's Workbooks.Add(template) makes a new unsaved copy instead.
            If Template IsNot Nothing AndAlso TypeOf Template Is String Then Return Open(CStr(Template))
            Dim book As New HSSFWorkbook()
            book.CreateSheet("Sheet1")
            Dim wb As New Workbook(Me, book, "")
            mList.Add(wb)
            Return wb
        End Function

        Public Sub Close()
            mList.Clear()
        End Sub

        Friend Sub Remove(wb As Workbook)
            mList.Remove(wb)
        End Sub
    End Class

    Public Class Workbook
        Private ReadOnly mOwner As Workbooks
        Private mActive As Integer
        Friend Book As IWorkbook
        Public ReadOnly Property FullName As String
        Public ReadOnly Property Worksheets As Sheets

        Friend Sub New(owner As Workbooks, book As IWorkbook, path As String)
            mOwner = owner
            Me.Book = book
            FullName = path
            Worksheets = New Sheets(Me)
            mActive = book.ActiveSheetIndex
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return System.IO.Path.GetFileName(FullName)
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Object
            Get
                If Book.NumberOfSheets = 0 Then Return Nothing
                Return Worksheets(Math.Min(mActive, Book.NumberOfSheets - 1) + 1)
            End Get
        End Property

        Public Sub Save()
            ' A workbook that was never saved throws here, whereas Excel's Save writes it under
            ' its default name in the current folder.
            If FullName = "" Then Throw New InvalidOperationException("The workbook has no file name; use SaveAs.")
            Write(FullName)
        End Sub

        Public Sub SaveAs(Optional Filename As Object = Nothing, Optional FileFormat As Object = Nothing, Optional Password As Object = Nothing,
                          Optional WriteResPassword As Object = Nothing, Optional ReadOnlyRecommended As Object = Nothing,
                          Optional CreateBackup As Object = Nothing, Optional AccessMode As Object = Nothing,
                          Optional ConflictResolution As Object = Nothing, Optional AddToMru As Object = Nothing)
            Dim path As String = System.IO.Path.GetFullPath(CStr(Filename))
            Dim wantXlsx As Boolean = path.EndsWith(".xlsx", StringComparison.OrdinalIgnoreCase)
            ' FileFormat is ignored and only the extension picks the format; converting copies
            ' cell values alone, so styles, widths and merged cells are lost, and formulas become
            ' their cached results, unlike Excel's SaveAs.
            If wantXlsx <> (TypeOf Book Is XSSFWorkbook) Then Book = Convert(Book, wantXlsx)
            Write(path)
            _FullName = path
        End Sub

        Private Sub Write(path As String)
            Dim tmp As String = path & ".tmp"
            Using fs As New FileStream(tmp, FileMode.Create, FileAccess.Write)
                Book.Write(fs, False)
            End Using
            If File.Exists(path) Then File.Delete(path)
            File.Move(tmp, path)
        End Sub

        ''' <summary>Copies the cell values into a workbook of the other format.</summary>
        Private Shared Function Convert(src As IWorkbook, xlsx As Boolean) As IWorkbook
            Dim dst As IWorkbook = If(xlsx, CType(New XSSFWorkbook(), IWorkbook), New HSSFWorkbook())
            For i As Integer = 0 To src.NumberOfSheets - 1
                Dim s As ISheet = src.GetSheetAt(i)
                Dim d As ISheet = dst.CreateSheet(s.SheetName)
                For Each r As IRow In s
                    Dim nr As IRow = d.CreateRow(r.RowNum)
                    For Each c As ICell In r
                        Range.SetValue(nr.CreateCell(c.ColumnIndex), Range.GetValue(c))
                    Next
                Next
            Next
            Return dst
        End Function

        ''' <summary>Closes the workbook, saving it first when SaveChanges is True.</summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing, Optional Filename As Object = Nothing, Optional RouteWorkbook As Object = Nothing)
            If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) Then
                If Filename IsNot Nothing Then SaveAs(Filename) Else Save()
            End If
            mOwner.Remove(Me)
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly mBook As Workbook

        Friend Sub New(book As Workbook)
            mBook = book
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mBook.Book.NumberOfSheets
            End Get
        End Property

        ''' <summary>A sheet by 1-based number or by name.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                Dim i As Integer
                If TypeOf Index Is String Then
                    i = mBook.Book.GetSheetIndex(CStr(Index))
                    If i < 0 Then Throw New ArgumentException("No sheet named " & CStr(Index))
                Else
                    i = CInt(Index) - 1
                    If i < 0 OrElse i >= Count Then Throw New IndexOutOfRangeException("Invalid index.")
                End If
                Return New Worksheet(mBook, i)
            End Get
        End Property

        Public Function Add() As Object
            ' The new sheet is appended after the last one and the active sheet does not change,
            ' whereas Excel's Sheets.Add with no arguments inserts it before the active sheet and
            ' activates it.
            mBook.Book.CreateSheet()
            Return Item(Count)
        End Function
    End Class

    Public Class Worksheet
        Private ReadOnly mBook As Workbook
        Friend ReadOnly Sheet As ISheet

        Friend Sub New(book As Workbook, index As Integer)
            mBook = book
            Sheet = book.Book.GetSheetAt(index)
        End Sub

        Public Property Name As String
            Get
                Return Sheet.SheetName
            End Get
            Set(value As String)
                mBook.Book.SetSheetName(mBook.Book.GetSheetIndex(Sheet), value)
            End Set
        End Property

        ''' <summary>All cells; Cells(r, c) is one cell (1-based).</summary>
        Public ReadOnly Property Cells As Range
            Get
                ' Cells spans only 256 columns for both formats; Excel allows 16384 columns in
                ' .xlsx workbooks.
                Return New Range(Me, 0, 0, SpreadsheetVersionMaxRow(), 255)
            End Get
        End Property

        Private Function SpreadsheetVersionMaxRow() As Integer
            Return If(TypeOf mBook.Book Is HSSFWorkbook, 65535, 1048575)
        End Function

        ''' <summary>Range("A1"), Range("A1", "D1") or Range("A1:D1").</summary>
        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                Dim a As Range = ToRange(Cell1)
                If Cell2 Is Nothing Then Return a
                Dim b As Range = ToRange(Cell2)
                Return New Range(Me, Math.Min(a.R1, b.R1), Math.Min(a.C1, b.C1), Math.Max(a.R2, b.R2), Math.Max(a.C2, b.C2))
            End Get
        End Property

        Private Function ToRange(cell As Object) As Range
            If TypeOf cell Is Range Then Return CType(cell, Range)
            Dim s As String = CStr(cell).Replace("$", "")
            If s.Contains(":") Then
                Dim p As String() = s.Split(":"c)
                Return Range(p(0), p(1))
            End If
            Dim ref As New CellReference(s)
            Return New Range(Me, ref.Row, ref.Col, ref.Row, ref.Col)
        End Function
    End Class

    Public Class Range
        Private ReadOnly mSheet As Worksheet
        Friend ReadOnly R1 As Integer, C1 As Integer, R2 As Integer, C2 As Integer

        Friend Sub New(sheet As Worksheet, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            mSheet = sheet
            Me.R1 = r1 : Me.C1 = c1 : Me.R2 = r2 : Me.C2 = c2
        End Sub

        ''' <summary>The cell at 1-based (RowIndex, ColumnIndex) from the top left of this range.</summary>
        Default Public ReadOnly Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Range
            Get
                Dim r As Integer = R1 + CInt(RowIndex) - 1
                Dim c As Integer = C1 + If(ColumnIndex Is Nothing, 1, CInt(ColumnIndex)) - 1
                Return New Range(mSheet, r, c, r, c)
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return R1 + 1
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return C1 + 1
            End Get
        End Property

        Private Function CellAt(r As Integer, c As Integer, create As Boolean) As ICell
            Dim row As IRow = mSheet.Sheet.GetRow(r)
            If row Is Nothing Then
                If Not create Then Return Nothing
                row = mSheet.Sheet.CreateRow(r)
            End If
            Dim cell As ICell = row.GetCell(c)
            If cell Is Nothing AndAlso create Then cell = row.CreateCell(c)
            Return cell
        End Function

        ''' <summary>The value of the top-left cell: Double, String, Boolean, Date (date-formatted numbers) or Nothing when empty.
        ''' Setting it sets every cell of the range; a text that reads as a number is stored as a number, as Excel does.</summary>
        Public Property Value As Object
            Get
                ' Only the top-left cell is read even for a multi-cell range; Excel returns a
                ' two-dimensional array of all the values.
                Return GetValue(CellAt(R1, C1, False))
            End Get
            Set(v As Object)
                For r As Integer = R1 To R2
                    For c As Integer = C1 To C2
                        SetValue(CellAt(r, c, True), v)
                    Next
                Next
            End Set
        End Property

        Public Property Value2 As Object
            Get
                Dim v As Object = Value
                If TypeOf v Is Date Then Return CDate(v).ToOADate()
                Return v
            End Get
            Set(v As Object)
                Value = v
            End Set
        End Property

        Public ReadOnly Property Text As String
            Get
                Dim cell As ICell = CellAt(R1, C1, False)
                If cell Is Nothing Then Return ""
                Return New DataFormatter(CultureInfo.CurrentCulture).FormatCellValue(cell)
            End Get
        End Property

        Friend Shared Function GetValue(cell As ICell) As Object
            If cell Is Nothing Then Return Nothing
            Dim t As CellType = cell.CellType
            If t = CellType.Formula Then t = cell.CachedFormulaResultType
            Select Case t
                Case CellType.Numeric
                    If DateUtil.IsCellDateFormatted(cell) Then Return DateUtil.GetJavaDate(cell.NumericCellValue)
                    Return cell.NumericCellValue
                Case CellType.String
                    Dim s As String = cell.StringCellValue
                    Return If(s = "", Nothing, s)
                Case CellType.Boolean
                    Return cell.BooleanCellValue
                Case CellType.Error
                    ' An error cell gives the file's own error code here, not the negative CVErr
                    ' values that Excel's interop returns for errors such as #DIV/0!.
                    Return CInt(cell.ErrorCellValue)
            End Select
            Return Nothing
        End Function

        Friend Shared Sub SetValue(cell As ICell, v As Object)
            If v Is Nothing OrElse v Is DBNull.Value Then
                cell.SetBlank()
            ElseIf TypeOf v Is Boolean Then
                cell.SetCellValue(CBool(v))
            ElseIf TypeOf v Is Date Then
                cell.SetCellValue(CDate(v))
                Dim wb As IWorkbook = cell.Sheet.Workbook
                Dim st As ICellStyle = wb.CreateCellStyle()
                st.CloneStyleFrom(cell.CellStyle)
                ' Dates always get the fixed dd/mm/yyyy format, whereas Excel applies the short
                ' date format of the current locale.
                st.DataFormat = wb.CreateDataFormat().GetFormat("dd/mm/yyyy")
                cell.CellStyle = st
            ElseIf TypeOf v Is String Then
                Dim s As String = CStr(v)
                Dim d As Double
                If s.Trim() <> "" AndAlso Double.TryParse(s, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture, d) Then
                    cell.SetCellValue(d)
                Else
                    cell.SetCellValue(s)
                End If
            ElseIf TypeOf v Is IConvertible Then
                cell.SetCellValue(System.Convert.ToDouble(v, CultureInfo.CurrentCulture))
            Else
                cell.SetCellValue(v.ToString())
            End If
        End Sub

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        ''' <summary>The whole columns of this range.</summary>
        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Range(mSheet, 0, C1, mSheet.Cells.R2, C2)
            End Get
        End Property

        ''' <summary>Fits the widths of the range's columns to their contents.</summary>
        Public Function AutoFit() As Object
            For c As Integer = C1 To C2
                Try
                    mSheet.Sheet.AutoSizeColumn(c)
                Catch ex As Exception
                    ' font measuring may not be available on this machine: width from the text length
                    Dim longest As Integer = 0
                    For Each row As IRow In mSheet.Sheet
                        Dim cell As ICell = row.GetCell(c)
                        If cell IsNot Nothing Then longest = Math.Max(longest, New DataFormatter().FormatCellValue(cell).Length)
                    Next
                    ' When font measuring fails, the width is only estimated from the character
                    ' count of the formatted text, so it can differ from the width Excel's AutoFit
                    ' computes.
                    mSheet.Sheet.SetColumnWidth(c, Math.Min(255, longest + 2) * 256)
                End Try
            Next
            Return True
        End Function

        ''' <summary>Sets the font of every existing or new cell of the range (whole columns: existing cells only).</summary>
        Friend Sub ApplyFont(change As Action(Of IFont))
            Dim wb As IWorkbook = mSheet.Sheet.Workbook
            Dim whole As Boolean = (R2 - R1) > 100000
            For r As Integer = R1 To If(whole, mSheet.Sheet.LastRowNum, R2)
                For c As Integer = C1 To C2
                    Dim cell As ICell = CellAt(r, c, Not whole)
                    If cell Is Nothing Then Continue For
                    Dim f As IFont = wb.CreateFont()
                    Dim old As IFont = cell.CellStyle.GetFont(wb)
                    f.FontName = old.FontName
                    f.FontHeightInPoints = old.FontHeightInPoints
                    f.IsBold = old.IsBold
                    f.IsItalic = old.IsItalic
                    change(f)
                    Dim st As ICellStyle = wb.CreateCellStyle()
                    st.CloneStyleFrom(cell.CellStyle)
                    st.SetFont(f)
                    cell.CellStyle = st
                Next
            Next
        End Sub

        Friend Function FirstFont() As IFont
            Dim cell As ICell = CellAt(R1, C1, False)
            Dim wb As IWorkbook = mSheet.Sheet.Workbook
            Return If(cell Is Nothing, wb.GetFontAt(0), cell.CellStyle.GetFont(wb))
        End Function
    End Class

    Public Class Font
        Private ReadOnly mRange As Range

        Friend Sub New(range As Range)
            mRange = range
        End Sub

        Public Property Bold As Boolean
            Get
                Return mRange.FirstFont().IsBold
            End Get
            Set(value As Boolean)
                mRange.ApplyFont(Sub(f) f.IsBold = value)
            End Set
        End Property

        Public Property Size As Double
            Get
                Return mRange.FirstFont().FontHeightInPoints
            End Get
            Set(value As Double)
                mRange.ApplyFont(Sub(f) f.FontHeightInPoints = value)
            End Set
        End Property

        Public Property Name As String
            Get
                Return mRange.FirstFont().FontName
            End Get
            Set(value As String)
                mRange.ApplyFont(Sub(f) f.FontName = value)
            End Set
        End Property
    End Class

End Namespace
