Imports System.Net.NetworkInformation
Imports System.Reflection

Namespace LorbeTro.Utils
Public Module Tranfer

    ''' <summary>
    ''' One object a row. Columns are matched to writable properties by name, whatever the letter
    ''' case; DBNull leaves the property at its default, and SQLite's Int64 or text is converted to
    ''' the property's type.
    ''' </summary>
    Public Function ConvertDataTable(Of T As New)(ByVal dt As DataTable) As List(Of T)
        Dim toReturn As New List(Of T)
        If dt Is Nothing Then Return toReturn
        Dim props = GetType(T).GetProperties(BindingFlags.Public Or BindingFlags.Instance).Where(Function(p) p.CanWrite).ToList()
        For Each row As DataRow In dt.Rows
            Dim item As New T
            For Each col As DataColumn In dt.Columns
                Dim prop = props.FirstOrDefault(Function(p) String.Equals(p.Name, col.ColumnName, StringComparison.OrdinalIgnoreCase))
                If prop Is Nothing OrElse IsDBNull(row(col)) Then Continue For
                Dim target = If(Nullable.GetUnderlyingType(prop.PropertyType), prop.PropertyType)
                Dim value As Object = row(col)
                If target.IsEnum Then
                    value = [Enum].ToObject(target, Convert.ToInt32(value))
                ElseIf target Is GetType(Boolean) Then
                    value = ParserBool(value.ToString)
                ElseIf target IsNot GetType(Object) AndAlso Not target.IsInstanceOfType(value) Then
                    value = Convert.ChangeType(value, target, Globalization.CultureInfo.InvariantCulture)
                End If
                prop.SetValue(item, value, Nothing)
            Next
            toReturn.Add(item)
        Next
        Return toReturn
    End Function

    ''' <summary>
    ''' Each byte as two upper-case hex digits, joined by the separator: "AA:BB:CC:DD:EE:FF".
    ''' </summary>
    Public Function ToString(ByVal address As PhysicalAddress, ByVal separator As String) As String
        Return String.Join(separator, address.GetAddressBytes().Select(Function(b) b.ToString("X2")))
    End Function

    ''' <summary>
    ''' A named colour keeps its name ("Red"), any other gives "#rrggbb" in lower case.
    ''' </summary>
    Public Function ToHtmlColorCode(ByVal color As Color) As String
        If color.IsNamedColor Then Return color.Name
        Return String.Format("#{0:x2}{1:x2}{2:x2}", color.R, color.G, color.B)
    End Function

    ''' <summary>
    ''' Reads both forms that ToHtmlColorCode writes.
    ''' </summary>
    Public Function ToDrawingColor(ByVal htmlColor As String) As Color
        Return ColorTranslator.FromHtml(htmlColor)
    End Function

End Module
End Namespace
