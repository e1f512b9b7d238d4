Imports LightweightSurvey.LightweightSurvey

''' <summary>The vendor licence code. Every check ends refused or "unable to check": no server is reached.</summary>
Public Class LicenceTests
    ''' <summary>
    ''' Shaped like a product key, so the key and email prompts accept it. No server ever accepts
    ''' it.
    ''' </summary>
    Private Const Key As String = "TEST00-TEST00-TEST00-TEST00"

    <Fact>
    Public Sub AboutShowsProductLicenceComputerChangelogAndCommands()
        Dim doc = NewDoc()
        ' The dash form prints the About text to the command line.
        Dim output = Run("-LWS_About")
        For Each line In {"LightweightSurvey  -  v", "Commercial Name:  LightWeight Survey 1.x", "Update Status:  Unable to check for updates",
                          "Editor:", "Copyright:", "CHANGELOG:      " & vbNewLine & ">-------", "16 available commands:"}
            Assert.Contains(line, output)
        Next
        ' Either status is accepted, depending on whether a check has run.
        Assert.Matches("License status: Not (checked|licensed)", output)
        ' The computer ID is printed as 32 lowercase hex digits.
        Assert.Matches("Computer ID:    [0-9a-f]{32}", output)

        Dim shown As String = Nothing
        ' The plain form shows the text in an About dialog instead. Its text box is read, then the
        ' dialog is closed.
        WhenFormShows(Function(f) f.Text = "About", Sub(f)
                                                      shown = f.Controls.OfType(Of TextBox)().Single().Text
                                                      f.Close()
                                                  End Sub)
        Assert.DoesNotContain("Commercial Name", Run("LWS_About"))
        Assert.Contains("Commercial Name:  LightWeight Survey 1.x", shown)
    End Sub

    <Fact>
    Public Sub LicenseStoresKeyAndEmailThenActivationCannotCheck()
        Dim doc = NewDoc()
        Try
            ' The dash form takes the key and email from the command prompts.
            Dim output = Run("-LWS_License", Key, "someone@test.example")
            ' The pair is stored before the check, so it stays stored even though the server
            ' cannot be reached.
            Assert.Contains("LightWeight Survey 1.x: unable to check the licence, the SelteRen licence server can't be reached.", output)
            Assert.Equal(Key, Settings("ProductKey"))
            Assert.Equal("someone@test.example", Settings("ActivationEmail"))
        Finally
            ' Runs even when an assertion fails, so a stored key can't change later licence tests.
            ResetLicence()
        End Try
    End Sub

    <Fact>
    Public Sub LicenseRefusesABadEmailAndStoresNothing()
        Dim doc = NewDoc()
        ' The email is checked first, so the licence check never runs and nothing is stored.
        Dim output = Run("-LWS_License", Key, "x")
        Assert.Contains("""x"" is not a valid e-mail address.", output)
        Assert.DoesNotContain("unable to check", output)
        Assert.Equal("", Settings("ProductKey"))
    End Sub

    <Fact>
    Public Sub FloatingModeIsStoredAndReleasedOnShutdownOnly()
        Dim doc = NewDoc()
        Try
            ' Turning on floating mode is stored in the host's application settings, not the
            ' plug-in's.
            Assert.Contains("SelteRen licence mode: FloatingLicense", Run("-TK_SetLicenseMode", "SelteRenLicenseMode=True"))
            Assert.True(PersistentSettings.RhinoAppSettings.GetBool("SelteRenLicenseMode", False))
            ' The load finds no licence, asks for one, and the dialog is cancelled.
            Answer("License", "Cancel") ' no licence is stored: the load asks for one
            Printed(Sub() CallPrivate(PlugIn, "OnLoad", ""))
            ' In floating mode, shutdown tries to release the licence activation and reports that
            ' it could not read it.
            Assert.Contains("unable to read the licence activation", Printed(Sub() CallPrivate(PlugIn, "OnShutdown")))
            Run("-TK_SetLicenseMode", "SelteRenLicenseMode=False")
            ' Outside floating mode, shutdown prints nothing.
            Assert.Equal("", Printed(Sub() CallPrivate(PlugIn, "OnShutdown")))
        Finally
            ResetLicence()
        End Try
    End Sub
End Class
