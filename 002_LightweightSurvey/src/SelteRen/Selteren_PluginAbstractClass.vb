Imports System.Drawing
Imports LightweightSurvey.SelteRen
Imports Rhino
Imports Rhino.PlugIns

Namespace SelteRen

    ''' <summary>
    ''' Derived add-ins supply the product name, changelog and offline licence. OnLoad and
    ''' OnShutdown are sealed, so the licence check always runs before OnLoadAfterLicenseValidation.
    ''' </summary>
    Public MustInherit Class Selteren_PluginAbstractClass
        Inherits PlugIn

        ''' <summary>
        ''' This key which let's this Rhino plugin registration process.
        ''' It has an expiration date. It is typically  a 20 chars random string.
        ''' So, only this plugin can validate this struture against  selteren license.
        ''' </summary>
        Public MustOverride Property EncryptedOfflineLicense As String

        ''' <summary>
        ''' This couple of properties, help the plugin to look for invidual updates
        ''' </summary>
        Public MustOverride Property LastUpdateCheck As DateTime

        ''' <summary>
        ''' This is a property allowing to check updates on selteren_licence.
        ''' Well, the value also appears in the table "products".
        ''' </summary>
        Public MustOverride ReadOnly Property ProductCommercialName As String

        ''' <summary>
        ''' This is taken from the table of license settings.
        ''' It just gives the file name for alerting the user on the latest product enhancement.
        ''' </summary>
        Public MustOverride ReadOnly Property ChangelogFileName As String

        ''' <summary>
        ''' This object is used by selteren_license class for giving a standardised result of license validation processing result.
        ''' Action messages must appear as a cli feed back. Product behaviour have to restrict some products function depending on license status.
        ''' </summary>
        Protected Friend Property LicenseStatus As SelterenLicenseStatus

        ''' <summary>
        ''' This is similar to windows.form.icon. 
        ''' Just give a little product logo for giving the user feedback for a license keystring.
        ''' </summary>
        Public Overridable ReadOnly Property Logo As Icon = Nothing

        ''' <summary>
        ''' This method is called from the onLoad of this class once the license is validated.
        ''' Override it with the load behaviour of the real plugin class.
        ''' </summary>
        Protected Overridable Sub OnLoadAfterLicenseValidation()
        End Sub

        ''' <summary>
        ''' This is set to WhenNeededIgnoreDockingBars in order to let the license activation water-flow to open a dialog box.
        ''' </summary>
        Public Overrides ReadOnly Property LoadTime As PlugInLoadTime
            Get
                Return Rhino.PlugIns.PlugInLoadTime.WhenNeededIgnoreDockingBars
            End Get
        End Property

        ''' <summary>
        ''' This function is the onload of a rhino plugin class.
        ''' The capital particularity is that managed controls are checked and runned.
        ''' When everything is ok, the real plugin onload action is called.
        ''' </summary>
        Protected NotOverridable Overrides Function OnLoad(ByRef errorMessage As String) As LoadReturnCode

            'Get license status database SQLServer access
            Dim sqlConnexion As SelteRen_SqlConnexion =
                New SelteRen_SqlConnexion("SelteRen_License", "software-license.example", "<DB_USER>", "<DB_PASSWORD>")

            'Get license status stored details
            Dim productKey As String = My.Settings.ProductKey
            Me.LicenseStatus =
                New SelterenLicenseStatus(productKey, Me.Id, My.Settings.ActivationEmail, Me.ProductCommercialName, My.Settings.EncryptedOfflineLicense)
            My.Settings.ProductKey = productKey

            'Check License
            SelteRen_License.GetSelterenLicense(sqlConnexion, Me.Logo, Me.LicenseStatus)

            ' Feedback is printed before the load decision, so a refused licence still shows its
            ' reason on the command line.
            If Not String.IsNullOrEmpty(Me.LicenseStatus.MessageFeedback) Then RhinoApp.WriteLine(Me.LicenseStatus.MessageFeedback)

            'Fail to confirm license ==> Stop plugin loading
            If Not Me.LicenseStatus.ProductLoadEnabled Then Return LoadReturnCode.ErrorNoDialog

            'Check updates if necessary !
            If Date.Today - Me.LastUpdateCheck > New TimeSpan(7, 0, 0, 0) Then  'Check updates always but a week at least !
                ' Reached only when more than seven whole days have passed. A check made on the
                ' 1st next runs on the 9th, because exactly seven days does not pass the test.
                RhinoApp.Write("Checking updates... ")
                RhinoApp.WriteLine(SelteRen_License.LookForUpdates(sqlConnexion, Me.ProductCommercialName, Me.Id))
                ' Date.Today has no time part, so the weekly interval counts whole calendar days.
                ' The date is stored only after LookForUpdates returns, so a check that throws is
                ' tried again on the next load.
                Me.LastUpdateCheck = Date.Today
            End If

            'Add specific load behaviour here ...
            Me.OnLoadAfterLicenseValidation()

            'Else, all is fine... load plugin !
            Return LoadReturnCode.Success

        End Function


        ''' <summary>
        ''' Sealed so that the floating licence is always handled before the base shutdown runs.
        ''' </summary>
        Protected NotOverridable Overrides Sub OnShutdown()

            'ONLY for floating Licenses
            'Check license mode
            Select Case SelteRen_License.GetLicenseMode(True)

                ' Other licence modes release nothing and go straight to the base shutdown.
                Case SelteRen_License.LicenseMode.FloatingLicense

                    'Deactivate license and registered update in store for floating LicenSe
                    Dim sqlConnexion As SelteRen_SqlConnexion =
                        New SelteRen_SqlConnexion("SelteRen_License", "software-license.example", "<DB_USER>", "<DB_PASSWORD>")
                    ' This runs before deactivation, which receives the same LicenseStatus object.
                    SelteRen_License.GetProductStoreID(sqlConnexion, Me.LicenseStatus)
                    SelteRen_License.DeactivateSelteRenLicense(Me.LicenseStatus)


            End Select

            'Shut this plugin down
            MyBase.OnShutdown()

        End Sub

    End Class

End Namespace
