''' <summary>
''' Lets the user pick one entry from IPAddresses, which the caller fills before the form loads. The
''' choice is returned in SelectedIP with DialogResult OK. Cancel leaves SelectedIP unchanged.
''' </summary>
Public Class AvailableIpForm
    Inherits LorbeTro.Controls.WseChildForm

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = System.Drawing.Icon.FromHandle(ResourceAccess.Info.GetHicon())
        Me.Text = Localizer.Localize(951, "Available IP address")
        AddHandler btCancel.Click, AddressOf btCancel_Click
        AddHandler btUpdate.Click, AddressOf btUpdate_Click
    End Sub

#Region "Properties"
    Public Property IPAddresses As Dictionary(Of String, String)
    Public Property SelectedIP As KeyValuePair(Of String, String)
#End Region

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        If IPAddresses IsNot Nothing Then
            For Each ip In IPAddresses
                ' Each item is the KeyValuePair itself, so btUpdate_Click can cast the selection
                ' straight back.
                lstAvailableIP.Items.Add(ip)
            Next
        End If
    End Sub

    Private Sub btUpdate_Click(sender As Object, e As EventArgs)
        ' With nothing selected, the click is ignored and the dialog stays open.
        If lstAvailableIP.SelectedItem Is Nothing Then Return
        SelectedIP = CType(lstAvailableIP.SelectedItem, KeyValuePair(Of String, String))
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btCancel_Click(sender As Object, e As EventArgs)
        DialogResult = DialogResult.Cancel
    End Sub

End Class
