Imports System.Reflection

Namespace LorbeTro.Utils
Public Module Comparing

    ''' <summary>
    ''' Returns True as soon as a property differs, otherwise False. Two lists differ when their
    ''' counts differ or an element of e1's matches none of e2's. Properties come from e1's
    ''' runtime type and are matched by name on e2.
    ''' </summary>
    Public Function Compare2Objects(Of T)(ByVal e1 As T, ByVal e2 As T) As Boolean

        Dim ret = False
        Dim retInList = False
        Dim counts As Integer, countst As Integer

        For Each [property] In e1.GetType().GetProperties()

            Dim e2Property As PropertyInfo = e2.GetType().GetProperty([property].Name)

            ' Only List(Of T) has this generic name; arrays and other collections use Equals
            ' below.
            If [property].PropertyType.Name.Equals("List`1") Then
                ''  リスト
                Dim left = [property].GetValue(e1, Nothing)
                Dim right = New ArrayList(CType(e2Property.GetValue(e2, Nothing), ICollection))
                ' left and right are Object, so Count and indexing bind late.
                counts = left.Count
                countst = right.Count
                If counts = countst Then
                    counts = left.Count - 1
                    While counts >= 0
                        retInList = False
                        countst = right.Count - 1
                        While countst >= 0
                            retInList = Compare2Objects(left(counts), right(countst))
                            If Not retInList Then
                                ' A match is taken out of the copy of e2's list, so that it pairs
                                ' with one element only; e2 itself is left as it is.
                                right.Remove(right(countst))
                                countst = 0
                            End If
                            If retInList AndAlso countst = 0 Then
                                Return True
                            End If
                            countst -= 1
                        End While
                        counts -= 1
                    End While
                Else
                    Return True
                End If
            Else
                ''  リスト以外
                If Not Object.Equals([property].GetValue(e1, Nothing), e2Property.GetValue(e2, Nothing)) Then
                    ret = True
                    Return ret
                End If
            End If
        Next

        Return ret

    End Function

End Module
End Namespace
