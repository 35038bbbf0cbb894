Imports System.Globalization

Namespace LorbeTro.Utils
Public Module DateSupport

    ''' <summary>
    ''' The one text form of a date and time that the options store, whatever the machine's culture.
    ''' </summary>
    Private Const DateTimeFormat As String = "yyyy-MM-dd HH:mm:ss"

    Public Function GetDateTimeString(ByVal value As Date) As String
        Return value.ToString(DateTimeFormat, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Reads what GetDateTimeString writes; other text falls back to a general parse, and text that
    ''' is no date gives Date.MinValue.
    ''' </summary>
    Public Function ParserDateTime(ByVal value As String) As Date
        Dim result As Date
        If Date.TryParseExact(value, DateTimeFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, result) Then Return result
        If Date.TryParse(value, CultureInfo.InvariantCulture, DateTimeStyles.None, result) Then Return result
        Return Date.MinValue
    End Function

End Module
End Namespace
