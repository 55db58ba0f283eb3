' KS002: the Inventory program's own helper library (KS002.dll, not in the first commit), written from
' its callers: text padding for printed reports, amount in words, the log file, INI settings, the
' user-password cipher, the user and machine names, and the report writer (Class1.Report.vb).
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Namespace KS002

    Partial Public Class Class1

        ''' <summary>The text left-aligned in a field of Width characters (cut to Width).</summary>
        Public Function TxtL(ByVal Text As Object, ByVal Width As Integer) As String
            Return Left(AsText(Text) & Space(Math.Max(Width, 0)), Math.Max(Width, 0))
        End Function

        ''' <summary>The text right-aligned in a field of Width characters (the rightmost Width characters).</summary>
        Public Function TxtR(ByVal Text As Object, ByVal Width As Integer) As String
            Return Right(Space(Math.Max(Width, 0)) & AsText(Text), Math.Max(Width, 0))
        End Function

        ''' <summary>The text centred in a field of Width characters (trimmed first, cut to Width).</summary>
        Public Function StrCenter(ByVal Text As Object, ByVal Width As Integer) As String
            Dim s As String = AsText(Text).Trim()
            If s.Length >= Width Then Return Left(s, Math.Max(Width, 0))
            Dim before As Integer = (Width - s.Length) \ 2
            Return Space(before) & s & Space(Width - s.Length - before)
        End Function

        Private Shared Function AsText(ByVal v As Object) As String
            If v Is Nothing OrElse v Is DBNull.Value Then Return ""
            Return CStr(v)
        End Function

        Private Shared ReadOnly Ones As String() = {"", "One", "Two", "Three", "Four", "Five", "Six", "Seven", "Eight", "Nine", "Ten",
            "Eleven", "Twelve", "Thirteen", "Fourteen", "Fifteen", "Sixteen", "Seventeen", "Eighteen", "Nineteen"}
        Private Shared ReadOnly Tens As String() = {"", "", "Twenty", "Thirty", "Forty", "Fifty", "Sixty", "Seventy", "Eighty", "Ninety"}

        ''' <summary>An amount in words in the Indian system (crore, lakh, thousand), with paise:
        ''' 123456.5 gives "Rupees One Lakh Twenty Three Thousand Four Hundred Fifty Six and Paise Fifty Only".</summary>
        Public Function NumToText(ByVal Amount As Object) As String
            Dim value As Decimal = Math.Round(Math.Abs(CDec(Val(AsText(Amount).Replace(",", "")))), 2, MidpointRounding.AwayFromZero)
            Dim rupees As Long = CLng(Math.Floor(value))
            Dim paise As Integer = CInt((value - rupees) * 100)
            Dim inWords As String = If(rupees = 0, "Zero", Words(rupees))
            Dim result As String = "Rupees " & inWords
            If paise > 0 Then result &= " and Paise " & Words(paise)
            Return result & " Only"
        End Function

        Private Shared Function Words(ByVal n As Long) As String
            Dim parts As New List(Of String)
            Dim crore As Long = n \ 10000000
            n = n Mod 10000000
            If crore > 0 Then parts.Add(Words(crore) & " Crore")
            Dim lakh As Long = n \ 100000
            n = n Mod 100000
            If lakh > 0 Then parts.Add(Below100(lakh) & " Lakh")
            Dim thousand As Long = n \ 1000
            n = n Mod 1000
            If thousand > 0 Then parts.Add(Below100(thousand) & " Thousand")
            Dim hundred As Long = n \ 100
            n = n Mod 100
            If hundred > 0 Then parts.Add(Ones(CInt(hundred)) & " Hundred")
            If n > 0 Then parts.Add(Below100(n))
            Return String.Join(" ", parts)
        End Function

        Private Shared Function Below100(ByVal n As Long) As String
            If n < 20 Then Return Ones(CInt(n))
            Return (Tens(CInt(n \ 10)) & " " & Ones(CInt(n Mod 10))).Trim()
        End Function

        ''' <summary>Adds the text to the end of the file (no line break is added), creating the file and its folder.</summary>
        Public Sub Appendtxt(ByVal FileName As String, ByVal Text As String)
            EnsureFolder(FileName)
            File.AppendAllText(FileName, If(Text, ""), Ansi)
        End Sub

        ''' <summary>The machine's ANSI text encoding, without a byte-order mark (Mono's default has one).</summary>
        Friend Shared ReadOnly Property Ansi As Encoding
            Get
                Dim e As Encoding = Encoding.Default
                If e.GetPreamble().Length > 0 Then Return New UTF8Encoding(False)
                Return e
            End Get
        End Property

        Friend Shared Sub EnsureFolder(ByVal fileName As String)
            Dim dir As String = Path.GetDirectoryName(fileName)
            If Not String.IsNullOrEmpty(dir) Then Directory.CreateDirectory(dir)
        End Sub

        ''' <summary>The value of Key in [Section] of an INI file, or DefaultValue when the file, section or key is missing.
        ''' Section and key names ignore case.</summary>
        Public Function ReadIniValue(ByVal FileName As String, ByVal Section As String, ByVal Key As String, ByVal DefaultValue As Object) As String
            If File.Exists(FileName) Then
                Dim inSection As Boolean
                For Each raw As String In File.ReadAllLines(FileName, Ansi)
                    Dim line As String = raw.Trim()
                    If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                        inSection = String.Equals(line.Substring(1, line.Length - 2).Trim(), Section, StringComparison.OrdinalIgnoreCase)
                    ElseIf inSection AndAlso line.Contains("=") AndAlso Not line.StartsWith(";") Then
                        Dim eq As Integer = line.IndexOf("="c)
                        If String.Equals(line.Substring(0, eq).Trim(), Key, StringComparison.OrdinalIgnoreCase) Then
                            Return line.Substring(eq + 1).Trim()
                        End If
                    End If
                Next
            End If
            Return AsText(DefaultValue)
        End Function

        ''' <summary>Sets Key in [Section] of an INI file, adding the key, the section or the file as needed.</summary>
        Public Sub WriteIniValue(ByVal FileName As String, ByVal Section As String, ByVal Key As String, ByVal Value As Object)
            Dim lines As New List(Of String)
            If File.Exists(FileName) Then lines.AddRange(File.ReadAllLines(FileName, Ansi))
            Dim text As String = AsText(Value)
            Dim sectionStart As Integer = -1, sectionEnd As Integer = lines.Count
            For i As Integer = 0 To lines.Count - 1
                Dim line As String = lines(i).Trim()
                If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                    If sectionStart >= 0 Then sectionEnd = i : Exit For
                    If String.Equals(line.Substring(1, line.Length - 2).Trim(), Section, StringComparison.OrdinalIgnoreCase) Then sectionStart = i
                End If
            Next
            If sectionStart < 0 Then
                lines.Add("[" & Section & "]")
                lines.Add(Key & "=" & text)
            Else
                Dim done As Boolean
                For i As Integer = sectionStart + 1 To sectionEnd - 1
                    Dim line As String = lines(i).Trim()
                    Dim eq As Integer = line.IndexOf("="c)
                    If eq > 0 AndAlso String.Equals(line.Substring(0, eq).Trim(), Key, StringComparison.OrdinalIgnoreCase) Then
                        lines(i) = Key & "=" & text
                        done = True
                        Exit For
                    End If
                Next
                If Not done Then
                    Dim at As Integer = sectionEnd
                    While at > sectionStart + 1 AndAlso lines(at - 1).Trim() = ""
                        at -= 1
                    End While
                    lines.Insert(at, Key & "=" & text)
                End If
            End If
            EnsureFolder(FileName)
            File.WriteAllLines(FileName, lines, Ansi)
        End Sub

        ''' <summary>Enciphers a password with a key: a random 4-byte nonce, then the UTF-8 text XORed with a
        ''' SHA-256 keystream of key, nonce and block number; all as upper-case hex. DecryptText reverses it.</summary>
        Public Function EncryptText(ByVal Text As String, ByVal Key As String) As String
            Dim nonce(3) As Byte
            Using rng As RandomNumberGenerator = RandomNumberGenerator.Create()
                rng.GetBytes(nonce)
            End Using
            Dim data As Byte() = Encoding.UTF8.GetBytes(If(Text, ""))
            Return ToHex(nonce) & ToHex(Cipher(data, If(Key, ""), nonce))
        End Function

        ''' <summary>The text that EncryptText enciphered with the same key; "" for text that is not such a cipher.</summary>
        Public Function DecryptText(ByVal Text As String, ByVal Key As String) As String
            Dim bytes As Byte() = FromHex(If(Text, "").Trim())
            If bytes Is Nothing OrElse bytes.Length < 4 Then Return ""
            Dim nonce As Byte() = bytes.Take(4).ToArray()
            Dim data As Byte() = bytes.Skip(4).ToArray()
            Try
                Return New UTF8Encoding(False, True).GetString(Cipher(data, If(Key, ""), nonce))
            Catch ex As DecoderFallbackException
                Return ""
            End Try
        End Function

        Private Shared Function Cipher(ByVal data As Byte(), ByVal key As String, ByVal nonce As Byte()) As Byte()
            Dim result(data.Length - 1) As Byte
            Dim keyBytes As Byte() = Encoding.UTF8.GetBytes(key)
            Using sha As SHA256 = SHA256.Create()
                Dim block As Integer = 0
                Dim stream As Byte() = Nothing
                For i As Integer = 0 To data.Length - 1
                    If i Mod 32 = 0 Then
                        stream = sha.ComputeHash(keyBytes.Concat(nonce).Concat(BitConverter.GetBytes(block)).ToArray())
                        block += 1
                    End If
                    result(i) = data(i) Xor stream(i Mod 32)
                Next
            End Using
            Return result
        End Function

        Private Shared Function ToHex(ByVal bytes As Byte()) As String
            Dim sb As New StringBuilder(bytes.Length * 2)
            For Each b As Byte In bytes
                sb.Append(b.ToString("X2"))
            Next
            Return sb.ToString()
        End Function

        Private Shared Function FromHex(ByVal s As String) As Byte()
            If s.Length Mod 2 <> 0 Then Return Nothing
            Dim result(s.Length \ 2 - 1) As Byte
            For i As Integer = 0 To result.Length - 1
                If Not Byte.TryParse(s.Substring(i * 2, 2), Globalization.NumberStyles.HexNumber, Nothing, result(i)) Then Return Nothing
            Next
            Return result
        End Function

        ''' <summary>The name of the user signed in to this machine.</summary>
        Public Function Get_UserName() As String
            Return Environment.UserName
        End Function

        ''' <summary>The name of this machine.</summary>
        Public Function Get_CoputerName() As String
            Return Environment.MachineName
        End Function

    End Class

End Namespace
