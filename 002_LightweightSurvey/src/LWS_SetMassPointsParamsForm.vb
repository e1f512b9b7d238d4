' A Windows Forms dialog for creating or editing one mass point: its name, room, mass per unit,
' quantity, height offset, type and pictures. Each field has a working textbox and a
' FlowLayoutPanel of quick-value buttons. RefreshLists rebuilds a panel whenever its textbox
' changes, and clicking a button writes its text back into the textbox. Values stay in the
' controls until OK. At that point ButtonOk_Click copies them into _EditedMassPointData and
' _EditedMassPointZLocation, stores the last room and type in plug-in settings, and writes
' captured photos to disk. Delete also closes with DialogResult.OK, so callers must check
' MarkedForRemoval before applying the edited data.
Imports System.IO
Imports BriveRo

Public Class LWS_SetMassPointsParamsForm
    ''' <summary>
    ''' Type currently chosen in the type panel; set from settings or from the edited data, changed
    ''' by type buttons, and copied into the data on OK.
    ''' </summary>
    Private _SelectedMPtype As LWS_TypeList.MasspointType
    Private Doc As Rhino.RhinoDoc 'store the current active doc
    ''' <summary>
    ''' Looks the plug-in up by its fixed id on every access instead of caching it; it supplies the
    ''' persistent settings and the DocExistingValues used for suggestions and default names.
    ''' </summary>
    Private ReadOnly Property LWS_Plugin As Global.LightweightSurvey.LightweightSurvey.LightweightSurveyPlugIn
        Get
            Return Rhino.PlugIns.PlugIn.Find(New Guid("d754b94b-d5b3-42dc-9a0a-de67bb76911d"))
        End Get
    End Property

    Private Const WS_EX_NOACTIVATE As Integer = &H8000000
    Private Const WS_EX_TOPMOST As Integer = &H8
    Private Const WS_CHILD As Integer = &H40000000
    Private Const WS_BORDER As Integer = &H800000
    Private Const WS_DLGFRAME As Integer = &H400000
    Private Const WS_CAPTION As Integer = &HC00000
    Private Const WS_SYSMENU As Integer = &H80000
    Private Const WS_MAXIMIZEBOX As Integer = &H10000
    Private Const WS_MINIMIZEBOX As Integer = &H20000
    Private Const WS_THICKFRAME As Integer = &H40000
    Private Const WS_SIZEBOX As Integer = &H40000

