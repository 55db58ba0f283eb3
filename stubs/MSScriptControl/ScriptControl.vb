' Stand-in for the MSScriptControl COM library (Microsoft Script Control) that the Inventory program
' uses to work out the tax formulas stored in its database. Only the members the program calls:
' ExecuteStatement of "Name = expression" assignments and Eval of arithmetic over those names.
' The arithmetic is handed on to DataTable.Compute, in Double as VBScript computes it.
Imports System.Data
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace MSScriptControl

    Public Class ScriptControl
        Private ReadOnly mVars As New Dictionary(Of String, Double)(StringComparer.OrdinalIgnoreCase)
        Private Shared ReadOnly Assignment As New Regex("^\s*([A-Za-z_]\w*)\s*=(.*)$", RegexOptions.Singleline)
        Private Shared ReadOnly FunctionCall As New Regex("\b(Round|Int|Fix|Abs|CDbl|CInt|CLng)\s*\((?!.*\b(Round|Int|Fix|Abs|CDbl|CInt|CLng)\s*\()", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Private Shared ReadOnly Token As New Regex("(?<num>\d+(\.\d*)?([eE][+-]?\d+)?|\.\d+([eE][+-]?\d+)?)|(?<id>[A-Za-z_]\w*)|(?<str>""[^""]*"")")

        Public Property Language As String = "VBScript"

        ''' <summary>Runs one assignment statement: "Ass = 1500" or "Ta2 = 18*-1".</summary>
        Public Sub ExecuteStatement(ByVal Statement As String)
            Dim m As Match = Assignment.Match(Statement)
            If Not m.Success Then Throw New ArgumentException("Expected statement: " & Statement)
            mVars(m.Groups(1).Value) = CDbl(Eval(m.Groups(2).Value))
        End Sub

        ''' <summary>The value of an arithmetic expression over the names set so far (a name not set is 0, as Empty is in VBScript).</summary>
        Public Function Eval(ByVal Expression As String) As Object
            Dim text As String = If(Expression, "")
            ' The VBScript functions Round, Int, Fix, Abs and CDbl/CInt/CLng are worked out first, innermost (last) first.
            Dim m As Match = FunctionCall.Match(text)
            While m.Success
                Dim start As Integer = m.Index + m.Length, depth As Integer = 1, i As Integer = start
                Dim args As New List(Of String), argStart As Integer = start
                While i < text.Length AndAlso depth > 0
                    Select Case text(i)
                        Case "("c : depth += 1
                        Case ")"c : depth -= 1
                        Case ","c : If depth = 1 Then args.Add(text.Substring(argStart, i - argStart)) : argStart = i + 1
                    End Select
                    i += 1
                End While
                If depth <> 0 Then Throw New ArgumentException("Expected ')' in " & Expression)
                args.Add(text.Substring(argStart, i - 1 - argStart))
                Dim x As Double = CDbl(Eval(args(0)))
                Dim v As Double
                Select Case m.Groups(1).Value.ToLowerInvariant()
                    Case "round" : v = Math.Round(x, If(args.Count > 1, CInt(Eval(args(1))), 0), MidpointRounding.ToEven)
                    Case "int" : v = Math.Floor(x)
                    Case "fix" : v = Math.Truncate(x)
                    Case "abs" : v = Math.Abs(x)
                    Case "cint", "clng" : v = Math.Round(x, MidpointRounding.ToEven)
                    Case Else : v = x
                End Select
                text = text.Substring(0, m.Index) & "(" & v.ToString("R", CultureInfo.InvariantCulture) & ")" & text.Substring(i)
                m = FunctionCall.Match(text)
            End While
            Dim expr As String = Token.Replace(text, AddressOf Rewrite)
            If expr.Trim() = "" Then Return 0.0
            Using table As New DataTable()
                Dim v As Object = table.Compute(expr, "")
                If v Is DBNull.Value Then Return 0.0
                If TypeOf v Is Boolean Then Return v
                Return System.Convert.ToDouble(v, CultureInfo.InvariantCulture)
            End Using
        End Function

        Private Function Rewrite(ByVal m As Match) As String
            If m.Groups("num").Success Then Return Literal(Double.Parse(m.Value, CultureInfo.InvariantCulture))
            If m.Groups("str").Success Then Return "'" & m.Value.Trim(""""c).Replace("'", "''") & "'"
            Select Case m.Value.ToLowerInvariant()
                Case "mod" : Return "%"
                Case "and", "or", "not" : Return m.Value
            End Select
            Dim v As Double
            mVars.TryGetValue(m.Value, v)
            Return Literal(v)
        End Function

        Private Shared Function Literal(ByVal v As Double) As String
            Return "Convert('" & v.ToString("R", CultureInfo.InvariantCulture) & "', 'System.Double')"
        End Function

        Public Sub Reset()
            mVars.Clear()
        End Sub
    End Class

    ''' <summary>The coclass name of ScriptControl.</summary>
    Public Class ScriptControlClass
        Inherits ScriptControl
    End Class

End Namespace
