Imports System.Text

Namespace Core
    Partial Friend Module StringSplitter

        ''' <summary>
        ''' Splits on separators outside double quotes; quotes and backslashes stay in the output.
        ''' With a comma, a,"b,c",d gives a / "b,c" / d. Nothing text throws on enumeration.
        ''' </summary>
        Friend Iterator Function Split(text As String, separators As Char()) As IEnumerable(Of String)
            Dim length As Integer = text.Length
            Dim builder As New StringBuilder(4096)
            Dim lastIndex As Integer = length - 1
            Dim escaped As Boolean = False
            Dim inQuote As Boolean = False
            For index As Integer = 0 To lastIndex
                Dim current As Char = text(index)
                builder.Append(current)
                If current = """"c Then
                    If escaped Then
                        escaped = False
                    Else
                        inQuote = Not inQuote
                    End If
                ElseIf current = "\"c Then
                    ' A trailing backslash is already appended, so it ends up in the last piece.
                    If index = lastIndex Then
                        Exit For
                    End If
                    ' Marks the next quote as escaped so it does not toggle inQuote.
                    If text(index + 1) = """"c Then
                        escaped = True
                    End If
                ElseIf Array.IndexOf(separators, current) > -1 Then
                    If Not inQuote Then
                        ' Removes the separator that was just appended.
                        builder.Length -= 1
                        Yield builder.ToString()
                        builder.Length = 0
                    End If
                End If
            Next
            ' Always yields the final piece: empty text gives one empty string, and a trailing
            ' separator gives an empty last piece.
            Yield builder.ToString()
        End Function

    End Module
End Namespace
