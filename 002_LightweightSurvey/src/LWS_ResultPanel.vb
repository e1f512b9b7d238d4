Imports Rhino
Imports Rhino.Commands
Imports Rhino.DocObjects
Imports Rhino.Geometry
Imports Rhino.Input
Imports Rhino.Input.Custom
Imports Rhino.PlugIns
Imports Rhino.UI
Imports System.Runtime.InteropServices

Imports LightweightSurvey.LightweightSurvey

<System.Runtime.InteropServices.Guid("F6B7996B-C3E3-4686-A4ED-F66E81656FB1")>
Public Class LWS_ResultPanel

    ' Declare the struct to hold mass point information
    Private Structure MassPointInfos
        Public Location As Point3d
        Public Mass As Decimal
    End Structure

    ' The Plugin GUI Id
    Public Shared ReadOnly Property ID As Guid
        Get
            ' Must stay equal to the Guid attribute on the class.
            Return New Guid("F6B7996B-C3E3-4686-A4ED-F66E81656FB1")
        End Get
    End Property
    ''' <summary>
    ''' Stays at the origin until a centre of gravity has been computed successfully.
    ''' </summary>
    Public Property GlobalG As Point3d = New Point3d(0, 0, 0)

    ''' <summary>
    ''' Refreshes both tabs from all mass points, then redraws the views.
    ''' </summary>
    Sub UpdateResults(doc As RhinoDoc)
        'Update all the labels of the Panel
        Dim LWS_Plugin As LightweightSurveyPlugIn = CType(PlugIn.Find(New Guid("d754b94b-d5b3-42dc-9a0a-de67bb76911d")), LightweightSurveyPlugIn)
        Dim CurrentActiveDoc As RhinoDoc = RhinoDoc.ActiveDoc


        ' Initialise the pointer List the Mass Points from the current document
        Dim OutputList As List(Of String) = Nothing
        ' Mass points are read from the active document, while the labels are formatted with the
        ' doc argument.
        Dim GlobalmassPtList As MassPointObjList = MassPointData.GetExistingMassPoints(CurrentActiveDoc, OutputList, Nothing)
        Dim ProjectGCenter As Rhino.Geometry.Point3d

        ' Update all the labels of the Panel on Global Tab;
        Me.LabelGlobalMassPtQty.Text = GlobalmassPtList.Count.ToString
        ' Positive masses are shown as added, negative masses as missing.
        Me.LabelProjectAddedMasses.Text = GlobalmassPtList.FilterByMasspopulation(MassPointObjList.MassFilter.Positive).GetMassSumWithUnit

        Me.LabelGlobalAddedMassesLocation.Text = GlobalmassPtList.FilterByMasspopulation(MassPointObjList.MassFilter.Positive).GetGCenterLocationString(doc)

        Me.LabelProjectMissingMasses.Text = GlobalmassPtList.FilterByMasspopulation(MassPointObjList.MassFilter.Negative).GetMassSumWithUnit
        Me.LabelGlobalMissingMassesLocation.Text = GlobalmassPtList.FilterByMasspopulation(MassPointObjList.MassFilter.Negative).GetGCenterLocationString(doc)

        Me.LabelProjectGlobalMasses.Text = GlobalmassPtList.GetMassSumWithUnit
        Me.LabelGlobalGeneralMassesLocation.Text = GlobalmassPtList.GetGCenterLocationString(doc)

        ' get and set G Variable used to get the Global Gcenter;
        If GlobalmassPtList.GetGCenterLocation(ProjectGCenter, doc) = Rhino.Commands.Result.Success Then
            ' GlobalG changes only on success. A failed centre calculation keeps the last good
            ' value.
            Me.GlobalG = ProjectGCenter
        Else
            ' Unchecking raises CheckedChanged only if the box was checked. The handler then calls
            ' UpdateResults again, which ends here with no further event.
            Me.CheckBoxProjectGlobalMasses.Checked = False
        End If

        ' Update all the labels of the Panel on Deck Tab
        If LWS_DeckLayerData.GetCurrentDeckLayer(doc) IsNot Nothing Then
            Dim DeckmassPtList As MassPointObjList = GlobalmassPtList.FilterByDeck(LWS_DeckLayerData.GetCurrentDeckLayerData(doc).DeckName)

            Me.LabelDeckMassPtQty.Text = DeckmassPtList.Count.ToString
            Me.LabelDeckAddedMasses.Text = DeckmassPtList.FilterByMasspopulation(MassPointObjList.MassFilter.Positive).GetMassSumWithUnit
            Me.LabelDeckAddedMassesLocation.Text = DeckmassPtList.FilterByMasspopulation(MassPointObjList.MassFilter.Positive).GetGCenterLocationString(doc)

            Me.LabelDeckMissingMasses.Text = DeckmassPtList.FilterByMasspopulation(MassPointObjList.MassFilter.Negative).GetMassSumWithUnit
            Me.LabelDeckMissingMassesLocation.Text = DeckmassPtList.FilterByMasspopulation(MassPointObjList.MassFilter.Negative).GetGCenterLocationString(doc)

            Me.LabelDeckGeneralMasses.Text = DeckmassPtList.GetMassSumWithUnit
            Me.LabelDeckGlobalMassesLocation.Text = DeckmassPtList.GetGCenterLocationString(doc)
        End If


        ' Redraw the active view
        doc.Views.Redraw()


    End Sub

    ''' <summary>
    ''' Both checkboxes share this handler, so any change stores the state of both.
    ''' </summary>
    Private Sub CheckBoxes_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxDeckGeneralMasses.CheckedChanged, CheckBoxProjectGlobalMasses.CheckedChanged
        Dim LWS_Plugin As PlugIn = PlugIn.Find(New Guid("d754b94b-d5b3-42dc-9a0a-de67bb76911d"))
        ' Store the value of the checkboxes
        LWS_Plugin.Settings.SetBool("MustDisplayDeckGCenter", Me.CheckBoxDeckGeneralMasses.Checked)
        LWS_Plugin.Settings.SetBool("MustDisplayProjectGCenter", Me.CheckBoxProjectGlobalMasses.Checked)

        ' Redraw the view to display or remove the weightpoint corresponding the change in the checkbox
        UpdateResults(RhinoDoc.ActiveDoc)
    End Sub

    Public Sub UpdateOnLoadDoc(LWS_Plugin As PlugIn)
        '' Read the value of the settings variable in the new doc
        Try

            ' Assigning Checked raises CheckedChanged when the value changes, which writes both
            ' settings and refreshes the panel, so both are read before either is assigned.
            Dim MustDisplayProjectGCenter As Boolean = LWS_Plugin.Settings.GetBool("MustDisplayProjectGCenter", False)
            Me.CheckBoxDeckGeneralMasses.Checked = LWS_Plugin.Settings.GetBool("MustDisplayDeckGCenter", False)
            Me.CheckBoxProjectGlobalMasses.Checked = MustDisplayProjectGCenter
        Catch ex As Exception

        End Try
    End Sub

End Class
