Imports Rhino
Imports Rhino.DocObjects
Imports Rhino.Geometry
Imports Rhino.Input
Imports Rhino.PlugIns
Imports Rhino.Commands
Imports Rhino.UI
Public Class LWSOptionsPage
    Inherits OptionsDialogPage

    ''' <summary>
    ''' This is shared so every page instance gives Rhino the same control, and OnApply reads the
    ''' values the user edited. OnApply relies on PageControl having created it first.
    ''' </summary>
    Private Shared _control As LWS_OptionsControl

    ''' <summary>
    ''' Public constructor. The base class needs a name for this page, and this
    ''' name will appear in the list on the left side of the Options dialog.
    ''' </summary>
    Public Sub New()
        MyBase.New("LWS Options")
    End Sub

    ''' <summary>
    ''' Called by Rhino to get the UI control for this page
    ''' </summary>
    Public Overrides ReadOnly Property PageControl As Object
        Get
            If _control Is Nothing Then
                _control = New LWS_OptionsControl()
            End If
            Return _control
        End Get
    End Property



    ''' <summary>
    ''' Called by Rhino when the user clicks the OK or the Apply button
    ''' </summary>
    Public Overrides Function OnApply() As Boolean
        ' The plug-in is looked up by its Guid to reach its persistent settings. CType throws if
        ' that Guid belongs to a plug-in of another type.
        Dim LWS_Plugin As LightweightSurvey.LightweightSurveyPlugIn = CType(PlugIn.Find(New Guid("d754b94b-d5b3-42dc-9a0a-de67bb76911d")), LightweightSurvey.LightweightSurveyPlugIn)
        LWS_TypeList.WriteMPTypes(_control.TypeList)
        LWS_QuickValues.WriteMPQuickValues(_control.QuickDefaultValues, "LWSOptionsPage.OnApply()")
        LWS_Plugin.Settings.SetColor("LWS_Setting_ExcessMassColor", _control.ExcessMassColor)
        LWS_Plugin.Settings.SetColor("LWS_Setting_MissingMassColor", _control.MissingMassColor)
        LWS_Plugin.Settings.SetDouble("LWS_Setting_AnnotationHeight", _control.AnnotationHeight)
        LWS_Plugin.Settings.SetDouble("LWS_Setting_ZoneHelperSize", _control.ZoneHelperSize)
        ' The value is stored as text, so reading it back must parse this ToString form.
        LWS_Plugin.Settings.SetString("LWS_Setting_HelperOkButtonLoc", _control.HelperOkButtonLoc.ToString)
        LWS_Plugin.Settings.SetString("LWS_Setting_AnnotationText", _control.AnnotationText)
        LWS_Plugin.Settings.SetString("LWS_Setting_ReportLogo", _control.ReportLogoPath)
        RhinoApp.Write("Refreshing display and results... ")
        ' Pending messages are processed so the prompt shows before the refresh starts.
        RhinoApp.Wait()
        RhinoApp.WriteLine(LightweightSurvey.LWS_RefreshCommand.FixDocument(RhinoDoc.ActiveDoc, False).ToString)
        Return True
    End Function

    ''' <summary>
    ''' Called by Rhino when the user clicks the Cancel button.
    ''' This is a good place to put code to revert the
    ''' appearance of the document to its state before the
    ''' Options dialog was opened.
    ''' </summary>
    Public Overrides Sub OnCancel()
    End Sub

End Class
