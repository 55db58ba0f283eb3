' Stand-in for Microsoft.VisualBasic.Compatibility (the VB6 compatibility library of .NET Framework)
' as the Inventory program calls it: VB6.Format / VB6.Support.Format with VB6 format masks, and the
' DriveListBox and DirListBox of the backup screen. Only the members the program calls.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>VB6.Format: a module, so that VB6.Format and VB6.Support.Format both reach it.</summary>
    Public Module Support

        ''' <summary>Formats a value with a VB6 mask. In a date mask "m"/"mm" is the month, except right
        ''' after an hour, where it is the minute; "n"/"nn" is the minute. Number masks (0 # . ,) are kept.
        ''' A string is read as a number or a date according to the mask.</summary>
        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "",
                               Optional ByVal DayOfWeek As FirstDayOfWeek = FirstDayOfWeek.Sunday,
                               Optional ByVal WeekOfYear As FirstWeekOfYear = FirstWeekOfYear.Jan1) As String
            If Expression Is Nothing OrElse Expression Is DBNull.Value Then Return ""
            If Style Is Nothing Then Style = ""
            Dim isDate As Boolean = IsDateMask(Style)
            Dim v As Object = Expression
            If TypeOf v Is String Then
                Dim s As String = CStr(v)
                If isDate Then
                    Dim d As Date
                    If TryDate(s, d) Then v = d Else Return s
                Else
                    Dim n As Double
                    If Double.TryParse(s, NumberStyles.Any, CultureInfo.CurrentCulture, n) Then
                        v = n
                    Else
                        Dim d As Date
                        If Style = "" OrElse Not TryDate(s, d) Then Return s
                        v = d
                    End If
                End If
            End If
            If TypeOf v Is Date Then
                Dim d As Date = CDate(v)
                If Style = "" Then Return d.ToString(CultureInfo.CurrentCulture)
                If Not isDate Then Return d.ToOADate().ToString(Style, CultureInfo.CurrentCulture)
                Return d.ToString(DateMask(Style), CultureInfo.CurrentCulture)
            End If
            If TypeOf v Is Boolean Then Return CStr(v)
            If TypeOf v Is IConvertible AndAlso IsNumericType(v) Then
                If Style = "" Then Return CStr(v)
                If isDate Then Return DateTime.FromOADate(System.Convert.ToDouble(v)).ToString(DateMask(Style), CultureInfo.CurrentCulture)
                Return System.Convert.ToDouble(v).ToString(Style, CultureInfo.CurrentCulture)
            End If
            Return v.ToString()
        End Function

        Private Function IsNumericType(ByVal v As Object) As Boolean
            Select Case System.Type.GetTypeCode(v.GetType())
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                     TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    Return True
            End Select
            Return False
        End Function

        Private Function TryDate(ByVal s As String, ByRef d As Date) As Boolean
            s = s.Trim()
            If Date.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, d) Then Return True
            Dim forms As String() = {"dd/MM/yyyy", "d/M/yyyy", "dd/MM/yy", "dd-MM-yyyy", "dd-MMM-yyyy", "dd/MMM/yyyy", "d-MMM-yyyy",
                                     "dd/MM/yyyy HH:mm:ss", "dd-MMM-yyyy HH:mm:ss", "yyyy-MM-dd", "yyyy/MM/dd", "yyyy-MM-dd HH:mm:ss"}
            Return Date.TryParseExact(s, forms, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d)
        End Function

        Private Function IsDateMask(ByVal mask As String) As Boolean
            Dim quoted As Boolean
            For Each ch As Char In mask
                If ch = """"c Then quoted = Not quoted : Continue For
                If Not quoted AndAlso "dDmMyYhHnNsS".IndexOf(ch) >= 0 Then Return True
            Next
            Return False
        End Function

        ''' <summary>A VB6 date mask as a .NET custom date format.</summary>
        Private Function DateMask(ByVal mask As String) As String
            Dim sb As New StringBuilder()
            Dim ampm As Boolean = mask.IndexOf("AM/PM", StringComparison.OrdinalIgnoreCase) >= 0
            Dim afterHour As Boolean
            Dim i As Integer = 0
            While i < mask.Length
                Dim ch As Char = mask(i)
                If String.Compare(mask, i, "AM/PM", 0, 5, StringComparison.OrdinalIgnoreCase) = 0 Then
                    sb.Append("tt") : i += 5 : Continue While
                End If
                If ch = """"c Then
                    Dim j As Integer = mask.IndexOf(""""c, i + 1)
                    If j < 0 Then j = mask.Length
                    sb.Append("'").Append(mask.Substring(i + 1, j - i - 1).Replace("'", "\'")).Append("'")
                    i = j + 1 : Continue While
                End If
                Dim lower As Char = Char.ToLowerInvariant(ch)
                If "dmyhns".IndexOf(lower) >= 0 Then
                    Dim n As Integer = 1
                    While i + n < mask.Length AndAlso Char.ToLowerInvariant(mask(i + n)) = lower
                        n += 1
                    End While
                    Select Case lower
                        Case "d"c : sb.Append(New String("d"c, Math.Min(n, 4)))
                        Case "y"c : sb.Append(If(n >= 3, "yyyy", "yy"))
                        Case "h"c : sb.Append(New String(If(ampm, "h"c, "H"c), Math.Min(n, 2)))
                        Case "n"c : sb.Append(New String("m"c, Math.Min(n, 2)))
                        Case "s"c : sb.Append(New String("s"c, Math.Min(n, 2)))
                        Case "m"c
                            If afterHour AndAlso n <= 2 Then
                                sb.Append(New String("m"c, n))
                            Else
                                sb.Append(New String("M"c, Math.Min(n, 4)))
                            End If
                    End Select
                    If lower <> " "c Then afterHour = (lower = "h"c)
                    i += n
                    Continue While
                End If
                If ch = "\"c AndAlso i + 1 < mask.Length Then
                    sb.Append("\").Append(mask(i + 1)) : i += 2 : Continue While
                End If
                If Char.IsLetterOrDigit(ch) OrElse ch = "/"c OrElse ch = ":"c OrElse ch = "%"c OrElse ch = "'"c Then
                    sb.Append("\").Append(ch)
                Else
                    sb.Append(ch)
                End If
                ' a separator between the hour and "mm" keeps "mm" as minutes
                If Not (ch = ":"c OrElse ch = " "c) Then afterHour = False
                i += 1
            End While
            Return sb.ToString()
        End Function
    End Module

    ''' <summary>The drives of this machine; Drive is the one chosen.</summary>
    Public Class DriveListBox
        Inherits ComboBox

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
        End Sub

        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            If Items.Count = 0 Then
                For Each d As DriveInfo In DriveInfo.GetDrives()
                    Items.Add(d.Name)
                Next
                Dim current As String = Path.GetPathRoot(Environment.CurrentDirectory)
                SelectedIndex = Math.Max(0, Items.IndexOf(current))
            End If
        End Sub

        Public Property Drive As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Dim i As Integer = Items.IndexOf(value)
                ' Unlike the compatibility DriveListBox, which raises an error for a drive that is
                ' not there, this stub adds any unknown value as a new entry and selects it.
                If i < 0 Then i = Items.Add(value)
                SelectedIndex = i
            End Set
        End Property
    End Class

    ''' <summary>The folders under Path; a double click opens one.</summary>
    Public Class DirListBox
        Inherits ListBox

        Private mPath As String = Environment.CurrentDirectory

        Public Property Path As String
            Get
                Return mPath
            End Get
            Set(ByVal value As String)
                Dim p As String = If(value, "").Trim()
                If p.Length = 2 AndAlso p(1) = ":"c Then p &= "\"
                ' No check that the folder exists: a missing one leaves a list holding only the
                ' path itself. The library's DirListBox raises a path-not-found error instead.
                mPath = IO.Path.GetFullPath(p)
                Fill()
                OnPathChanged()
            End Set
        End Property

        Public Event Change As EventHandler

        Protected Overridable Sub OnPathChanged()
            RaiseEvent Change(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            If Items.Count = 0 Then Fill()
        End Sub

        Private Sub Fill()
            Items.Clear()
            ' Only the path and its direct subfolders are listed. The library's DirListBox also
            ' shows each parent folder from the root down to the current one.
            Items.Add(mPath)
            Try
                For Each d As String In Directory.GetDirectories(mPath)
                    Items.Add(d)
                Next
            Catch ex As IOException
            Catch ex As UnauthorizedAccessException
            End Try
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            If SelectedIndex > 0 Then Path = CStr(SelectedItem)
        End Sub
    End Class

End Namespace
