Imports System.Globalization
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography
Imports System.Text

Namespace Extensions
    Public Module StringExtensions

        Public Enum DataFormats
            Text
            RichText
        End Enum

        Public Enum logOperator
            [And]
            [Or]
        End Enum

#Region "Crypt"
        Private ReadOnly CryptKey As Byte() = SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes("Base.Extensions.StringExtensions.Crypt"))

        ''' <summary>
        ''' Encodes (Decrypt False) or decodes (Decrypt True) a secret the program stores itself: AES with
        ''' a fixed key and a random IV in front, as Base64. A text that is not such an encoding throws
        ''' on decoding, unless ThrowOnError is False: then it comes back unchanged. Nothing and "" stay.
        ''' </summary>
        <Extension>
        Public Function Crypt(value As String, Optional Decrypt As Boolean = False, Optional ThrowOnError As Boolean = True) As String
            If String.IsNullOrEmpty(value) Then Return value
            Using alg As Aes = Aes.Create()
                alg.Key = CryptKey
                If Not Decrypt Then
                    alg.GenerateIV()
                    Dim plain As Byte() = Encoding.UTF8.GetBytes(value)
                    Dim cipher As Byte() = alg.CreateEncryptor().TransformFinalBlock(plain, 0, plain.Length)
                    Return Convert.ToBase64String(alg.IV.Concat(cipher).ToArray())
                End If
                Try
                    Dim data As Byte() = Convert.FromBase64String(value)
                    If data.Length < 32 OrElse data.Length Mod 16 <> 0 Then Throw New FormatException("Kein verschlüsselter Text.")
                    alg.IV = data.Take(16).ToArray()
                    Return Encoding.UTF8.GetString(alg.CreateDecryptor().TransformFinalBlock(data, 16, data.Length - 16))
                Catch ex As Exception When Not ThrowOnError AndAlso (TypeOf ex Is FormatException OrElse TypeOf ex Is CryptographicException)
                    Return value
                End Try
            End Using
        End Function
#End Region

#Region "Conversion"
        ''' <summary>Whole number in the text (surrounding blanks allowed), else 0.</summary>
        <Extension>
        Public Function ToInt32(value As String) As Integer
            Dim i As Integer
            Integer.TryParse(value?.Trim, NumberStyles.Integer, CultureInfo.CurrentCulture, i)
            Return i
        End Function
        <Extension>
        Public Function ToInt32(value As Long) As Integer
            Return CInt(value)
        End Function
        ''' <summary>True gives 1 (not -1 as CInt does), False 0.</summary>
        <Extension>
        Public Function ToInt32(value As Boolean) As Integer
            Return If(value, 1, 0)
        End Function

        ''' <summary>Number in the current culture, else in invariant culture, else 0.</summary>
        <Extension>
        Public Function ToDouble(value As String) As Double
            Dim d As Double
            If Not Double.TryParse(value, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture, d) Then
                Double.TryParse(value, NumberStyles.Float, CultureInfo.InvariantCulture, d)
            End If
            Return d
        End Function

        ''' <summary>Only the digits of the text, e.g. "A-12 3" gives "123".</summary>
        <Extension>
        Public Function ToStringOfInt(value As String) As String
            Return New String((If(value, "")).Where(AddressOf Char.IsDigit).ToArray())
        End Function

        ''' <summary>
        ''' Typed or stored time as "HH:mm": "8" → "08:00", "830"/"0830" → "08:30", "8:5" → "08:05",
        ''' "08:30:00" → "08:30", "8.30"/"8,30" → "08:30". Anything that is no time of day gives "".
        ''' </summary>
        <Extension>
        Public Function ToTimeShort(value As String) As String
            If value Is Nothing Then Return ""
            Dim parts As String() = value.Trim.Split(":"c, "."c, ","c)
            Dim h, m As Integer
            If parts.Length = 1 Then
                Dim s As String = parts(0)
                If s.Length = 0 OrElse s.Length > 4 OrElse Not s.All(AddressOf Char.IsDigit) Then Return ""
                If s.Length <= 2 Then
                    h = CInt(s)
                Else
                    h = CInt(s.Substring(0, s.Length - 2)) : m = CInt(s.Substring(s.Length - 2))
                End If
            Else
                If Not Integer.TryParse(parts(0), h) OrElse Not Integer.TryParse(parts(1), m) Then Return ""
            End If
            If h < 0 OrElse h > 23 OrElse m < 0 OrElse m > 59 Then Return ""
            Return h.ToString("00") & ":" & m.ToString("00")
        End Function

        ''' <summary>Hours as a number shown as "HH:mm", e.g. 1.5 → "01:30", -0.25 → "-00:15".</summary>
        <Extension>
        Public Function ToTimeShort(hours As Double) As String
            Dim minutes As Long = CLng(Math.Round(Math.Abs(hours) * 60))
            Return If(hours < 0 AndAlso minutes > 0, "-", "") & (minutes \ 60).ToString("00") & ":" & (minutes Mod 60).ToString("00")
        End Function

        ''' <summary>Like ToTimeShort, without padding the hours, which may exceed 24: 123.5 → "123:30".</summary>
        <Extension>
        Public Function ToTotalTimeShort(hours As Double) As String
            Dim minutes As Long = CLng(Math.Round(Math.Abs(hours) * 60))
            Return If(hours < 0 AndAlso minutes > 0, "-", "") & (minutes \ 60).ToString() & ":" & (minutes Mod 60).ToString("00")
        End Function

        ''' <summary>German weekday of a day number, 1 = Montag … 7 = Sonntag (numbers past 7 wrap).</summary>
        <Extension>
        Public Function ToDayLong(dayNr As Integer) As String
            Return CultureInfo.GetCultureInfo("de-AT").DateTimeFormat.GetDayName(CType(((dayNr Mod 7) + 7) Mod 7, DayOfWeek))
        End Function

        ''' <summary>Size in bytes with unit: 512 → "512 B", 20480 → "20,0 KB".</summary>
        <Extension>
        Public Function ToByteUnit(bytes As Integer) As String
            Dim units As String() = {"B", "KB", "MB", "GB"}
            Dim size As Double = bytes
            Dim u As Integer = 0
            While Math.Abs(size) >= 1024 AndAlso u < units.Length - 1
                size /= 1024 : u += 1
            End While
            Return If(u = 0, bytes.ToString(), size.ToString("0.0")) & " " & units(u)
        End Function

        <Extension>
        Public Function ToStringRevInBrackets(v As Version) As String
            If v Is Nothing Then Return ""
            Return v.ToStringWithOutRev() & If(v.Revision >= 0, " (" & v.Revision & ")", "")
        End Function
        ''' <summary>Major.Minor.Build (Build only if set).</summary>
        <Extension>
        Public Function ToStringWithOutRev(v As Version) As String
            If v Is Nothing Then Return ""
            Return v.ToString(If(v.Build >= 0, 3, 2))
        End Function