#Region "OverRidde, GetSet and Constructors"
    ''' <summary>
    ''' Adds the topmost extended style when the window handle is created, so the dialog stays above
    ''' ordinary windows while the user works in the model.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ExStyle = cp.ExStyle Or WS_EX_TOPMOST
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' Receives the field values only in ButtonOk_Click; callers should read it only after the
    ''' dialog has closed with OK.
    ''' </summary>
    Private _EditedMassPointData As New MassPointData
    Public ReadOnly Property EditedMassPointData As MassPointData
        Get
            Return _EditedMassPointData
        End Get
    End Property

    ''' <summary>
    ''' Absolute Z of the point, rebuilt on OK as offset plus the deck's Height_OH.
    ''' </summary>
    Private _EditedMassPointZLocation As Double = 0
    ''' <summary>
    ''' Picture names or paths shown as file previews; imported files are appended here, and on OK
    ''' the list is assigned to the data's PictureNames.
    ''' </summary>
    Private _PicturePathsList As New List(Of String)
    ''' <summary>
    ''' Set only by the delete button after confirmation.
    ''' </summary>
    Private _MarkedForRemoval As Boolean = False
    Public ReadOnly Property MarkedForRemoval As Boolean
        Get
            Return _MarkedForRemoval
        End Get
    End Property

    Public ReadOnly Property EditedMassPointZLocation As Double
        Get
            Return _EditedMassPointZLocation
        End Get
    End Property

    ''' <summary>
    ''' Photos captured by the camera and held in memory; their preview controls carry their index
    ''' here as Tag, and SaveNewImages writes them to disk and clears the list.
    ''' </summary>
    Private _NewPictures As New List(Of Image)

    ''' <summary>
    ''' Constructor for a new mass point; the edit constructor also chains through it, so every
    ''' default set here may be overwritten there.
    ''' </summary>
    Sub New(document As Rhino.RhinoDoc, StartInCameraMode As Boolean, KeyboardIsHidden As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _EditedMassPointData = New MassPointData()
        _EditedMassPointData.PictureNames.Clear()
        Doc = document
        Me.KeyBoardHidden = KeyboardIsHidden
        ' Nothing exists yet to delete, so removal is only possible in edit mode.
        ButtonDeleteMassPoint.Enabled = False

        'load default names from settings
        Dim PreviousMPTypeName = LWS_Plugin.Settings.GetString("LWS_AMP_PreviousMPTypeName", "")
        _SelectedMPtype = LWS_TypeList.ReadMPTypes.GetByName(PreviousMPTypeName)
        ' An empty Name from GetByName is treated as a miss, and the first type is used instead;
        ' this requires the type list to hold at least one item.
        If _SelectedMPtype.Name = "" Then
            _SelectedMPtype = LWS_TypeList.ReadMPTypes.Items(0)
        End If
        Dim PreviousRoomName = LWS_Plugin.Settings.GetString("LWS_AMP_PreviousRoomName", "")
        ' The remembered room is restored only if the current deck still lists it; otherwise the
        ' room box stays empty.
        For Each R In LWS_DeckLayerData.GetCurrentDeckLayerData(Doc).Rooms
            If R = PreviousRoomName Then
                TextboxWK_Room.Text = R
                Exit For
            End If
        Next

        ' Acted on in the Load handler, once the form exists, to open the camera straight away.
        _TakeOnePictureTheFirstTimeAndLeaveCamera = StartInCameraMode
    End Sub

    ''' <summary>
    ''' Constructor for editing an existing mass point whose data and location are shown in the
    ''' fields.
    ''' </summary>
    Sub New(LWSData As MassPointData, MpLocation As Rhino.Geometry.Point3d, document As Rhino.RhinoDoc, KeyboardIsHidden As Boolean)
        MyClass.New(document, False, KeyboardIsHidden)

        'save edited object's location and LWSData
        _EditedMassPointData = LWSData.Duplicate()
        _EditedMassPointZLocation = MpLocation.Z

        ButtonDeleteMassPoint.Enabled = True

        'Set default values using LWSData
        TextboxWK_Name.Text = LWSData.Name
        ' The box shows mass per unit: a total of 120 with Qty 4 shows 30, and OK stores
        ' LocalMassValue 30 with Qty 4.
        MassValue = LWSData.GetMass(False) / LWSData.Qty
        ' Offset is relative to the current deck: Z 12.5 with Height_OH 10 shows 2.5, and OK turns
        ' 2.5 back into 12.5.
        OffsetValue = MpLocation.Z - LWS_DeckLayerData.GetCurrentDeckLayerData(Doc).Height_OH
        QtyValue = LWSData.Qty
        TextboxWK_Room.Text = LWSData.RoomName

        ' Overrides the type remembered from settings that the chained constructor loaded.
        _SelectedMPtype = LWSData.MPType

        'load existing images to the list
        _PicturePathsList = _EditedMassPointData.GetPicturePaths(Doc)

    End Sub

#End Region

    ''' <summary>
    ''' Unparsable text reads as 0. The setter converts the Double to text implicitly, and the
    ''' resulting TextChanged rebuilds the offset panel.
    ''' </summary>
    Public Property OffsetValue As Double
        Get
            Dim ReturnValue As Double = 0.0
            If Double.TryParse(TextboxWK_Offset.Text, ReturnValue) Then
                Return ReturnValue
            Else
                Return 0.0
            End If
        End Get
        Set(value As Double)
            TextboxWK_Offset.Text = value
        End Set
    End Property
    ''' <summary>
    ''' Same parsing and fallback to 0 as OffsetValue, for the per-unit mass box.
    ''' </summary>
    Public Property MassValue As Double
        Get
            Dim ReturnValue As Double = 0.0
            If Double.TryParse(TextboxWK_Mass.Text, ReturnValue) Then
                Return ReturnValue
            Else
                Return 0.0
            End If
        End Get
        Set(value As Double)
            TextboxWK_Mass.Text = value
        End Set
    End Property
    ''' <summary>
    ''' Kept as a Double, so fractional quantities typed by hand pass through to the data unchanged.
    ''' </summary>
    Public Property QtyValue As Double
        Get
            Dim ReturnValue As Double = 0.0
            If Double.TryParse(TextboxWK_Qty.Text, ReturnValue) Then
                Return ReturnValue
            Else
                Return 0.0
            End If
        End Get
        Set(value As Double)
            TextboxWK_Qty.Text = value
        End Set
    End Property

    ''' <summary>
    ''' When true, the camera opens on load and closes after the first photo; clicking the camera
    ''' icon clears it so several photos can be taken.
    ''' </summary>
    Dim _TakeOnePictureTheFirstTimeAndLeaveCamera As Boolean
    Public ReadOnly Property TakeOnePictureTheFirstTimeAndLeaveCamera() As Boolean
        Get
            Return _TakeOnePictureTheFirstTimeAndLeaveCamera
        End Get
    End Property
    ''' <summary>
    ''' Hiding the keyboard means collapsing the second panel of the keyboard split container.
    ''' </summary>
    Public Property KeyBoardHidden As Boolean
        Get
            Return SplitContainerKeyBoard.Panel2Collapsed
        End Get
        Set(value As Boolean)
            SplitContainerKeyBoard.Panel2Collapsed = value
        End Set
    End Property

    ''' <summary>
    ''' Builds every quick-value panel once, then updates the offset label with the model's unit
    ''' system.
    ''' </summary>
    Private Sub LWS_GetMassPointsParamsForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        RefreshLists(New List(Of FlowLayoutPanel)({FLP_Name, FLP_Mass, FLP_MPType, FLP_Offset, FLP_Qty, FLP_Room, FLP_Pictures}))

        'update units on the offset label
        LabelOffset.Text = "Offset (" & Doc.ModelUnitSystem.ToString & ")"

        'launch camera
        Application.DoEvents()
        ' DoEvents before this lets the form finish painting before the camera control is created.
        If TakeOnePictureTheFirstTimeAndLeaveCamera Then
            SwitchWebcamEnabledMode()
        End If
    End Sub

    ''' <summary>
    ''' Array overload used by the TextChanged handlers; it forwards to the list version.
    ''' </summary>
    Private Sub RefreshLists(ByVal ContainersToRefresh() As FlowLayoutPanel)
        Dim Containers = New List(Of FlowLayoutPanel)
        Containers.AddRange(ContainersToRefresh)
        RefreshLists(Containers)
    End Sub


    ''' <summary>
    ''' Rebuilds only the panels passed in. Buttons from stored quick values get primary (blue)
    ''' styling, and buttons found only among the document's existing values get secondary (red)
    ''' styling.
    ''' </summary>
    Private Sub RefreshLists(ByVal ContainersToRefresh As List(Of FlowLayoutPanel))

        'refresh all lists
        '---pictures----
        '---name---
        '   - the purpose of this code is to auto select the button that correspond to the actual text (independantly of case)
        '   - if a value is typed into textbox WK use the value typed, else use DocExistingValues.NextDefaultName
        '   - add buttons for "contains -primary"
        '   - add buttons for "contains -secondary"
        '   - add buttons for the non contains (red)
        '---roomname
        '---offset
        '---mass
        '---qty


        'check which containers need refreshing and refresh them
        Dim Settings = LWS_QuickValues.ReadMPQuickValues("LWS_GetMassPointsParamsForm.RefreshLists()")
        ' The merged set drives which buttons appear; the unmerged Settings only decides their
        ' colour.
        Dim MergedSettings = LWS_QuickValues.Merge(Settings, LWS_Plugin.DocExistingValues)

        '---pictures----
        If ContainersToRefresh.Contains(FLP_Pictures) Then
            ' The previews of picture files are disposed with their images; captured pictures stay in _NewPictures.
            For Each OldPreview As Control In FLP_Pictures.Controls.Cast(Of Control).ToList()
                ' Image.FromFile keeps its file locked until the image is disposed, so file
                ' previews release their images here. The loop runs over a ToList snapshot because
                ' disposing a control removes it from FLP_Pictures.Controls.
                If TypeOf OldPreview.Tag Is String Then OldPreview.BackgroundImage?.Dispose()
                OldPreview.Dispose()
            Next
            FLP_Pictures.Controls.Clear()
            Dim InfoLabel As New Label
            InfoLabel.Width = FLP_Pictures.Width - 25
            InfoLabel.Text = "(i) Double clic to remove a picture."
            InfoLabel.Font = New Font(DefaultFont, FontStyle.Bold Or FontStyle.Italic)
            FLP_Pictures.Controls.Add(InfoLabel)
            ' Captured pictures come first, each tagged with its index in _NewPictures so
            ' Picture_DoubleClick can remove the right one.
            For I = 0 To _NewPictures.Count - 1
                Dim PicturePreview As New PictureBox
                PicturePreview.BackgroundImage = _NewPictures.Item(I)
                PicturePreview.Width = FLP_Pictures.Width - 25
                ' Keeps the aspect ratio: a 640x480 image in a 425-wide panel gets width 400 and
                ' height 300.
                PicturePreview.Height = PicturePreview.BackgroundImage.Size.Height / PicturePreview.BackgroundImage.Size.Width * PicturePreview.Width
                PicturePreview.BackgroundImageLayout = ImageLayout.Zoom
                PicturePreview.Tag = I
                AddHandler PicturePreview.DoubleClick, AddressOf Picture_DoubleClick
                FLP_Pictures.Controls.Add(PicturePreview)
            Next
            ' The outer Try catches any failure outside a single file and replaces all previews
            ' with a message; the path list itself is untouched.
            Try
                For Each PicturePath In _PicturePathsList
                    ' A file that cannot be loaded appears as a read-only textbox holding its
                    ' path, which can still be double-clicked to remove it.
                    Try
                        Dim PicturePreview As New PictureBox
                        PicturePreview.BackgroundImage = Image.FromFile(PicturePath)
                        PicturePreview.Width = FLP_Pictures.Width - 25
                        PicturePreview.Height = PicturePreview.BackgroundImage.Size.Height / PicturePreview.BackgroundImage.Size.Width * PicturePreview.Width
                        PicturePreview.BackgroundImageLayout = ImageLayout.Zoom
                        PicturePreview.Tag = PicturePath
                        AddHandler PicturePreview.DoubleClick, AddressOf Picture_DoubleClick
                        FLP_Pictures.Controls.Add(PicturePreview)
                    Catch ex As Exception
                        Dim NoPreview As New TextBox
                        NoPreview.ReadOnly = True
                        NoPreview.Text = PicturePath
                        NoPreview.Width = FLP_Pictures.Width - 25
                        NoPreview.BackgroundImageLayout = ImageLayout.Zoom
                        NoPreview.Tag = PicturePath
                        AddHandler NoPreview.DoubleClick, AddressOf Picture_DoubleClick
                        FLP_Pictures.Controls.Add(NoPreview)
                    End Try
                Next
            Catch ex As Exception
                FLP_Pictures.Controls.Clear()
                Dim errbox As New TextBox
                errbox.Multiline = True
                errbox.ReadOnly = True
                errbox.Text = "ERROR: LWS failed to display pictures." & vbCrLf & "They will still be saved to the massPoint"
                FLP_Pictures.Controls.Add(errbox)
            End Try
            FLP_Pictures.Refresh()
        End If

        '---name----
        If ContainersToRefresh.Contains(FLP_Name) Then
            ' Name panel order: one selected button, then suggestions whose start matches the
            ' typed text, then every other suggestion. The exact match starts with itself, so the
            ' later loops skip it. For example, typing "pu" with names Pump, Pump2 and Fan gives
            ' selected "pu", then highlighted Pump and Pump2, then plain Fan.
            Dim ExactTextFoundAndAdded As Boolean = False

            FLP_Name.Controls.Clear()

            'add the button that correspond to the actual word
            For Each QN In MergedSettings.QuickNames
                ' Comparison ignores case, and text made only of spaces never counts as a match.
                If Not TextboxWK_Name.Text.Replace(" ", "") = "" _
                AndAlso TextboxWK_Name.Text.ToLower = QN.ToLower Then
                    FLP_Name.Controls.Add(CustomButton(QN, CustomButtonType.Selected))
                    ExactTextFoundAndAdded = True
                    Exit For
                End If
            Next
            If Not ExactTextFoundAndAdded Then
                If TextboxWK_Name.Text.Replace(" ", "") = "" Then
                    ' Blank text shows the default name that OK would assign.
                    FLP_Name.Controls.Add(CustomButton(LWS_Plugin.DocExistingValues.NextDefaultName, CustomButtonType.Selected))
                Else
                    FLP_Name.Controls.Add(CustomButton(TextboxWK_Name.Text, CustomButtonType.Selected))
                End If
            End If

            'Contains-primary
            For Each QN In MergedSettings.QuickNames 'filter name starting the same as Textbox
                If Not TextboxWK_Name.Text = "" _
                AndAlso QN.ToLower.StartsWith(TextboxWK_Name.Text.ToLower) _
                AndAlso TextboxWK_Name.Text.ToLower <> QN.ToLower Then 'make sure it is not exact match and list not empty


                    ' Same primary or secondary split as the later loops: membership in the stored
                    ' quick names picks the colour.
                    If Settings.QuickNames.Contains(QN) Then
                        FLP_Name.Controls.Add(CustomButton(QN, CustomButtonType.HighlightedPrimary))
                    Else
                        FLP_Name.Controls.Add(CustomButton(QN, CustomButtonType.HighlightedSecondary))
                    End If

                End If
            Next

            'non contain
            For Each QN In MergedSettings.QuickNames 'add the non contains
                If TextboxWK_Name.Text = "" OrElse Not QN.ToLower.StartsWith(TextboxWK_Name.Text.ToLower) Then
                    If Settings.QuickNames.Contains(QN) Then
                        FLP_Name.Controls.Add(CustomButton(QN, CustomButtonType.UnselectedPrimary))
                    Else
                        FLP_Name.Controls.Add(CustomButton(QN, CustomButtonType.UnselectedSecondary))
                    End If
                End If
            Next

        End If


        '---roomname----
        If ContainersToRefresh.Contains(FLP_Room) Then
            ' Same three-part layout as names, except null or blank room entries are skipped and
            ' every prefix match uses secondary styling.
            Dim ExactTextFoundAndAdded As Boolean = False
            Dim Rooms As List(Of String) = LWS_DeckLayerData.GetCurrentDeckLayerData(Doc).Rooms
            FLP_Room.Controls.Clear()

            'add the button that correspond to the actual word
            For Each R In Rooms
                If R IsNot Nothing _
                AndAlso Not R.Replace(" ", "") = "" _
                AndAlso Not TextboxWK_Room.Text.Replace(" ", "") = "" _
                AndAlso TextboxWK_Room.Text.ToLower = R.ToLower Then
                    FLP_Room.Controls.Add(CustomButton(R, CustomButtonType.Selected))
                    ExactTextFoundAndAdded = True
                    Exit For
                End If
            Next
            If Not ExactTextFoundAndAdded Then
                If TextboxWK_Room.Text.Replace(" ", "") = "" Then
                    ' A placeholder label shown while no room is typed.
                    FLP_Room.Controls.Add(CustomButton("No room selected", CustomButtonType.Selected))
                Else
                    FLP_Room.Controls.Add(CustomButton(TextboxWK_Room.Text, CustomButtonType.Selected))
                End If
            End If

            'Contains-primary
            For Each R In Rooms 'filter name starting the same as Textbox
                If R IsNot Nothing AndAlso Not R.Replace(" ", "") = "" _
                AndAlso Not TextboxWK_Room.Text.Replace(" ", "") = "" _
                AndAlso R.ToLower.StartsWith(TextboxWK_Room.Text.ToLower) _
                AndAlso TextboxWK_Room.Text.ToLower <> R.ToLower Then 'make sure it is not exact match and list not empty
                    FLP_Room.Controls.Add(CustomButton(R, CustomButtonType.HighlightedSecondary))
                End If
            Next
            'non contain
            For Each R In Rooms 'add the non contains
                If R IsNot Nothing AndAlso Not R.Replace(" ", "") = "" Then
                    If TextboxWK_Room.Text.Replace(" ", "") = "" OrElse Not R.ToLower.StartsWith(TextboxWK_Room.Text.ToLower) Then
                        FLP_Room.Controls.Add(CustomButton(R, CustomButtonType.UnselectedSecondary))
                    End If
                End If
            Next

        End If

        '----offset----
        If ContainersToRefresh.Contains(FLP_Offset) Then

            ' The selected button shows the parsed offset, so unparsable text shows 0.
            FLP_Offset.Controls.Clear()

            'add actual offset
            FLP_Offset.Controls.Add(CustomButton(OffsetValue, CustomButtonType.Selected))

            'Unselected- find all that aren't as it may have been recently edited
            For Each d In MergedSettings.QuickOffsets
                ' If the current value is not a quick offset, every quick offset is listed;
                ' otherwise all but the equal one. With 2.5 typed and quick offsets 0, 2.5 and 5,
                ' the result is selected 2.5, then 0 and 5.
                If Not MergedSettings.QuickOffsets.Contains(OffsetValue) OrElse Not d = OffsetValue Then
                    If Settings.QuickOffsets.Contains(d) Then
                        FLP_Offset.Controls.Add(CustomButton(d, CustomButtonType.UnselectedPrimary))
                    Else
                        FLP_Offset.Controls.Add(CustomButton(d, CustomButtonType.UnselectedSecondary))
                    End If
                End If
            Next

        End If

        '----mass----
        If ContainersToRefresh.Contains(FLP_Mass) Then

            FLP_Mass.Controls.Clear()


            'add actual mass
            FLP_Mass.Controls.Add(CustomButton(MassValue, CustomButtonType.Selected))

            'Unselected
            For Each d In MergedSettings.QuickMasses
                ' Same exclusion rule as offsets, applied to masses.
                If Not MergedSettings.QuickMasses.Contains(MassValue) OrElse Not d = MassValue Then
                    If Settings.QuickMasses.Contains(d) Then
                        FLP_Mass.Controls.Add(CustomButton(d, CustomButtonType.UnselectedPrimary))
                    Else
                        FLP_Mass.Controls.Add(CustomButton(d, CustomButtonType.UnselectedSecondary))
                    End If
                End If
            Next

        End If

        '----qty----
        If ContainersToRefresh.Contains(FLP_Qty) Then

            FLP_Qty.Controls.Clear()

            'add actual qty
            FLP_Qty.Controls.Add(CustomButton(QtyValue, CustomButtonType.Selected))

            'exclude qty already selected
            For Each d In MergedSettings.QuickQty
                ' The membership test rounds with CInt, but the per-item test compares the raw
                ' value. With 2.5 typed and quick quantities 1, 2 and 3, CInt gives 2, which is
                ' present, but no item equals 2.5, so all three are listed.
                If Not MergedSettings.QuickQty.Contains(CInt(QtyValue)) OrElse Not d = QtyValue Then
                    If Settings.QuickQty.Contains(d) Then
                        FLP_Qty.Controls.Add(CustomButton(d, CustomButtonType.UnselectedPrimary))
                    Else
                        FLP_Qty.Controls.Add(CustomButton(d, CustomButtonType.UnselectedSecondary))
                    End If
                End If
            Next

        End If


        '----MPTypes
        If ContainersToRefresh.Contains(FLP_MPType) Then
            ' Types are matched by Name. If the selected type's name is not in the list, no
            ' selected button is drawn.
            FLP_MPType.Controls.Clear()
            Dim MPTypes = LWS_TypeList.ReadMPTypes

            'add selected button
            For Each MPT In MPTypes.Items
                If _SelectedMPtype.Name = MPT.Name Then
                    FLP_MPType.Controls.Add(CustomButton(MPT.Name, CustomButtonType.Selected))
                    Exit For
                End If
            Next

            'exclude selected button
            For Each MPT In MPTypes.Items
                If Not _SelectedMPtype.Name = MPT.Name Then
                    FLP_MPType.Controls.Add(CustomButton(MPT.Name, CustomButtonType.Standard))
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Selected is green with a thick border; Primary is blue; Secondary is pink; Highlighted adds
    ''' a thin dark border; Standard uses the system look.
    ''' </summary>
    Private Enum CustomButtonType
        Selected
        UnselectedPrimary
        HighlightedPrimary
        UnselectedSecondary
        HighlightedSecondary
        Standard
    End Enum

    ''' <summary>
    ''' Numbers passed here are converted to text implicitly. AutoSize fits the text within a 34x34
    ''' minimum, and SelectButton turns AutoSize off so the selected button keeps its 150x34 size.
    ''' </summary>
    Private Function CustomButton(ByVal Text As String, ByVal HighLight As CustomButtonType) As Button
        Dim LBT As New Button

        With LBT
            .Text = Text
            .Width = 150
            .Height = 34
            .MinimumSize = New Drawing.Size(34, 34)
            .AutoSize = True
            .AutoSizeMode = AutoSizeMode.GrowAndShrink
            .TabStop = False 'do not let tab stop to try to make sure the function enter doesn't click ok before processing newlist etc...
        End With

        Select Case HighLight
            Case CustomButtonType.Selected
                SelectButton(LBT)
            Case CustomButtonType.HighlightedPrimary
                HighlightPrimaryButton(LBT)
            Case CustomButtonType.UnselectedPrimary
                DefaultPrimaryButton(LBT)
            Case CustomButtonType.HighlightedSecondary
                HighlightSecondaryButton(LBT)
            Case CustomButtonType.UnselectedSecondary
                DefaultSecondaryButton(LBT)
            Case Else
                DefaultButton(LBT)
        End Select

        ' Every quick-value button shares one handler, which finds the field by the panel that
        ' contains the button.
        AddHandler LBT.Click, AddressOf AnyOptListButton_Click

        Return LBT
    End Function


    ''' <summary>
    ''' Disabling AutoSize here fixes the selected button at the size set in CustomButton.
    ''' </summary>
    Private Sub SelectButton(ByRef BT As Button)
        BT.AutoSize = False
        BT.BackColor = Color.LightGreen
        BT.FlatStyle = FlatStyle.Flat
        BT.FlatAppearance.BorderColor = Color.DarkGreen
        BT.FlatAppearance.BorderSize = 3
    End Sub

    Private Sub HighlightPrimaryButton(ByRef BT As Button)
        BT.BackColor = Color.LightBlue
        BT.FlatStyle = FlatStyle.Flat
        BT.FlatAppearance.BorderColor = Color.DarkBlue
        BT.FlatAppearance.BorderSize = 1
    End Sub

    Private Sub HighlightSecondaryButton(ByRef BT As Button)
        BT.BackColor = Color.FromArgb(255, 206, 206)
        BT.FlatStyle = FlatStyle.Flat
        BT.FlatAppearance.BorderColor = Color.DarkRed
        BT.FlatAppearance.BorderSize = 1
    End Sub

    Private Sub DefaultPrimaryButton(ByRef BT As Button)
        BT.BackColor = Color.LightBlue
        BT.FlatStyle = FlatStyle.Flat
        BT.FlatAppearance.BorderSize = 0
    End Sub

    Private Sub DefaultSecondaryButton(ByRef BT As Button)
        BT.BackColor = Color.FromArgb(255, 206, 206)
        BT.FlatStyle = FlatStyle.Flat
        BT.FlatAppearance.BorderSize = 0
    End Sub

    Private Sub DefaultButton(ByRef BT As Button)
        BT.BackColor = SystemColors.Control
        BT.FlatStyle = FlatStyle.Standard
        BT.UseVisualStyleBackColor = True
    End Sub

    ''' <summary>
    ''' Writing a textbox raises its TextChanged, which rebuilds that panel so the clicked value
    ''' becomes the selected button. The type panel has no textbox, so it is refreshed explicitly.
    ''' </summary>
    Private Sub AnyOptListButton_Click(sender As Object, e As EventArgs)
        Dim clickedBT As Button = TryCast(sender, Button)
        If FLP_Name.Contains(clickedBT) Then
            TextboxWK_Name.Text = clickedBT.Text
        End If

        If FLP_Room.Contains(clickedBT) Then
            TextboxWK_Room.Text = clickedBT.Text
        End If

        If FLP_Mass.Contains(clickedBT) Then
            ' The button text was produced from a Double, so it converts back the same way under
            ' the same culture.
            MassValue = clickedBT.Text
        End If

        If FLP_Offset.Contains(clickedBT) Then
            OffsetValue = clickedBT.Text
        End If

        If FLP_Qty.Contains(clickedBT) Then
            ' Quantity buttons hold whole numbers, so CInt gives back the shown value.
            QtyValue = CInt(clickedBT.Text)
        End If

        If FLP_MPType.Contains(clickedBT) Then
            Dim MPTypes = LWS_TypeList.ReadMPTypes
            ' Reads the type list again and looks the type up by its button text.
            _SelectedMPtype = MPTypes.GetByName(clickedBT.Text)
            RefreshLists(New List(Of FlowLayoutPanel)({FLP_MPType}))
        End If
    End Sub



    ''' <summary>
    ''' Copies the dialog state into the data in one place, so Cancel leaves _EditedMassPointData
    ''' and the Z location untouched.
    ''' </summary>
    Private Sub ButtonOk_Click(sender As Object, e As EventArgs) Handles ButtonOk.Click
        'Set Values: Name, Rooms, Qty, MpType,
        'Calculate and store mass
        'Calculate store and apply offset
        'return LWSdata

        'apply name
        If Not TextboxWK_Name.Text.Replace(" ", "") = "" Then 'do not accept empty names
            _EditedMassPointData.Name = TextboxWK_Name.Text
        Else
            ' Blank or space-only names fall back to the next default name.
            _EditedMassPointData.Name = LWS_Plugin.DocExistingValues.NextDefaultName
        End If

        'apply room
        _EditedMassPointData.RoomName = TextboxWK_Room.Text
        ' The typed room joins the deck's room list, and the settings entry below pre-fills it for
        ' the next new mass point.
        LWS_DeckLayerData.GetCurrentDeckLayerData(Doc).AddRoom(TextboxWK_Room.Text) 'add room to list of rooms
        LWS_Plugin.Settings.SetString("LWS_AMP_PreviousRoomName", TextboxWK_Room.Text) 'permanently remember the new name after closing form

        'Calculate store and apply Mass
        _EditedMassPointData.LocalMassValue = MassValue

        'calculate store and apply offset
        _EditedMassPointZLocation = OffsetValue + LWS_DeckLayerData.GetCurrentDeckLayerData(Doc).Height_OH 'reconstruc ZpositionPoint from offset

        'apply qty
        _EditedMassPointData.Qty = QtyValue

        'apply MPtype
        _EditedMassPointData.MPType = _SelectedMPtype
        ' Read back by the new-point constructor as the default type.
        LWS_Plugin.Settings.SetString("LWS_AMP_PreviousMPTypeName", _SelectedMPtype.Name) 'permanently remember the new name after closing form

        _EditedMassPointData.DeckName = LWS_DeckLayerData.GetCurrentDeckLayerData(Doc).DeckName


        ' Existing names are assigned before SaveNewImages, so new photo file names are appended
        ' after them.
        _EditedMassPointData.PictureNames = _PicturePathsList
        SaveNewImages()

        'close
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes captured photos into the model's picture folder. If the folder path is null or empty,
    ''' nothing is saved and _NewPictures keeps its images.
    ''' </summary>
    Private Sub SaveNewImages()
        Dim PictureDirectory As String = MassPointData.GetModelPictureDirectory(Doc)
        If Not String.IsNullOrEmpty(PictureDirectory) Then
            If Not Directory.Exists(PictureDirectory) Then
                'create folder structure
                Directory.CreateDirectory(PictureDirectory)
            End If
            For Each Pict In _NewPictures
                ' The counter restarts for each photo and skips names already on disk, including
                ' files saved earlier in this loop. If _00 and _01 exist, the next photo becomes
                ' _02; past FF the suffix grows to three hex digits.
                Dim FileNbr As Integer = 0
                Dim FileName As String = EditedMassPointData.ToString & "_" & FileNbr.ToString("X2") & ".jpg"
                Dim FullFileName As String = Path.Combine(PictureDirectory, FileName)
                While IO.File.Exists(FullFileName)
                    FileNbr += 1
                    FileName = EditedMassPointData.ToString & "_" & FileNbr.ToString("X2") & ".jpg"
                    FullFileName = Path.Combine(PictureDirectory, FileName)
                End While
                Try
                    Pict.Save(FullFileName, System.Drawing.Imaging.ImageFormat.Jpeg)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Question Or MsgBoxStyle.MsgBoxSetForeground Or MsgBoxStyle.Critical, "Lightweight survey")
                    ' A picture that could not be saved is not listed.
                    Continue For
                End Try
                ' Only the bare file name is recorded, not the full path.
                _EditedMassPointData.PictureNames.Add(FileName)
            Next
            _NewPictures.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Leaves all data fields as they were when the dialog opened.
    ''' </summary>
    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns OK with the removal flag set, so the caller must test MarkedForRemoval before
    ''' applying any edits.
    ''' </summary>
    Private Sub ButtonDeleteMassPoint_Click(sender As Object, e As EventArgs) Handles ButtonDeleteMassPoint.Click
        If MsgBox("Do you want to remove this MassPoint?" & vbCrLf &
                  TextboxWK_Name.Text & vbCrLf &
                  "This operation cannot be cancelled.",
                  MsgBoxStyle.OkCancel, "?") = MsgBoxResult.Ok Then
            _MarkedForRemoval = True
            DialogResult = DialogResult.OK

            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Each textbox rebuilds only its own panel, keeping typing responsive.
    ''' </summary>
    Private Sub TextboxWK_Room_TextChanged(sender As Object, e As EventArgs) Handles TextboxWK_Room.TextChanged
        RefreshLists({FLP_Room})
    End Sub

    Private Sub TextboxWK_Name_TextChanged(sender As Object, e As EventArgs) Handles TextboxWK_Name.TextChanged
        RefreshLists({FLP_Name})
    End Sub

    Private Sub TextboxWK_Offset_TextChanged(sender As Object, e As EventArgs) Handles TextboxWK_Offset.TextChanged
        RefreshLists({FLP_Offset})
    End Sub

    Private Sub TextboxWK_Qty_TextChanged(sender As Object, e As EventArgs) Handles TextboxWK_Qty.TextChanged
        RefreshLists({FLP_Qty})
    End Sub

    Private Sub TextboxWK_Mass_TextChanged(sender As Object, e As EventArgs) Handles TextboxWK_Mass.TextChanged
        RefreshLists({FLP_Mass})
    End Sub

    ''' <summary>
    ''' Numeric boxes switch the virtual keyboard to numeric mode. SelectAll is queued with
    ''' BeginInvoke so it runs after focus handling, which would otherwise reset the selection.
    ''' </summary>
    Private Sub NumTextboxes_GotFocus(sender As Object, e As EventArgs) Handles TextboxWK_Offset.Enter, TextboxWK_Qty.Enter, TextboxWK_Mass.Enter
        VirtualKeyboard1.IsNumeric = True
        Me.BeginInvoke(New Action(Sub() TryCast(sender, TextBox).SelectAll()))
    End Sub

    ''' <summary>
    ''' Text boxes switch the keyboard back to full mode, with the same deferred SelectAll.
    ''' </summary>
    Private Sub Textboxes_GotFocus(sender As Object, e As EventArgs) Handles TextboxWK_Room.Enter, TextboxWK_Name.Enter
        VirtualKeyboard1.IsNumeric = False
        Me.BeginInvoke(New Action(Sub() TryCast(sender, TextBox).SelectAll()))
    End Sub

    ''' <summary>
    ''' A manual start keeps the camera open for several photos instead of closing after one.
    ''' </summary>
    Private Sub PictureBoxStartCamera_Click(sender As Object, e As EventArgs) Handles PictureBoxStartCamera.Click
        _TakeOnePictureTheFirstTimeAndLeaveCamera = False
        SwitchWebcamEnabledMode()
    End Sub
    Private WebcamModeEnabled As Boolean = False
    Private Webcam As CameraControl
    ''' <summary>
    ''' Toggles between the form view and a camera view. Each switch-on creates a new CameraControl,
    ''' and switch-off stops it, disposes it and restores the first panel.
    ''' </summary>
    Private Sub SwitchWebcamEnabledMode()
        WebcamModeEnabled = Not WebcamModeEnabled
        If WebcamModeEnabled Then
            SplitContainerWebcam.Panel2Collapsed = False
            SplitContainerWebcam.Panel1Collapsed = True
            Webcam = New CameraControl(1)
            Webcam.Dock = System.Windows.Forms.DockStyle.Fill
            SplitContainerWebcam.Panel2.Controls.Add(Webcam)
            AddHandler Webcam.PhotoTaken, AddressOf PhotoTaken
            Return
        End If
        Webcam.StopCam()
        Webcam.Dispose()
        SplitContainerWebcam.Panel2Collapsed = True
        SplitContainerWebcam.Panel1Collapsed = False
        SplitContainerWebcam.Panel2.Controls.Clear()
    End Sub

    ''' <summary>
    ''' In one-shot mode the camera view is closed first. The control's Picture is then queued in
    ''' _NewPictures and only the picture panel is rebuilt.
    ''' </summary>
    Private Sub PhotoTaken(sender As Object, e As EventArgs)
        If TakeOnePictureTheFirstTimeAndLeaveCamera Then
            SwitchWebcamEnabledMode()
        End If
        _NewPictures.Add(Webcam.Picture)
        RefreshLists({FLP_Pictures})
    End Sub

    ''' <summary>
    ''' An integer tag marks a captured picture and a string tag marks a file path. With captured
    ''' tags 0, 1 and 2, removing 1 shrinks _NewPictures and changes tag 2 to 1, so the indexes
    ''' still match.
    ''' </summary>
    Private Sub Picture_DoubleClick(sender As Object, e As EventArgs)
        Dim Ctrl As Control = TryCast(sender, Control)
        If TypeOf (Ctrl.Tag) Is Integer Then
            Dim RemovedIndex As Integer = DirectCast(Ctrl.Tag, Integer)
            _NewPictures.RemoveAt(RemovedIndex)
            'keep the indexes of the remaining new pictures in line with the list
            For Each OtherCtrl As Control In FLP_Pictures.Controls
                If TypeOf (OtherCtrl.Tag) Is Integer AndAlso DirectCast(OtherCtrl.Tag, Integer) > RemovedIndex Then
                    OtherCtrl.Tag = DirectCast(OtherCtrl.Tag, Integer) - 1
                End If
            Next
        Else
            _PicturePathsList.Remove(TryCast(Ctrl.Tag, String))
        End If
        ' Removes the preview directly instead of rebuilding the panel.
        FLP_Pictures.Controls.Remove(Ctrl)
    End Sub

    ''' <summary>
    ''' Only the chosen path is recorded; the file stays where it is and is shown on the next
    ''' picture refresh.
    ''' </summary>
    Private Sub ButtonImportPicture_Click(sender As Object, e As EventArgs) Handles ButtonImportPicture.Click
        Using fd As New OpenFileDialog
            fd.Multiselect = False
            fd.Title = "Select a picture"
            fd.Filter = "JPEG (*.jpg)|*.jpg|All files (*.*)|*.*"
            fd.FilterIndex = 0
            fd.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyPictures

            If fd.ShowDialog(RhinoWindows.RhinoWinApp.MainWindow) = DialogResult.OK Then
                _PicturePathsList.Add(fd.FileName)
                RefreshLists(New List(Of FlowLayoutPanel)({FLP_Pictures}))
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Toggles the on-screen keyboard panel from its icon.
    ''' </summary>
    Private Sub PictureBoxKeyBoard_Click(sender As Object, e As EventArgs) Handles PictureBoxKeyBoard.Click
        SplitContainerKeyBoard.Panel2Collapsed = Not SplitContainerKeyBoard.Panel2Collapsed
        KeyBoardHidden = SplitContainerKeyBoard.Panel2Collapsed
    End Sub
End Class
