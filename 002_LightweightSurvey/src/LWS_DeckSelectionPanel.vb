' Fills a flow layout panel with one button per deck of the document and uses those buttons to
' switch decks. RefreshDisplay rebuilds the buttons and runs whenever Doc is set, showing the
' current deck in green. RefreshDisplayColor only recolours existing buttons and is called by
' UpdateDisplayFromDeck after the current layer changes. A click looks up the deck layer by the
' button's text and passes it to UpdateDisplayFromDeck.
Imports System.Drawing
Imports Rhino
Imports Rhino.DocObjects

<System.Runtime.InteropServices.Guid("BC870882-2733-46ca-820F-9FF7D697C9BA")>
Public Class LWS_DeckSelectionPanel
    ''' <summary>
    ''' This matches the Guid in the class attribute, and Panels.GetPanel uses it to find the panel.
    ''' </summary>
    Public Shared ReadOnly Property ID() As System.Guid
        Get
            Return New System.Guid("BC870882-2733-46ca-820F-9FF7D697C9BA")
        End Get
    End Property

    Dim _Doc As RhinoDoc
    Public Property Doc As RhinoDoc
        Set(value As RhinoDoc)
            _Doc = value
            RefreshDisplay()
        End Set
        Get
            ' Falls back to the active document when no document was assigned.
            If _Doc Is Nothing Then _Doc = RhinoDoc.ActiveDoc
            Return _Doc
        End Get
    End Property

    Sub RefreshDisplay()
        ' Disposing a control also removes it from its parent's collection, so the loop runs over
        ' a copied list.
        For Each OldButton As Control In FLP_DecksButtons.Controls.Cast(Of Control).ToList()
            OldButton.Dispose()
        Next
        FLP_DecksButtons.Controls.Clear()
        Dim AllDecks As List(Of Layer) = LWS_DeckLayerData.GetDecks(Doc)
        For Each DeckLayer As Layer In AllDecks
            Dim DeckData = LWS_DeckLayerData.GetDeckData(DeckLayer)
            Dim DeckButton As New Button With {
                .Text = DeckData.DeckName,
                .Height = 40,
                .Width = 150,
                .AutoSize = True,
                .AutoSizeMode = AutoSizeMode.GrowOnly,
                .BackColor = Drawing.Color.LightBlue
            }
            If LWS_DeckLayerData.GetCurrentDeckLayerData(Doc).DeckName = DeckData.DeckName Then DeckButton.BackColor = Color.LightGreen
            FLP_DecksButtons.Controls.Add(DeckButton)
            AddHandler DeckButton.Click, AddressOf AnyButton_Click
        Next
    End Sub
    Sub RefreshDisplayColor()
        For Each bouton As Control In FLP_DecksButtons.Controls
            Dim _Btn As Button = TryCast(bouton, Button)
            ' Stops at the first control that is not a button.
            If _Btn Is Nothing Then Exit Sub
            If LWS_DeckLayerData.GetCurrentDeckLayerData(Doc).DeckName = _Btn.Text Then
                _Btn.BackColor = Color.LightGreen
            Else
                _Btn.BackColor = Color.LightBlue
            End If
        Next
    End Sub
    Private Sub AnyButton_Click(sender As Object, e As EventArgs)
        Dim senderButton As Button = TryCast(sender, Button)
        ' The button text is the only link back to the layer, so this relies on deck names being
        ' unique.
        LWS_DeckLayerData.UpdateDisplayFromDeck(LWS_DeckLayerData.GetLayerFromDeckName(Doc, senderButton.Text), Doc)
    End Sub

End Class
