' Provides a Windows Forms dialog that creates or edits a deck definition stored in a Rhino
' layer's data. The first constructor fills the layer combo, and the second loads an existing
' deck's data for editing. Control events write straight into the working LWS_DeckLayerData
' object. OK checks the name against other decks, asks for confirmation, writes the data to the
' layer, shifts that deck's mass points by any height change and refreshes the display. An
' optional help form opens on load and is closed together with the dialog.
Imports Rhino.DocObjects
Imports Rhino.UI.Controls
Imports System.ComponentModel
Imports System.Drawing
Imports LightweightSurvey.SelteRen.SelteRen_DotNetFunctions
Imports Rhino.UI
Public Class LWS_AddDeckForm
    Inherits System.Windows.Forms.Form

    'Default module variables
    Private _doc As Rhino.RhinoDoc
    Private _DeckLayer As Layer = Nothing
    Private _DeckData As LWS_DeckLayerData
    ''' <summary>
    ''' NaN marks a new deck. Only the edit constructor sets a real height, and OK skips moving mass
    ''' points while this stays NaN.
    ''' </summary>
    Private _OriginalDeckDataHeight As Double = Double.NaN
    Private _ShowHelp As Boolean = True
    ''' <summary>
    ''' Starts as a plain Form, so the Closing handler can call Close even when no help form was
    ''' shown.
    ''' </summary>
    Dim HelpForm As New Form

    'Properties exposed to other instaces
    Public ReadOnly Property Doc As Rhino.RhinoDoc
        Get
            Return _doc
        End Get
    End Property
    ''' <summary>
    ''' Looks up the loaded plug-in instance by its Guid.
    ''' </summary>
    Private ReadOnly Property LWS_Plugin As Global.LightweightSurvey.LightweightSurvey.LightweightSurveyPlugIn
        Get
            Return Rhino.PlugIns.PlugIn.Find(New Guid("D754B94B-D5B3-42DC-9A0A-DE67BB76911D"))
        End Get
    End Property
    Public ReadOnly Property Decklayer As Layer
        Get
            Return _DeckLayer
        End Get
    End Property
    'Exposing properties
    Public Property DeckData As LWS_DeckLayerData
        Get
            Return _DeckData
        End Get
        Set(value As LWS_DeckLayerData)
            _DeckData = value
        End Set
    End Property
    Public Property ShowHelp As Boolean
        Get
            Return _ShowHelp
        End Get
        Set(value As Boolean)
            _ShowHelp = value
        End Set
    End Property
#Region "New"
    ''' <summary>
    ''' Offers only layers that are not deleted, carry no deck data yet and do not lie under the
    ''' "Mass Points" tree.
    ''' </summary>
    Sub New(doc As Rhino.RhinoDoc, Optional ShowHelp As Boolean = True)
        ' This call is required by the designer.
        InitializeComponent()
        _doc = doc
        _DeckData = New LWS_DeckLayerData
        _ShowHelp = ShowHelp
        For Each l As Layer In _doc.Layers
            If Not l.IsDeleted Then
                Dim d As LWS_DeckLayerData = LWS_DeckLayerData.GetDeckData(l)
                If d Is Nothing Then
                    If Not l.FullPath.StartsWith("Mass Points") Then
                        ComboBoxLayers.Items.Add(l)
                    End If
                End If
            End If
        Next
        ' The scan button is wired here with AddHandler, unlike the other buttons, which use
        ' Handles clauses.
        AddHandler ButtonScanLayer.Click, AddressOf ButtonScanLayer_Click
    End Sub
    ''' <summary>
    ''' Runs the new-deck constructor first, then replaces the working data with a Duplicate of the
    ''' selected layer's deck data.
    ''' </summary>
    Sub New(doc As Rhino.RhinoDoc, selectedDeck As Layer, Optional ShowHelp As Boolean = True)
        Me.New(doc, ShowHelp)
        _DeckLayer = selectedDeck
        _DeckData = LWS_DeckLayerData.GetDeckData(Decklayer).Duplicate
        ' Setting the text raises TextChanged, which writes the name back into the duplicate just
        ' assigned.
        TextBoxName.Text = _DeckData.DeckName
        ' The deck's own layer already has deck data, so it is not among the combo items; only its
        ' path is shown as text.
        ComboBoxLayers.Text = _DeckLayer.FullPath
        RefreshRoomList(_DeckData)
        LabelOrigin.Text = _DeckData.OriginPoint2D.ToString
        NumericUpDownHeightOH.Value = _DeckData.Height_OH
        ' OK moves the mass points by the new height minus this value. For example, a stored 3.0
        ' edited to 3.5 lifts every point of the deck by 0.5.
        _OriginalDeckDataHeight = _DeckData.Height_OH 'keeping this in order to retranslate mass points
    End Sub
#End Region
#Region "Deck Rooms List functions"
    ''' <summary>
    ''' The parameter shadows the field of the same name. Nothing entries in Rooms are skipped.
    ''' </summary>
    Private Sub RefreshRoomList(_DeckData As LWS_DeckLayerData)
        ListBoxDeckRooms.Items.Clear()
        For Each s As String In _DeckData.Rooms
            If s IsNot Nothing Then
                ListBoxDeckRooms.Items.Add(s)
            End If
        Next
    End Sub
    Private Sub ButtonScanLayer_Click(sender As Object, e As EventArgs)
        ' The texts of the text dots on the chosen deck layer are taken as room names.
        If _DeckLayer Is Nothing Then Exit Sub
        Dim RoomNames As New List(Of String)
        For Each o As RhinoObject In Doc.Objects.FindByLayer(_DeckLayer)
            Dim Dot As Rhino.Geometry.TextDot = TryCast(o.Geometry, Rhino.Geometry.TextDot)
            If Dot IsNot Nothing Then RoomNames.Add(Dot.Text)
        Next
        _DeckData.AddRooms(RoomNames.ToArray)
        RefreshRoomList(_DeckData)
    End Sub

