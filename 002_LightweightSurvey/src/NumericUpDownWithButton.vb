''' <summary>
''' User control pairing a numeric field with a button whose clicks are forwarded as ButtonClick,
''' starting with the given caption and value.
''' </summary>
Public Class NumericUpDownWithButton
    Sub New(Optional ByVal ButtonText As String = "Select", Optional ByVal NumericValue As Double = 0.0)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            _NumericUpDown.Value = NumericValue
        Catch ex As Exception

        End Try

        ButtonSelect.Text = ButtonText
        ButtonSelect.Enabled = True
    End Sub

    Public Event ButtonClick(sender As Object, e As EventArgs)

    Public ReadOnly Property Value As Double
        Get
            Return _NumericUpDown.Value
        End Get
    End Property

    Private Sub ButtonSelect_Click(sender As Object, e As EventArgs) Handles ButtonSelect.Click
        RaiseEvent ButtonClick(sender, e)
    End Sub
End Class
