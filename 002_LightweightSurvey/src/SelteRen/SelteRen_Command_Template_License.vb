Imports Rhino
Imports Rhino.Commands
Imports Rhino.Input

Namespace SelteRen

    ''' <summary>
    ''' Each plug-in subclasses this to supply the command name. The command asks for the product key
    ''' and the activation e-mail (a dialog when interactive, the command line when scripted), stores
    ''' them and runs the licence activation, printing its feedback.
    ''' </summary>
    Public MustInherit Class SelteRen_Command_Template_License
        Inherits Command

        Public MustOverride Overrides ReadOnly Property EnglishName() As String

        Protected Overrides Function RunCommand(doc As RhinoDoc, mode As RunMode) As Result
            Dim plugin As Selteren_PluginAbstractClass = CType(Me.PlugIn, Selteren_PluginAbstractClass)
            Dim productKey As String = My.Settings.ProductKey
            Dim email As String = My.Settings.ActivationEmail
            If mode = RunMode.Interactive Then
                If Not AskLicense(plugin.Logo, productKey, email) Then Return Result.Cancel
            ElseIf RhinoGet.GetString("Product key", False, productKey) <> Result.Success OrElse
                   RhinoGet.GetString("Activation e-mail", False, email) <> Result.Success Then
                Return Result.Cancel
            End If
            Dim refusal As String = StoreLicense(productKey, email)
            If refusal IsNot Nothing Then
                RhinoApp.WriteLine(refusal)
                Return Result.Failure
            End If

            plugin.LicenseStatus = New SelterenLicenseStatus(productKey, plugin.Id, email, plugin.ProductCommercialName, My.Settings.EncryptedOfflineLicense)
            SelteRen_License.GetSelterenLicense(New SelteRen_SqlConnexion(DBName, SelteRenSqlServerURL, DBUserID, DBPassword), plugin.Logo, plugin.LicenseStatus)
            RhinoApp.WriteLine(plugin.LicenseStatus.MessageFeedback)
            Return If(plugin.LicenseStatus.ProductLoadEnabled, Result.Success, Result.Failure)
        End Function

        ''' <summary>
        ''' Checks the key against LicenseProductKeyMask and the e-mail, then stores the pair (the key trimmed) in
        ''' My.Settings. Gives why the pair is refused, or Nothing once it is stored.
        ''' </summary>
        Friend Shared Function StoreLicense(ByRef ProductKey As String, Email As String) As String
            ProductKey = If(ProductKey, "").Trim()
            Dim keyCheck As New System.ComponentModel.MaskedTextProvider(LicenseProductKeyMask)
            If Not (keyCheck.Set(ProductKey) AndAlso keyCheck.MaskCompleted) Then Return "The product key must read " & LicenseProductKeyMask & " (letters or digits)."
            If Not IsValidEmail(Email) Then Return """" & Email & """ is not a valid e-mail address."
            My.Settings.ProductKey = ProductKey
            My.Settings.ActivationEmail = Email
            My.Settings.Save()
            Return Nothing
        End Function

        ''' <summary>
        ''' The licence dialog: the key in a box masked by LicenseProductKeyMask, and the e-mail.
        ''' </summary>
        Friend Shared Function AskLicense(Logo As Icon, ByRef ProductKey As String, ByRef Email As String) As Boolean
            Using form As New Form With {.Text = "License", .Icon = Logo, .FormBorderStyle = FormBorderStyle.FixedDialog, .MinimizeBox = False,
                                         .MaximizeBox = False, .StartPosition = FormStartPosition.CenterScreen, .ClientSize = New Size(330, 110)}
                Dim keyBox As New MaskedTextBox(LicenseProductKeyMask) With {.Name = "ProductKey", .Text = ProductKey, .Location = New Point(100, 12), .Width = 220}
                Dim emailBox As New TextBox With {.Name = "ActivationEmail", .Text = Email, .Location = New Point(100, 42), .Width = 220}
                Dim okButton As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(164, 76)}
                Dim cancelButton As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(245, 76)}
                form.Controls.AddRange({New Label With {.Text = "Product key:", .Location = New Point(10, 15), .AutoSize = True}, keyBox,
                                        New Label With {.Text = "E-mail:", .Location = New Point(10, 45), .AutoSize = True}, emailBox, okButton, cancelButton})
                form.AcceptButton = okButton
                form.CancelButton = cancelButton
                If form.ShowDialog(RhinoWindows.RhinoWinApp.MainWindow) <> DialogResult.OK Then Return False
                ProductKey = keyBox.Text
                Email = emailBox.Text
                Return True
            End Using
        End Function

    End Class

End Namespace
