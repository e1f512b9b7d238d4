''' <summary>
''' Multi-select list dialog that shows itself modally from its constructor, so when New returns the
''' user has already closed it and DialogResult and SelectedItems can be read at once. Items also
''' found in the preselection list start out selected. Only the OK button fills SelectedItems.
''' </summary>
Public Class WIN_MultiListBox
    Private _SelectedItems As New List(Of String)
    Public Sub New(owner As IWin32Window, Title As String, Message As String, Items As List(Of String), Optional PreselectedItems As List(Of String) = Nothing)
        InitializeComponent()

        DialogResult = DialogResult.Cancel
        Text = Title
        LabelMessage.Text = Message
        ListBoxItems.Items.AddRange(Items.ToArray)
        If PreselectedItems IsNot Nothing Then
            For Each item As String In Items
                If PreselectedItems.Contains(item) Then
                    ' IndexOf finds the first match, so if item strings repeat, only the first
                    ' copy is preselected.
                    ListBoxItems.SetSelected(ListBoxItems.Items.IndexOf(item), True)
                End If
            Next
        End If
        ShowDialog(owner)
    End Sub
    Public ReadOnly Property SelectedItems As List(Of String)
        Get
            Return _SelectedItems
        End Get
    End Property

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        DialogResult = DialogResult.OK
        For Each item In ListBoxItems.SelectedItems
            _SelectedItems.Add(item.ToString)
        Next
        Close()
    End Sub
End Class
