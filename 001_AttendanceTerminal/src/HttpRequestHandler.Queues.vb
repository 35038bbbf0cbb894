Imports LorbeTro.Models
Imports LorbeTro.Utils

Partial Friend Class HttpRequestHandler

    ''' <summary>
    ''' The records that this upload stored, one table for each kind (ATTLOG, USER, FP, ...), with
    ''' the columns they were stored under.
    ''' </summary>
    Private ReadOnly _stored As New Dictionary(Of String, DataTable)

    ''' <summary>
    ''' Keeps a stored record for its queue to the main database; an empty field is left out.
    ''' </summary>
    Private Sub Keep(kind As String, columns As List(Of String), values As List(Of Object))
        If Not _stored.ContainsKey(kind) Then _stored(kind) = New DataTable
        Dim table = _stored(kind), fields = Enumerable.Range(0, columns.Count).Where(Function(i) values(i).ToString() <> "").ToList()
        fields.Where(Function(i) Not table.Columns.Contains(columns(i))).ToList().ForEach(Sub(i) table.Columns.Add(columns(i), values(i).GetType()))
        Dim row = table.NewRow()
        fields.ForEach(Sub(i) row(columns(i)) = values(i))
        table.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' Hands the records that this upload stored to the queue to the main database of their kind:
    ''' attendance, users, fingerprints, faces, biometric templates and photos.
    ''' </summary>
    Private Sub PushStored(serialNumber As String)
        Try
            For Each kind In _stored
                Select Case kind.Key
                    Case "ATTLOG" : Host.AttLogQueue.Push(serialNumber, Tranfer.ConvertDataTable(Of AttLogModel)(kind.Value))
                    Case "USER" : Host.UserQueue.Push(Tranfer.ConvertDataTable(Of UserModel)(kind.Value))
                    Case "FP" : Host.FingerprintQueue.Push(Tranfer.ConvertDataTable(Of TemplateModel)(kind.Value))
                    Case "FACE" : Host.FaceQueue.Push(Tranfer.ConvertDataTable(Of TemplateModel)(kind.Value))
                    Case "BIODATA" : Host.BioDataQueue.Push(Tranfer.ConvertDataTable(Of UnifiedTemplateModel)(kind.Value))
                    Case "BIOPHOTO" : Tranfer.ConvertDataTable(Of BioPhotoModel)(kind.Value).ForEach(AddressOf Host.BioPhotoQueue.Push)
                End Select
            Next
        Catch ex As Exception
            Host.Report("ErrorColor", $"{serialNumber}: not queued for the main database: {ex.Message}")
        End Try
    End Sub

End Class
