''' <summary>
''' User control pairing a text box with a button whose clicks are forwarded as ButtonClick, and
''' which can be clicked only while text is present.
''' </summary>
Public Class TextBoxWithButton

    Sub New(Optional ByVal ButtonText As String = "Select")

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ButtonSelect.Text = ButtonText

    End Sub
    Public Event ButtonClick(sender As Object, e As EventArgs)

    ReadOnly Property Value As String
        Get
            Return _TextBox.Text
        End Get
    End Property

    Private Sub ButtonSelect_Click(sender As Object, e As EventArgs) Handles ButtonSelect.Click
        RaiseEvent ButtonClick(sender, e)
    End Sub

    Private Sub _TextBox_TextChanged(sender As Object, e As EventArgs) Handles _TextBox.TextChanged
        ' The button keeps its designer state until the text first changes, and is then enabled
        ' exactly when the text is not empty.
        If _TextBox.Text <> "" Then
            ButtonSelect.Enabled = True
        Else
            ButtonSelect.Enabled = False
        End If
    End Sub
End Class
