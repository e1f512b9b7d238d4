''' <summary>
''' Shows the data of the selected mass points in a panel of read-only text boxes and a picture
''' list. `UpdateDisplayFromMassPoint` fills the fields from the first point, then runs each further
''' point through `DisplayUpdate` in compare mode, where any field that differs turns into
''' "Various". Pictures are loaded only in fill mode and are removed again once a second point is
''' compared, so they show only for a single selected point. Picture controls and their images are
''' disposed before each rebuild. Clicking a picture opens its file with the shell.
''' </summary>
<System.Runtime.InteropServices.Guid("DFF7C532-8C58-46A1-B721-F749350509A7")> _
Public Class LWS_SelectedMPPanel

    ''' <summary>
    ''' Returns the same GUID as the class attribute, so callers can refer to this panel type
    ''' without reflection.
    ''' </summary>
    Public Shared ReadOnly Property ID() As System.Guid
        Get
            Return New System.Guid("DFF7C532-8C58-46A1-B721-F749350509A7")
        End Get
    End Property

    ''' <summary>
    ''' Looks up the loaded plug-in by its GUID and casts it to the survey plug-in type.
    ''' </summary>
    Private ReadOnly Property LWS_Plugin As Global.LightweightSurvey.LightweightSurvey.LightweightSurveyPlugIn
        Get
            Return CType(Rhino.PlugIns.PlugIn.Find(New System.Guid("d754b94b-d5b3-42dc-9a0a-de67bb76911d")), Global.LightweightSurvey.LightweightSurvey.LightweightSurveyPlugIn)
        End Get
    End Property


    ''' <summary>
    ''' The order matters: the first object is written with `IgnoreCurrentDisplayedItem` True to
    ''' fill every field, and each later object is compared against the text that the earlier calls
    ''' left behind.
    ''' </summary>
    Public Sub UpdateDisplayFromMassPoint(MassPointObjects As List(Of Rhino.DocObjects.RhinoObject), doc As Rhino.RhinoDoc)

        Dim StartTime As DateTime = DateTime.Now
        Rhino.RhinoApp.Write("Start Updating Main Panel...   ")
        ' With no objects the panel is cleared and the sub returns before the timing line, so the
        ' "Start" message is left without a "Finished" line.
        If MassPointObjects Is Nothing OrElse MassPointObjects.Count = 0 Then
            DisplayClear(doc)
            Exit Sub
        End If

        DisplayUpdate(MassPointObjects(0), True, doc)
        For i As Integer = 1 To MassPointObjects.Count - 1
            DisplayUpdate(MassPointObjects(i), False, doc)
        Next

        ' The invariant culture keeps a dot as the decimal separator, e.g. "0.125", whatever the
        ' user's locale.
        Rhino.RhinoApp.WriteLine("Finished. Duration: " & (DateTime.Now - StartTime).TotalSeconds.ToString("0.000", Globalization.CultureInfo.InvariantCulture))

    End Sub

    Private Sub DisplayClear(doc As Rhino.RhinoDoc)

        TextBoxName.Text = ""
        TextBoxLocation.Text = ""
        TextBoxQty.Text = ""
        TextBoxFormula.Text = ""
        TextBoxMass.Text = ""
        TextBoxRoomName.Text = ""
        TextBoxMassType.Text = ""
        TextBoxZOffsetToDeck.Text = ""
        TextBoxUnitaryMass.Text = ""
        DisposePictures()
        ' `DisposePictures` runs first because `Clear` only removes the controls and would leave
        ' them and their image files open.
        FLP_Pictures.Controls.Clear()
        TextBoxMassType.BackColor = SystemColors.Control
        LabelMultiplierType.ForeColor = Color.Black

    End Sub

    ''' <summary>
    ''' The listed pictures and their images are disposed before the list is cleared, so their files are released.
    ''' </summary>
    Private Sub DisposePictures()
        ' The snapshot with `ToList` is needed because disposing a child control removes it from
        ' `FLP_Pictures.Controls` while the loop is running.
        For Each OldPicture As Control In FLP_Pictures.Controls.Cast(Of Control).ToList()
            OldPicture.BackgroundImage?.Dispose()
            OldPicture.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' If `CheckMassPoint` rejects the object, nothing in the panel changes and the object is
    ''' simply skipped.
    ''' </summary>
    Private Sub DisplayUpdate(MassPointObject As Rhino.DocObjects.RhinoObject, IgnoreCurrentDisplayedItem As Boolean, doc As Rhino.RhinoDoc)

        Dim CurrentMPData As MassPointData = Nothing
        Dim PB As PictureBox
        Dim TB As TextBox

        If MassPointData.CheckMassPoint(MassPointObject, Nothing, CurrentMPData) Then
            ' A type whose multiplier is zero marks the field red. The first point of a selection
            ' otherwise sets the colours back.
            If LWS_TypeList.ReadMPTypes.GetMPMultiplier(CurrentMPData.MPType.Name) = 0 Then
                ' A later point with a zero multiplier turns the colours red, and a later non-zero
                ' point does not reset them, so red stays once any selected point has such a type.
                LabelMultiplierType.ForeColor = Color.Red
                TextBoxMassType.BackColor = Color.Red
            ElseIf IgnoreCurrentDisplayedItem Then
                LabelMultiplierType.ForeColor = Color.Black
                TextBoxMassType.BackColor = SystemColors.Control
            End If
            If IgnoreCurrentDisplayedItem = False Then
                ' Each field keeps its value only while every point matches. For names A, A, B the
                ' field reads "A", then "A", then "Various".
                If Not TextBoxName.Text = CurrentMPData.Name Then TextBoxName.Text = "Various"
                Dim CurrentLocation As Rhino.Geometry.Point3d = Nothing
                MassPointData.GetTrueLocation(MassPointObject, doc, CurrentLocation)
                If Not TextBoxLocation.Text = SelteRen.RhinoFunctions.LocationToString(CurrentLocation, 2) Then TextBoxLocation.Text = "Various"
                If Not TextBoxQty.Text = CurrentMPData.Qty.ToString Then TextBoxQty.Text = "Various"
                If Not TextBoxRoomName.Text = CurrentMPData.RoomName Then TextBoxRoomName.Text = "Various"
                If Not TextBoxUnitaryMass.Text = CurrentMPData.LocalMassValue.ToString Then TextBoxUnitaryMass.Text = "Various"
                ' Zero-multiplier types are left out of the comparison, matching the blank that
                ' fill mode writes for them.
                If CurrentMPData.MPType.Multiplier <> 0 AndAlso Not TextBoxMassType.Text = CurrentMPData.MPType.Name Then TextBoxMassType.Text = "Various"
                ' The offset is the point's Z minus the current deck height, rounded to two
                ' decimals. For example, Z 5.237 and height 2.0 give 3.24.
                If Not TextBoxZOffsetToDeck.Text = Math.Round((TryCast(MassPointObject.Geometry, Rhino.Geometry.Point).Location.Z - LWS_DeckLayerData.GetCurrentDeckLayerData(doc).Height_OH), 2).ToString Then TextBoxZOffsetToDeck.Text = "Various"
                If Not TextBoxFormula.Text = CurrentMPData.GetMassFormula Then TextBoxFormula.Text = "Various"
                If Not TextBoxMass.Text = CurrentMPData.GetMassWithUnit(False) Then TextBoxMass.Text = "Various"
                ' Comparing a second point removes the pictures, since they belong to a single
                ' mass point.
                DisposePictures()
                FLP_Pictures.Controls.Clear()
            Else
                TextBoxName.Text = CurrentMPData.Name
                Dim CP As Rhino.Geometry.Point3d = Nothing
                MassPointData.GetTrueLocation(MassPointObject, doc, CP)
                TextBoxLocation.Text = SelteRen.RhinoFunctions.LocationToString(CP, 2)
                TextBoxQty.Text = CurrentMPData.Qty
                TextBoxRoomName.Text = CurrentMPData.RoomName
                ' `LocalMassValue` is converted to text implicitly here, the same way the compare
                ' branch does with `ToString`, so the strings match.
                TextBoxUnitaryMass.Text = CurrentMPData.LocalMassValue
                If Not CurrentMPData.MPType.Multiplier = 0 Then
                    TextBoxMassType.Text = CurrentMPData.MPType.Name
                Else
                    TextBoxMassType.Text = ""
                End If
                TextBoxZOffsetToDeck.Text = Math.Round((TryCast(MassPointObject.Geometry, Rhino.Geometry.Point).Location.Z - LWS_DeckLayerData.GetCurrentDeckLayerData(doc).Height_OH), 2).ToString
                TextBoxFormula.Text = CurrentMPData.GetMassFormula
                TextBoxMass.Text = CurrentMPData.GetMassWithUnit(False)
                DisposePictures()
                FLP_Pictures.Controls.Clear()
                ' The placeholder gets an empty `Tag`, so clicking it fails the file check and
                ' shows the "Missing picture" message with an empty path.
                If CurrentMPData.PictureNames.Count = 0 Then
                    TB = New TextBox
                    TB.ReadOnly = True
                    TB.Text = "No picture available"
                    TB.Width = FLP_Pictures.Width - 25
                    TB.BackgroundImageLayout = ImageLayout.Zoom
                    TB.Tag = ""
                    AddHandler TB.Click, AddressOf Picture_Click
                    FLP_Pictures.Controls.Add(TB)
                Else
                    For Each tPic As String In CurrentMPData.GetPicturePaths(doc)
                        Try
                            PB = New PictureBox
                            PB.BackgroundImage = Image.FromFile(tPic)
                            PB.Cursor = Cursors.Hand
                            PB.Width = FLP_Pictures.Width - 25
                            ' The height keeps the image's aspect ratio against the fitted width.
                            ' For example, an 800×600 image at width 300 gets height 225.
                            PB.Height = (PB.BackgroundImage.Size.Height / PB.BackgroundImage.Size.Width) * PB.Width
                            PB.BackgroundImageLayout = ImageLayout.Zoom
                            PB.Tag = tPic
                            AddHandler PB.Click, AddressOf Picture_Click
                            FLP_Pictures.Controls.Add(PB)
                        Catch ex As Exception
                            ' If an image cannot be loaded, its path is listed as text instead.
                            ' The path is kept in `Tag` so that a click still reports or opens the
                            ' file.
                            TB = New TextBox
                            TB.ReadOnly = True
                            TB.Text = tPic
                            TB.Width = FLP_Pictures.Width - 25
                            TB.BackgroundImageLayout = ImageLayout.Zoom
                            TB.Tag = tPic
                            AddHandler TB.Click, AddressOf Picture_Click
                            FLP_Pictures.Controls.Add(TB)
                        End Try
                    Next
                End If
                FLP_Pictures.Refresh()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Every picture entry stores its file path in `Tag`. An existing file is opened through the
    ''' shell with its default program, and otherwise a message names the path that was not found.
    ''' </summary>
    Private Sub Picture_Click(sender As Object, e As EventArgs)

        Dim PicName As String = ""
        PicName = TryCast(TryCast(sender, Control).Tag, String)
        If System.IO.File.Exists(PicName) Then
            System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo() With {.FileName = PicName, .UseShellExecute = True})
        Else
            MsgBox("The file could not be found:" & vbNewLine & PicName, MsgBoxStyle.Exclamation, "Missing picture")
        End If

    End Sub

End Class