#End Region

#Region "Text"
        ''' <summary>The first maxLength characters (all if shorter, "" if maxLength is below 1).</summary>
        <Extension>
        Public Function Cut(value As String, maxLength As Integer) As String
            Return value.Cut(0, maxLength)
        End Function
        ''' <summary>Up to length characters from startIndex, clipped to the text.</summary>
        <Extension>
        Public Function Cut(value As String, startIndex As Integer, length As Integer) As String
            If value Is Nothing Then Return ""
            startIndex = Math.Max(0, Math.Min(startIndex, value.Length))
            Return value.Substring(startIndex, Math.Max(0, Math.Min(length, value.Length - startIndex)))
        End Function

        <Extension>
        Public Function IsEmpty(value As String) As Boolean
            Return String.IsNullOrEmpty(value)
        End Function
        <Extension>
        Public Function IsWhiteSpace(value As String) As Boolean
            Return String.IsNullOrWhiteSpace(value)
        End Function
        <Extension>
        Public Function ContainsInsensitive(value As String, part As String) As Boolean
            Return value IsNot Nothing AndAlso part IsNot Nothing AndAlso value.IndexOf(part, StringComparison.CurrentCultureIgnoreCase) >= 0
        End Function

        ''' <summary>Numbers in a list separated by ';' or ',' (as ToDelimitedString writes them); other parts are skipped.</summary>
        <Extension>
        Public Function ToListOfInt(value As String) As List(Of Integer)
            Dim list As New List(Of Integer)
            If value Is Nothing Then Return list
            For Each part In value.Split({";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
                Dim i As Integer
                If Integer.TryParse(part.Trim, i) Then list.Add(i)
            Next
            Return list
        End Function

        ''' <summary>Keeps a leading '+' and the digits, e.g. "+43 (1) 234-5" → "+4312345".</summary>
        <Extension>
        Public Function ToPhoneNumber(value As String) As String
            If value Is Nothing Then Return ""
            value = value.Trim
            Return If(value.StartsWith("+"), "+", "") & value.ToStringOfInt()
        End Function

        <Extension>
        Public Function IsEmail(value As String) As Boolean
            Return value IsNot Nothing AndAlso RegularExpressions.Regex.IsMatch(value.Trim, "^[^@\s]+@[^@\s]+\.[^@\s]+$")
        End Function

        <Extension>
        Public Function GetDataFormat(value As String) As DataFormats
            Return If(value IsNot Nothing AndAlso value.TrimStart.StartsWith("{\rtf"), DataFormats.RichText, DataFormats.Text)
        End Function

        ''' <summary>Makes typed text safe inside a quoted DataView RowFilter LIKE pattern.</summary>
        <Extension>
        Public Function ReplaceEscapeChars(value As String) As String
            Dim sb As New StringBuilder
            For Each c As Char In If(value, "")
                Select Case c
                    Case "'"c : sb.Append("''")
                    Case "["c, "]"c, "*"c, "%"c : sb.Append("[").Append(c).Append("]")
                    Case Else : sb.Append(c)
                End Select
            Next
            Return sb.ToString
        End Function

        ''' <summary>Joins two RowFilter expressions; an empty one is left out.</summary>
        <Extension>
        Public Function AddFilter(filter As String, addition As String, op As logOperator) As String
            If String.IsNullOrWhiteSpace(addition) Then Return If(filter, "")
            If String.IsNullOrWhiteSpace(filter) Then Return addition
            Return String.Format("({0}) {1} ({2})", filter, If(op = logOperator.And, "AND", "OR"), addition)
        End Function

        <Extension>
        Public Function HtmlDecode(value As String) As String
            Return Net.WebUtility.HtmlDecode(value)
        End Function

        ''' <summary>Host and parts joined with single slashes.</summary>
        Public Function CombineURL(host As String, parts As String()) As String
            Return String.Join("/", {host.TrimEnd("/"c)}.Concat(parts.Select(Function(p) p.Trim("/"c))))
        End Function

        ''' <summary>Size of the text in the font; with a width, wrapped at that width.</summary>
        <Extension>
        Public Function MeasureString(value As String, font As Font, Optional width As Integer = 0) As SizeF
            Using bmp As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(bmp)
                Return If(width > 0, g.MeasureString(value, font, width), g.MeasureString(value, font))
            End Using
        End Function
#End Region

#Region "Base64"
        ''' <summary>UTF-8 text as Base64.</summary>
        <Extension>
        Public Function ToBase64(value As String) As String
            Return Convert.ToBase64String(Encoding.UTF8.GetBytes(value))
        End Function
        <Extension>
        Public Function FromBase64(value As String) As String
            Return Encoding.UTF8.GetString(Convert.FromBase64String(value))
        End Function
        <Extension>
        Public Function FromBase64ToByte(value As String) As Byte()
            Return Convert.FromBase64String(value)
        End Function
        <Extension>
        Public Function Base64ToImage(value As String) As Image
            Return Convert.FromBase64String(value).FromBinary()
        End Function
#End Region

    End Module
End Namespace
