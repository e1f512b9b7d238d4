Imports Rhino
Imports Rhino.Geometry
Imports Rhino.Input.Custom
Imports LightweightSurvey.LightweightSurvey
Public Class LWS_OptionsForm
    Dim _doc As RhinoDoc
    Dim _Control As LWS_OptionsControl

    Public Sub New(doc As RhinoDoc)
        InitializeComponent()
        _doc = doc

        ' this is the custom option dialog just like you create in rhino itself, but we are trying to be really light weight so we start here. Maybe some other day
    End Sub

    Private Sub LWS_OptionsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The control is built here rather than in the constructor, so _Control stays Nothing
        ' until the form loads and the Save handler relies on that having happened.
        _Control = New LWS_OptionsControl(_doc)
        Panel1.Controls.Add(_Control)
        _Control.Dock = DockStyle.Fill

        'The control starts empty and gets filled by the control code.
        Me.Refresh()

    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    Private Sub ButtonSave_Click(sender As Object, e As EventArgs) Handles ButtonSave.Click
        Dim lws As LightweightSurveyPlugIn = Rhino.PlugIns.PlugIn.Find(New Guid("d754b94b-d5b3-42dc-9a0a-de67bb76911d"))

        'Write the typelist to the most possible place in the OS
        'This can be done better via events raised by the control or handing the control over to this form...
        LWS_TypeList.WriteMPTypes(_Control.TypeList)

        LWS_QuickValues.WriteMPQuickValues(_Control.QuickDefaultValues, "LWS_OptionsForm.ButtonSave_Click()")

        lws.Settings.SetColor("LWS_Setting_ExcessMassColor", _Control.ExcessMassColor)
        lws.Settings.SetColor("LWS_Setting_MissingMassColor", _Control.MissingMassColor)
        lws.Settings.SetDouble("LWS_Setting_AnnotationHeight", _Control.AnnotationHeight)
        lws.Settings.SetDouble("LWS_Setting_ZoneHelperSize", _Control.ZoneHelperSize)
        ' The location is stored as its ToString text, so whatever reads this setting back must
        ' parse that same form.
        lws.Settings.SetString("LWS_Setting_HelperOkButtonLoc", _Control.HelperOkButtonLoc.ToString)
        lws.Settings.SetString("LWS_Setting_AnnotationText", _Control.AnnotationText)
        lws.Settings.SetString("LWS_Setting_ReportLogo", _Control.ReportLogoPath)

        'Call the update command on the MagicToolbar
        Dim t As LWS_MagicToolBarPanel = TryCast(Rhino.UI.Panels.GetPanel(LWS_MagicToolBarPanel.ID, _doc), LWS_MagicToolBarPanel)
        If t IsNot Nothing Then t.ButtonsStatusUpdate()

        'first refresh throughtout the complete file
        RhinoApp.Write("Refreshing display and results... ")
        ' Lets Rhino process pending messages so the progress text appears before the refresh
        ' starts.
        RhinoApp.Wait()
        RhinoApp.WriteLine(LWS_RefreshCommand.FixDocument(_doc, False).ToString)

        ' The form closes only after every setting is stored and the refresh has finished.
        Me.Close()
    End Sub
End Class
