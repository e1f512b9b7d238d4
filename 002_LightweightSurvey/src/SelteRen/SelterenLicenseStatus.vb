Namespace SelteRen

    ''' <summary>
    ''' The licence details of one product on this computer, and the result of their check by
    ''' SelteRen_License: ProductLoadEnabled, and MessageFeedback for the command line.
    ''' </summary>
    Public Class SelterenLicenseStatus

        Public Property ProductKey As String
        Public ReadOnly Property ProductId As Guid
        Public Property ActivationEmail As String
        Public ReadOnly Property ProductCommercialName As String

        ''' <summary>
        ''' The activation of this key on this computer in the server's store; 0 when none is known.
        ''' </summary>
        Public Property StoreID As Integer

        Public Property MessageFeedback As String

        Public Property ProductLoadEnabled As Boolean

        ''' <summary>
        ''' The key is given back trimmed (Nothing as ""), so the caller stores it that way.
        ''' </summary>
        ''' <param name="EncryptedOfflineLicense">Not kept: no offline licence is read.</param>
        Public Sub New(ByRef ProductKey As String, ProductId As Guid, ActivationEmail As String, ProductCommercialName As String, EncryptedOfflineLicense As String)
            ProductKey = If(ProductKey, "").Trim()
            Me.ProductKey = ProductKey
            Me.ProductId = ProductId
            Me.ActivationEmail = ActivationEmail
            Me.ProductCommercialName = ProductCommercialName
        End Sub

        Public Overrides Function ToString() As String
            If Me.ProductLoadEnabled Then Return "Licensed to " & Me.ActivationEmail & " (" & Me.ProductKey & ")"
            Return "Not licensed" & If(String.IsNullOrEmpty(Me.MessageFeedback), "", " - " & Me.MessageFeedback)
        End Function

    End Class

End Namespace