#End Region
#Region "OK/Cancel"
    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        If _DeckLayer IsNot Nothing Then
            If _DeckData IsNot Nothing Then
                ' Two decks of one name would share one mass point sublayer; the edited deck is not its own duplicate.
                If Not LWS_DeckLayerData.IsValidDeckName(_DeckData.DeckName, LWS_DeckLayerData.GetDecks(Doc).FindAll(Function(l) l.Id <> _DeckLayer.Id)) Then
                    MsgBox("A deck named """ & _DeckData.DeckName & """ already exists.", MsgBoxStyle.Exclamation, "LWS_Error")
                    Exit Sub
                End If
                Try
                    Dim s As MsgBoxResult = MsgBox("These changes are going to be applied to the document. Continue?", MsgBoxStyle.OkCancel, "Applying Deck data")
                    ' Choosing Cancel here writes nothing, but the dialog still closes with
                    ' DialogResult OK.
                    If s = MsgBoxResult.Ok Then
                        _DeckData.WriteToLayer(_DeckLayer)
                        ' Runs only when an existing deck was opened for editing.
                        If Not Double.IsNaN(_OriginalDeckDataHeight) Then
                            Dim h As Double = _DeckData.Height_OH - _OriginalDeckDataHeight
                            ' Mass points are found by the deck's current name, which is the
                            ' edited name if it was changed.
                            Dim mps As List(Of RhinoObject) = MassPointData.GetExistingMassPoints(Doc, Nothing, _DeckData.DeckName)
                            For Each p As RhinoObject In mps
                                p.Geometry.Translate(0.0, 0.0, h)
                                ' CommitChanges pushes the translated geometry back into the
                                ' document object.
                                p.CommitChanges()
                            Next
                        End If
                        LWS_DeckLayerData.UpdateDisplayFromDeck(_DeckLayer, Doc)
                    End If
                    Me.DialogResult = DialogResult.OK
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "LWS_Error")
                    Me.DialogResult = DialogResult.Abort
                End Try
            End If
        Else
            Me.DialogResult = DialogResult.Abort
        End If
        ' Every path that reaches here closes the dialog, including after an error.
        Me.Close()
    End Sub
    Private Sub ComboBoxLayers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxLayers.SelectedIndexChanged
        Dim o As Layer = TryCast(ComboBoxLayers.Items.Item(ComboBoxLayers.SelectedIndex), Layer)
        ' This name flows through TextChanged into DeckName, which the visibility check below uses
        ' through MassPointLayerFullPath.
        TextBoxName.Text = o.Name
        _DeckLayer = o
        ' Makes the picked layer the document's current layer.
        Doc.Layers.SetCurrentLayerIndex(_DeckLayer.Index, True)
        'Display handling
        'Created deck layer and parent layer must be shown then every other layer must be hidden
        For Each l As Layer In Doc.Layers
            If _DeckLayer IsNot Nothing Then
                ' The deck layer and its parents are left as they are. Of all other layers, only
                ' the Mass Points root, this deck's mass point layer, Annotations and GLayer
                ' remain visible.
                If l.Id <> _DeckLayer.Id And Not Global.LightweightSurvey.SelteRen.RhinoFunctions.IsParentLayer(l, _DeckLayer) Then
                    'We skip the Deck Layer and also every other parent layer of the deck
                    If l.FullPath = "Mass Points" Or l.FullPath = DeckData.MassPointLayerFullPath Or l.FullPath = "Mass Points::Annotations" Or l.FullPath = "Mass Points::GLayer" Then
                        l.IsVisible = True
                    Else
                        l.IsVisible = False
                    End If
                End If
            End If
        Next
        LWS_Common.SetLwsTopViewAndZoomExtend(Doc)
    End Sub
    Private Sub ButtonPickOrigin_Click(sender As Object, e As EventArgs) Handles ButtonPickOrigin.Click
        ' Hides the dialog so the user can pick in a viewport. It is shown again whether or not
        ' the pick succeeds.
        Me.Visible = False
        'prompt Pick point
        Dim gp As Rhino.Geometry.Point3d = Nothing
        Dim gpR = Rhino.Input.RhinoGet.GetPoint("Pick the Deck's Origin", False, gp)
        If gpR = Rhino.Commands.Result.Success Then
            ' Drops Z and rounds to three decimals. For example, a pick at (12.34567, 4.0001, 2)
            ' is stored as (12.346, 4).
            _DeckData.OriginPoint2D = New Rhino.Geometry.Point2d(Math.Round(gp.X, 3), Math.Round(gp.Y, 3))
            LabelOrigin.Text = _DeckData.OriginPoint2D.ToString
        End If
        Me.Visible = True
    End Sub
    Private Sub NumericUpDownHeightOH_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDownHeightOH.ValueChanged
        ' The value is applied to the working data at once; the height difference is only applied
        ' to the mass points on OK.
        _DeckData.Height_OH = CDbl(NumericUpDownHeightOH.Value)
    End Sub
    Private Sub TextBoxName_TextChanged(sender As Object, e As EventArgs) Handles TextBoxName.TextChanged
        _DeckData.DeckName = TextBoxName.Text
    End Sub
    Private Sub ButtonAddRoom_Click(sender As Object, e As EventArgs) Handles ButtonAddRoom.Click
        Dim o As String = ""
        ' If the edit box is cancelled it returns False and no room is added.
        If Rhino.UI.Dialogs.ShowEditBox("New room", "Please enter the room name", "", False, o) Then
            _DeckData.AddRoom(o)
            RefreshRoomList(_DeckData)
        End If
    End Sub

    Private Sub ButtonRemoveRoom_Click(sender As Object, e As EventArgs) Handles ButtonRemoveRoom.Click
        If ListBoxDeckRooms.SelectedItem IsNot Nothing Then
            Dim s As String = CStr(ListBoxDeckRooms.SelectedItem)
            _DeckData.RemoveRoom(s)
            RefreshRoomList(_DeckData)
        End If
    End Sub
    ''' <summary>
    ''' The remove button is enabled only while a room is selected.
    ''' </summary>
    Private Sub ListBoxDeckRooms_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBoxDeckRooms.SelectedIndexChanged
        If ListBoxDeckRooms.SelectedItems.Count = 0 Then
            ButtonRemoveRoom.Enabled = False
        Else
            ButtonRemoveRoom.Enabled = True
        End If
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        ' Closes without writing anything to the layer.
        Me.Close()
    End Sub

    Private Sub LWS_AddDeckForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        If ShowHelp Then
            ' Opens a help panel anchored to this form's top-right corner with the deck-definition
            ' help image.
            HelpForm = New RoundedNoFocusForm(My.Resources.Lws_HelpCreateDeckDefinition, Me, RoundedNoFocusForm.CornerLocation.TopRight, 50, 30, 12, "Howto - create a Deck", "These values will be saved in the layer's data.", 30, True, Color.SteelBlue)
        End If
    End Sub

    Private Sub LWS_AddDeckForm_close(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Closes either the help panel or the placeholder form created with the field.
        HelpForm.Close()
    End Sub

#End Region
End Class
