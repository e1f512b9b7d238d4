Imports System.Data.SqlClient
Imports Rhino

Namespace SelteRen

    ''' <summary>
    ''' The licence checks against the SelteRen licence server. Every query first pings the server
    ''' (IsConnectedToSelteRenSqlServer), so no check waits on a server that can't be reached.
    ''' </summary>
    Public Module SelteRen_License

        Public Enum LicenseMode
            FixedLicense
            FloatingLicense
        End Enum

        ''' <summary>
        ''' The mode is kept in Rhino's own settings: it holds for every SelteRen plug-in of this Rhino.
        ''' </summary>
        Private Const LicenseModeSetting As String = "SelteRenLicenseMode"

        Private Const StoreIDQuery As String =
            "SELECT StoreID FROM Store WHERE ProductKey = @ProductKey AND ProductID = @ProductID AND ComputerID = @ComputerID"

        ' A key not yet activated on this computer takes a free seat of the licence that the key and
        ' the e-mail name.
        Private Const ActivationQuery As String =
            "INSERT INTO Store (ProductKey, ProductID, ComputerID, ActivationEmail) OUTPUT INSERTED.StoreID " &
            "SELECT ProductKey, ProductID, @ComputerID, ActivationEmail FROM Licenses " &
            "WHERE ProductKey = @ProductKey AND ProductID = @ProductID AND ActivationEmail = @ActivationEmail " &
            "AND Seats > (SELECT COUNT(*) FROM Store WHERE ProductKey = @ProductKey AND ProductID = @ProductID)"

        Public Sub GetSelterenLicense(Sql As SelteRen_SqlConnexion, Logo As Icon, Status As SelterenLicenseStatus)
            Status.ProductLoadEnabled = False
            ' With no licence stored, the licence dialog asks for one; the pair entered is stored, then checked.
            If String.IsNullOrEmpty(Status.ProductKey) OrElse Not IsValidEmail(Status.ActivationEmail) Then
                Dim productKey As String = Status.ProductKey, email As String = Status.ActivationEmail
                If Not SelteRen_Command_Template_License.AskLicense(Logo, productKey, email) Then
                    Status.MessageFeedback = Status.ProductCommercialName & ": no licence was entered, so the plug-in is not loaded."
                    Return
                End If
                Dim refusal As String = SelteRen_Command_Template_License.StoreLicense(productKey, email)
                If refusal IsNot Nothing Then
                    Status.MessageFeedback = Status.ProductCommercialName & ": " & refusal & " The plug-in is not loaded."
                    Return
                End If
                Status.ProductKey = productKey
                Status.ActivationEmail = email
            End If
            Try
                Status.StoreID = Convert.ToInt32(StatusQuery(Sql, StoreIDQuery, Status))
                If Status.StoreID = 0 Then Status.StoreID = Convert.ToInt32(StatusQuery(Sql, ActivationQuery, Status))
                Status.ProductLoadEnabled = Status.StoreID <> 0
                Status.MessageFeedback = Status.ProductCommercialName & If(Status.ProductLoadEnabled, ": licence valid.",
                    ": licence refused. The product key and the e-mail match no free licence of this product.")
            Catch ex As Exception
                Status.MessageFeedback = Status.ProductCommercialName & ": unable to check the licence, " & ex.Message
            End Try
        End Sub

        ''' <summary>
        ''' Fills the status with the activation of its key on this computer (0 when there is none).
        ''' </summary>
        Public Sub GetProductStoreID(Sql As SelteRen_SqlConnexion, Status As SelterenLicenseStatus)
            If Status Is Nothing Then Return
            Try
                Status.StoreID = Convert.ToInt32(StatusQuery(Sql, StoreIDQuery, Status))
                Status.MessageFeedback = Status.ProductCommercialName & If(Status.StoreID = 0, ": this computer holds no activation of the licence.", ": licence activation found.")
            Catch ex As Exception
                Status.StoreID = 0
                Status.MessageFeedback = Status.ProductCommercialName & ": unable to read the licence activation, " & ex.Message
            End Try
        End Sub

        ''' <summary>
        ''' Releases the activation that GetProductStoreID found, and prints the outcome.
        ''' </summary>
        Public Sub DeactivateSelteRenLicense(Status As SelterenLicenseStatus)
            If Status Is Nothing Then Return
            If Status.StoreID <> 0 Then
                Try
                    StatusQuery(New SelteRen_SqlConnexion(DBName, SelteRenSqlServerURL, DBUserID, DBPassword), "DELETE FROM Store WHERE StoreID = @StoreID", Status)
                    Status.StoreID = 0
                    Status.MessageFeedback = Status.ProductCommercialName & ": floating licence released."
                Catch ex As Exception
                    Status.MessageFeedback = Status.ProductCommercialName & ": unable to release the floating licence, " & ex.Message
                End Try
            End If
            RhinoApp.WriteLine(Status.MessageFeedback)
        End Sub

        Public Function LookForUpdates(Sql As SelteRen_SqlConnexion, ProductCommercialName As String, ProductId As Guid) As String
            Try
                Dim latest As Object = Query(Sql, "SELECT LatestVersion FROM Products WHERE ProductID = @ProductID AND CommercialName = @CommercialName",
                                             New SqlParameter("@ProductID", ProductId), New SqlParameter("@CommercialName", ProductCommercialName))
                If latest Is Nothing OrElse IsDBNull(latest) Then Return ProductCommercialName & " is unknown to the SelteRen licence server."
                If New Version(latest.ToString()) > System.Reflection.Assembly.GetExecutingAssembly().GetName().Version Then Return "Version " & latest.ToString() & " of " & ProductCommercialName & " is available."
                Return ProductCommercialName & " is up to date."
            Catch ex As Exception
                Return "Unable to check for updates, " & ex.Message
            End Try
        End Function

        Public Function GetLicenseMode(Silent As Boolean) As LicenseMode
            Dim mode As LicenseMode = If(PersistentSettings.RhinoAppSettings.GetBool(LicenseModeSetting, False), LicenseMode.FloatingLicense, LicenseMode.FixedLicense)
            If Not Silent Then RhinoApp.WriteLine("SelteRen licence mode: " & mode.ToString())
            Return mode
        End Function

        Public Function LicenseShouldBeReleasedOnLeave(Silent As Boolean) As Boolean
            Return GetLicenseMode(Silent) = LicenseMode.FloatingLicense
        End Function

        Public Sub SetLicenseMode(ReleaseOnLeave As Boolean)
            PersistentSettings.RhinoAppSettings.SetBool(LicenseModeSetting, ReleaseOnLeave)
            GetLicenseMode(False)
        End Sub

        Private Function StatusQuery(Sql As SelteRen_SqlConnexion, Text As String, Status As SelterenLicenseStatus) As Object
            Return Query(Sql, Text, New SqlParameter("@ProductKey", Status.ProductKey), New SqlParameter("@ProductID", Status.ProductId),
                         New SqlParameter("@ComputerID", GetComputerUniqueID()), New SqlParameter("@ActivationEmail", Status.ActivationEmail),
                         New SqlParameter("@StoreID", Status.StoreID))
        End Function

        Private Function Query(Sql As SelteRen_SqlConnexion, Text As String, ParamArray Parameters() As SqlParameter) As Object
            If Not IsConnectedToSelteRenSqlServer() Then Throw New InvalidOperationException("the SelteRen licence server can't be reached.")
            Using connection As SqlConnection = Sql.Open(), command As New SqlCommand(Text, connection) With {.CommandTimeout = 10}
                command.Parameters.AddRange(Parameters)
                Return command.ExecuteScalar()
            End Using
        End Function

    End Module

End Namespace
