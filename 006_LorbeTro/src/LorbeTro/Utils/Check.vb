' Converts loosely typed values (strings, objects, database nulls) into typed numbers, booleans
' and strings, falling back to 0, False or an empty string when the text does not parse. Object
' overloads mostly turn the value into text and apply the same TryParse-based rules as the string
' overloads. The module also validates IPv4 and MAC text, strips Vietnamese diacritics, compares
' byte arrays and raises events without a null check at each call site. The module constructor
' runs ReinitializeDates once, before any member is first used.
Namespace LorbeTro.Utils
Public Module Check


    ''' <Summary>
    ''' Thực thi Event. Tự động kiểm tra null.
    ''' </Summary>
    Public Sub Emit(Of TEventArgs As System.EventArgs)(ByVal eventHandler As EventHandler(Of TEventArgs), ByVal sender As Object, ByVal e As TEventArgs)
        ' Invoking a Nothing delegate would throw, so an event with no subscribers is skipped. The
        ' check and the call both use the parameter's copy, so they see the same delegate.
        If eventHandler Is Nothing Then Return

        eventHandler.Invoke(sender, e)
    End Sub
    Public Function IsNullOrEmpty(ByVal Str As String) As Boolean
        If (Str Is Nothing) Then
            Return True
        ElseIf IsDBNull(Str) Then
            Return True
        Else
            Return String.IsNullOrEmpty(Str)
        End If
    End Function
    Public Function IsNullOrEmpty(ByVal obj As Object) As Boolean
        If (obj Is Nothing) Then
            Return True
        ElseIf IsDBNull(obj) Then
            Return True
        Else
            ' Anything that is neither Nothing nor DBNull is judged by its text, so an object
            ' whose ToString returns "" counts as empty, but " " does not.
            Return IsNullOrEmpty(obj.ToString)
        End If
    End Function

    Public Function ParserBit(ByVal obj As String) As Byte
        Dim res As Boolean = False
        Boolean.TryParse(obj.ToString, res)
        ' Only text that Boolean.TryParse reads as true gives 1, so "1" and "yes" both give 0.
        Return IIf(res = True, 1, 0)
    End Function

    Public Function ParserBool(ByVal str As String) As Boolean
        If (IsNullOrEmpty(str) = True) Then
            Return False
        Else
            Dim value As Boolean = False
            Boolean.TryParse(str, value)
            If (value = False) Then
                ' The byte fallback is reached only when the text is not "true". For example, "1"
                ' gives 1 and so True, while "false", "0" and "300" (out of byte range) all give
                ' False.
                Dim byvalue As Integer = ParserByte(str)
                If byvalue > 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return value
            End If
        End If
    End Function
    Public Function ParserInt(ByVal obj As Object) As Integer
        If (IsDBNull(obj)) Then
            Return 0
        Else
            Dim result As Integer = 0
            ' Text that is not a whole number in range, such as "12.5", leaves result at 0.
            Integer.TryParse(obj.ToString, result)
            Return result
        End If
    End Function
    Public Function ParserBool(ByVal obj As Object) As Boolean
        If (IsNullOrEmpty(obj.ToString) = True) Then
            Return False
        Else
            ' Numeric text that is not 0 is True, as in ParserBool(String); other text goes to
            ' Boolean.TryParse.
            If (ParseByte(obj.ToString) > 0) Then
                Return True
            End If
            Dim str As Boolean = False
            Boolean.TryParse(obj.ToString, str)
            Return str
        End If
    End Function
    Public Function ParserInt(ByVal str As String) As Integer
        If (IsNullOrEmpty(str) = True) Then
            Return 0
        Else
            Dim value As Integer = 0
            Integer.TryParse(str, value)
            Return value
        End If
    End Function

    Public Function ParseByte(ByVal str As String) As Byte
        If (IsNullOrEmpty(str) = True) Then
            Return 0
        Else
            Dim value As Byte = 0
            ' Values outside 0 to 255 fail to parse and give 0. ParserByte below returns the same
            ' results, since TryParse also rejects Nothing.
            Byte.TryParse(str, value)
            Return value
        End If

    End Function
    Public Function ParserString(ByVal obj As Object) As String
        ' Only DBNull is mapped to an empty string. Every other value uses its own ToString.
        If (IsDBNull(obj)) Then
            Return String.Empty
        Else
            Return obj.ToString
        End If
    End Function

    Public Function ParserString(ByVal str As String) As String
        If (IsNullOrEmpty(str) = True) Then
            Return String.Empty
        Else
            Return str
        End If
    End Function

    Public Function ParserDouble(ByVal str As String) As Double
        If (IsNullOrEmpty(str) = True) Then
            Return 0
        Else
            Dim value As Double = 0
            ' Parsing follows the current culture's number format, so the decimal separator
            ' depends on the thread's culture.
            Double.TryParse(str, value)
            Return value
        End If
    End Function
    Public Function ParserDouble(ByVal str As String, ByVal RoundDigits As Integer) As Double
        Dim value As Double = 0
        Double.TryParse(str, value)
        ' A failed parse also leaves 0, which is returned unrounded.
        If value = 0 Then
            Return 0
        End If
        ' AwayFromZero makes "2.5" with 0 digits give 3 and "-2.5" give -3, where default banker's
        ' rounding would give 2 and -2.
        Return Math.Round(value, RoundDigits, MidpointRounding.AwayFromZero)
    End Function
    Public Function ParserLong(ByVal str As String) As Long
        If (IsNullOrEmpty(str) = True) Then
            Return 0
        Else
            Dim value As Long = 0
            ' The Long is passed to a ByRef Double, so VB copies the parsed Double back with CLng
            ' rounding. For example, "12.7" gives 13 and "2.5" gives 2.
            Double.TryParse(str, value)
            Return value
        End If
    End Function
    Public Function ParserLong(ByVal obj As Object) As Long
        If (obj Is Nothing) Then
            Return 0
        Else
            If (IsDBNull(obj)) Then
                Return 0
            End If
        End If

        Dim value As Long = 0
        ' Same round-trip through Double as the string overload, after CStr turns the object into
        ' text.
        Double.TryParse(CStr(obj), value)
        Return value
    End Function

    Public Function ParserSingle(ByVal str As String) As Single
        If (IsNullOrEmpty(str) = True) Then
            Return 0
        Else
            Dim value As Single = 0
            ' The parsed Double is narrowed back into a Single on return, so precision beyond
            ' Single is lost.
            Double.TryParse(str, value)
            Return value
        End If
    End Function

    Public Function ParserByte(ByVal str As String) As Byte
        Dim value As Byte = 0
        Byte.TryParse(str, value)
        Return value
    End Function
    Public Function ParserInt16(ByVal str As String) As Int16
        If (IsNullOrEmpty(str) = True) Then
            Return 0
        Else
            Dim value As Int16 = 0
            ' Text outside -32768 to 32767, such as "40000", gives 0.
            Int16.TryParse(str, value)
            Return value
        End If
    End Function

    Public Function ValidateIPv4(ByVal ipString As String) As Boolean
        If String.IsNullOrWhiteSpace(ipString) Then
            Return False
        End If

        ' Exactly four dot-separated parts are required, so "1.2.3" and "1.2.3.4.5" fail.
        Dim splitValues As String() = ipString.Split("."c)
        If splitValues.Length <> 4 Then
            Return False
        End If

        Dim State As Byte
        Return splitValues.All(Function(r) Byte.TryParse(r, State))
    End Function

    Public Function ParserDecimal(ByVal str As String) As Decimal
        If (IsNullOrEmpty(str) = True) Then
            Return 0
        Else
            Dim value As Decimal = New Decimal()
            Decimal.TryParse(str, value)
            Return value
        End If
    End Function
    Public Function RoundDouble(ByVal value As Double, ByVal RoundDigits As Integer) As Double
        Return Math.Round(value, RoundDigits, MidpointRounding.AwayFromZero)
    End Function
    Public Function RemoveVietnamSymbol(ByVal strVietnamese As String) As String
        Dim i As Integer = 0 'Chữ cái đang xét
        Dim k As Integer 'Codetext
        Dim strVietnameseChars As String
        Dim strVietnameseSymbols As String
        strVietnameseChars = "áàảãạâấầẩẫậăắằẳẵặđéèẻẽẹêếềểễệíìỉĩịóòỏõọôốồổỗộơớờởỡợúùủũụưứừửữựýỳỷỹỵ" & "ÁÀẢÃẠÂẤẦẨẪẬĂẮẰẲẴẶĐÉÈẺẼẸÊẾỀỂỄỆÍÌỈĨỊÓÒỎÕỌÔỐỒỔỖỘƠỚỜỞỠỢÚÙỦŨỤƯỨỪỬỮỰÝỲỶỸỴ"
        strVietnameseSymbols = "aaaaaaaaaaaaaaaaadeeeeeeeeeeeiiiiiooooooooooooooooouuuuuuuuuuuyyyyy" & "AAAAAAAAAAAAAAAAADEEEEEEEEEEEIIIIIOOOOOOOOOOOOOOOOOUUUUUUUUUUUYYYYY"
        ' Each pass finds the first accented character and replaces every occurrence of it, so the
        ' loop runs once per distinct accented character. Characters not in the table pass through
        ' unchanged.
        While strVietnamese.IndexOfAny(strVietnameseChars.ToCharArray) <> -1
            i = strVietnamese.IndexOfAny(strVietnameseChars.ToCharArray)
            ' Both tables are aligned by position: 67 lowercase then 67 uppercase. For example,
            ' "Đà" first maps Đ (index 84) to "D", then à to "a", giving "Da".
            k = strVietnameseChars.IndexOf(strVietnamese.Chars(i))
            strVietnamese = strVietnamese.Replace(strVietnamese.Chars(i), strVietnameseSymbols.Chars(k))
        End While
        Return strVietnamese
    End Function
    Public Function IsValid_MAC_Address(ByVal sMacAdd As String) As Boolean
        ' Separators are removed wherever they appear, so "00-1A-2B-3C-4D-5E", "001A2B3C4D5E" and
        ' mixed forms all reduce to twelve hex digits.
        sMacAdd = sMacAdd.Replace(" ", "").Replace(":", "").Replace("-", "")
        Return System.Text.RegularExpressions.Regex.IsMatch(sMacAdd, "^[a-fA-F0-9]{12}$")
    End Function
    Private Function GetWeekOfYear(ByVal day As System.DateTime) As Integer
        Dim myUS As New System.Globalization.CultureInfo("en-US")
        ' FirstDay makes the week containing January 1 week 1, with weeks starting on the en-US
        ' first day, Sunday.
        Return myUS.Calendar.GetWeekOfYear(day, System.Globalization.CalendarWeekRule.FirstDay, myUS.DateTimeFormat.FirstDayOfWeek)
    End Function
    Public Function IsDate(ByVal Expression As String) As Boolean
        Return Information.IsDate(Expression)
    End Function
    Public Function IsDifferent(ByVal firstBytes As Byte(), ByVal secondBytes As Byte()) As Boolean

        ' If length of bytes differ, then they are different
        If firstBytes.Length <> secondBytes.Length Then
            Return True
        End If

        Dim numDifferentBits As Long = 0
        Dim [byte] As Byte

        For i As Integer = 0 To firstBytes.Length - 1
            ' XOR leaves a 1 bit wherever the two bytes differ.
            [byte] = firstBytes(i) Xor secondBytes(i)
            While [byte] <> 0
                numDifferentBits += 1
                ' x And (x - 1) clears the lowest set bit, so the loop runs once per differing
                ' bit. For example, 0110 becomes 0100, then 0000.
                [byte] = CByte([byte] And ([byte] - 1))
            End While
        Next

        ' Any differing bit makes the arrays different. Arrays of equal length with identical
        ' contents give False.
        Return numDifferentBits > 0

    End Function

    Private AutoWeek0 As System.DateTime
    Private AllowWeek As IntPtr()
    Sub New()
        ' A module's constructor runs once, before the first use of any of its members.
        ReinitializeDates()
    End Sub
End Module
End Namespace
