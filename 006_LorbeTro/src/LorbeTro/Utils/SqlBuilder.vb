Namespace LorbeTro.Utils
''' <summary>
''' SQL text shared by the SQLite, Access and SQL Server data classes. Names are pasted as given;
''' values travel as parameters: SET and insert values as @Set0, @Set1, ... and condition values as
''' @Cond0, @Cond1, ..., so neither clashes with the @&lt;column&gt; a caller adds for one condition.
''' SET values are added before condition values, as they stand in the text (OleDb binds by
''' position).
''' </summary>
Public Module SqlBuilder

    ''' <summary>
    ''' "Insert Into T (a,b) Values(@Set0,@Set1)".
    ''' </summary>
    Public Function GenInsertCmm(ByVal TableName As String, ByVal ColName() As String) As String
        Return "Insert Into " & TableName & " (" & String.Join(",", ColName) & ") Values(" &
            String.Join(",", ColName.Select(Function(c, i) "@Set" & i)) & ")"
    End Function

    ''' <summary>
    ''' "Update T Set a=@Set0,b=@Set1", for every row.
    ''' </summary>
    Public Function GenUpdateCmm(ByVal TableName As String, ByVal ColName() As String) As String
        Return "Update " & TableName & " Set " & String.Join(",", ColName.Select(Function(c, i) c & "=@Set" & i))
    End Function

    ''' <summary>
    ''' One condition, "... Where (k=@k)": the caller binds @&lt;ColCondName&gt; after the SET values.
    ''' </summary>
    Public Function GenUpdateCmm(ByVal TableName As String, ByVal ColName() As String, ByVal ColCondName As String, ByVal Operation As String) As String
        Return GenUpdateCmm(TableName, ColName) & " Where (" & ColCondName & Operation & "@" & ColCondName & ")"
    End Function

    ''' <summary>
    ''' Several conditions joined with And, bound by GenAddCondParams.
    ''' </summary>
    Public Function GenUpdateCmm(ByVal TableName As String, ByVal ColName() As String, ByVal ColCondName() As String, ByVal Operation() As String) As String
        Return GenUpdateCmm(TableName, ColName) & GenWhere(ColCondName, Operation)
    End Function

    ''' <summary>
    ''' "Delete From T Where (a=@Cond0 And b&lt;@Cond1)", bound by GenAddCondParams.
    ''' </summary>
    Public Function GenDeleteCmm(ByVal TableName As String, ByVal ColCondName() As String, ByVal Operation() As String) As String
        Return "Delete From " & TableName & GenWhere(ColCondName, Operation)
    End Function

    Private Function GenWhere(ByVal ColCondName() As String, ByVal Operation() As String) As String
        Return " Where (" & String.Join(" And ", ColCondName.Select(Function(c, i) c & Operation(i) & "@Cond" & i)) & ")"
    End Function

    ''' <summary>
    ''' Binds the SET or insert values in order; Nothing is stored as NULL.
    ''' </summary>
    Public Sub GenAddParams(ByVal cmd As IDbCommand, ByVal ColValue() As Object)
        AddParams(cmd, "@Set", ColValue)
    End Sub

    Public Sub GenAddCondParams(ByVal cmd As IDbCommand, ByVal ColCondValue() As Object)
        AddParams(cmd, "@Cond", ColCondValue)
    End Sub

    Private Sub AddParams(ByVal cmd As IDbCommand, ByVal prefix As String, ByVal values() As Object)
        For i As Integer = 0 To values.Length - 1
            Dim param = cmd.CreateParameter()
            param.ParameterName = prefix & i
            param.Value = If(values(i), DBNull.Value)
            cmd.Parameters.Add(param)
        Next
    End Sub

End Module
End Namespace
