' Implements the plugin's options page as a WinForms user control, covering mass point types,
' quick value lists, mass colours, the annotation template and height, the helper OK-button
' location and size, and the report logo, and it hosts a project settings control. On Load,
' GetPluginSettings copies stored settings and the quick values file into private fields, then
' RefreshControlDisplay pushes those fields into the widgets. Change events and button handlers
' write user edits back into the fields, and list edits rebuild the widgets through
' RefreshControlDisplay. The public properties expose the edited values, while export and import
' are the only handlers here that touch the quick values file.
Imports Rhino.UI

Public Class LWS_OptionsControl
    Inherits UserControl

    ''' <summary>
    ''' Nested project settings editor, created in the constructor and redrawn at the end of every
    ''' RefreshControlDisplay so both panels stay in step.
    ''' </summary>
    Private LwS_ProjectSettingsControl1 As LWS_ProjectSettingsControl

#Region "Variables"

    ''' <summary>
    ''' Working copies of the settings, filled by GetPluginSettings on Load and overwritten by
    ''' ButtonRestoreDefaultSettings; the widgets only mirror them.
    ''' </summary>
    Private _AnnotationText As String
    Private _TypeList As New LWS_TypeList
    Private _QuickDefaultValues As New LWS_QuickValues

    Private _ExcessMassColor As Color
    Private _MissingMassColor As Color
    Private _AnnotationHeight As Double
    Private _doc As Rhino.RhinoDoc
#End Region

    ''' <summary>
    ''' Stored in settings as the member's name string, and LocationStringToEnum turns that string
    ''' back into a member.
    ''' </summary>
    Public Enum OkButtonLocationEnum
        BottomRight
        BottomLeft
        Top
    End Enum

    ''' <summary>
    ''' Binds the control to whichever document is active at construction time.
    ''' </summary>
    Public Sub New()
        Me.New(Rhino.RhinoDoc.ActiveDoc)
    End Sub

    ''' <summary>
    ''' InitializeComponent must run first because it creates PanelProjectSettings, which receives
    ''' the nested control.
    ''' </summary>
    Public Sub New(doc As Rhino.RhinoDoc)
        InitializeComponent()
        _doc = doc

        LwS_ProjectSettingsControl1 = New LWS_ProjectSettingsControl(doc)
        PanelProjectSettings.Controls.Add(LwS_ProjectSettingsControl1)
        LwS_ProjectSettingsControl1.Dock = DockStyle.Fill
        LwS_ProjectSettingsControl1.RefreshControlDisplay()
    End Sub

    ''' <summary>
    ''' Settings are read before the display refresh, otherwise the widgets would be filled from
    ''' unset fields.
    ''' </summary>
    Public Sub Control_Load() Handles Me.Load
        GetPluginSettings()
        RefreshControlDisplay()
    End Sub

    ''' <summary>
    ''' Column 0 takes the remaining width and column 1 is fixed, e.g. a 400-pixel list gives 310
    ''' and 80, leaving 10 pixels spare.
    ''' </summary>
    Public Sub Control_Resize() Handles Me.Resize
        ListViewMPTypes.Columns.Item(0).Width = ListViewMPTypes.Width - 90
        ListViewMPTypes.Columns.Item(1).Width = 80
    End Sub

#Region "Pages Display"

    ''' <summary>
    ''' Rebuilds every widget from the fields, so handlers change a field or collection and then
    ''' call this instead of editing widgets directly.
    ''' </summary>
    Private Sub RefreshControlDisplay()

        ListViewMPTypes.Items.Clear()
        For Each type In _TypeList.Items
            ' The type name goes in the first column, which ButtonRemoveMassType_Click later uses
            ' as the key for removal.
            ListViewMPTypes.Items.Add(New ListViewItem({type.Name, CStr(type.Multiplier)}))
        Next
        ListViewMPTypes.Refresh()

        ListBoxMPQuickNames.Items.Clear()
        For Each QuickName As String In _QuickDefaultValues.QuickNames
            ListBoxMPQuickNames.Items.Add(QuickName)
        Next
        ListBoxMPQuickNames.Refresh()

        ListBoxMPQuickOffset.Items.Clear()
        For Each QuickOffsets As String In _QuickDefaultValues.QuickOffsets
            ListBoxMPQuickOffset.Items.Add(QuickOffsets)
        Next
        ListBoxMPQuickOffset.Refresh()


        ListBoxMPQuickQuantity.Items.Clear()
        For Each QuickQty As String In _QuickDefaultValues.QuickQty
            ListBoxMPQuickQuantity.Items.Add(QuickQty)
        Next
        ListBoxMPQuickQuantity.Refresh()


        ListBoxMPQuickMasses.Items.Clear()
        For Each Quickmasses As String In _QuickDefaultValues.QuickMasses
            ListBoxMPQuickMasses.Items.Add(Quickmasses)
        Next
        ListBoxMPQuickMasses.Refresh()


        ' Assigning these widget values raises their ValueChanged or TextChanged handlers, which
        ' write the same values straight back into the fields. Assigning NumericUpDown.Value
        ' outside its Minimum..Maximum throws.
        Me.ButtonExcessMassColor.BackColor = _ExcessMassColor
        Me.ButtonMissingMassColor.BackColor = _MissingMassColor
        Me.NumericUpDownAnnotHeight.Value = _AnnotationHeight
        TextBoxAnnotText.Text = _AnnotationText
        Me.NumericUpDownZoneHelperSize.Value = _ZoneHelperSize
        ' Any stored value other than BottomLeft or Top selects the right-hand button, matching
        ' the BottomRight fallback.
        Select Case _HelperOkButtonLoc
            Case OkButtonLocationEnum.BottomLeft
                RadioButtonHelperLocLeft.Checked = True
            Case OkButtonLocationEnum.Top
                RadioButtonHelperLocTop.Checked = True
            Case Else
                RadioButtonHelperLocRight.Checked = True
        End Select

        ' A missing or unreadable logo clears ReportLogoPath, so anything reading the property
        ' afterwards sees an empty path rather than a broken one.
        If My.Computer.FileSystem.FileExists(ReportLogoPath) Then
            Try
                TextBoxLogoPath.Text = ReportLogoPath
                ' The previous image is disposed first, because Bitmap.FromFile keeps its source
                ' file locked for as long as the image lives.
                PictureBoxLogo.BackgroundImage?.Dispose()
                PictureBoxLogo.BackgroundImage = Bitmap.FromFile(ReportLogoPath)
            Catch ex As Exception
                ReportLogoPath = ""
                PictureBoxLogo.BackgroundImage = Nothing
            End Try
        Else
            ReportLogoPath = ""
        End If

        ListBoxDocMPNames.Items.Clear()
        ' Names come from the plugin's scan of the document, not from the quick values file;
        ' ButtonReloadDocMPNames_Click refreshes them.
        For Each docMPName In LWS_Plugin.DocExistingValues.QuickNames
            ListBoxDocMPNames.Items.Add(docMPName)
        Next

        LwS_ProjectSettingsControl1.RefreshControlDisplay()
    End Sub
#End Region

#Region "Plugin settings"
    ''' <summary>
    ''' Each Get call supplies the fallback used when the key is absent, e.g. an excess colour of
    ''' (255,128,128) and a height of 15. These literals must stay equal to those in
    ''' ButtonRestoreDefaultSettings_Click.
    ''' </summary>
    Private Sub GetPluginSettings()
        _TypeList = LWS_TypeList.ReadMPTypes()

        Me._ExcessMassColor = LWS_Plugin.Settings.GetColor("LWS_Setting_ExcessMassColor", Color.FromArgb(255, 128, 128))
        Me._MissingMassColor = LWS_Plugin.Settings.GetColor("LWS_Setting_MissingMassColor", Color.FromArgb(128, 255, 128))
        Me._AnnotationHeight = LWS_Plugin.Settings.GetDouble("LWS_Setting_AnnotationHeight", 15.0#)
        Me._AnnotationText = LWS_Plugin.Settings.GetString("LWS_Setting_AnnotationText", "%NAME% / %MASS%")
        ' The string argument is a caller label passed through to ReadMPQuickValues.
        Me.QuickDefaultValues = LWS_QuickValues.ReadMPQuickValues("LWS_OptionsControl.GetPluginSettings()")

        Me._ZoneHelperSize = LWS_Plugin.Settings.GetDouble("LWS_Setting_ZoneHelperSize", 50.0#)
        ' The location is stored as text, so it is read as a string and mapped back through
        ' LocationStringToEnum.
        Me._HelperOkButtonLoc = LocationStringToEnum(LWS_Plugin.Settings.GetString("LWS_Setting_HelperOkButtonLoc", OkButtonLocationEnum.BottomRight.ToString))

        ' The default logo is Logo.png in the folder holding the plugin assembly.
        Me.ReportLogoPath = LWS_Plugin.Settings.GetString("LWS_Setting_ReportLogo", System.IO.Path.Combine(My.Computer.FileSystem.GetFileInfo(LWS_Plugin.Assembly.Location).DirectoryName, "Logo.png"))

    End Sub

    ''' <summary>
    ''' Resets only the in-memory fields and redraws, and nothing is written to settings here. The
    ''' type list and quick values become new empty instances rather than reread defaults.
    ''' </summary>
    Private Sub ButtonRestoreDefaultSettings_Click(sender As Object, e As EventArgs) Handles ButtonRestoreDefaultSettings.Click
        If MsgBox("Do your really want to reset all settings to default values?", MsgBoxStyle.OkCancel, "Resetting parameters") = MsgBoxResult.Ok Then
            Me._AnnotationText = "%NAME% / %MASS%"
            Me._ExcessMassColor = Color.FromArgb(255, 128, 128)
            Me._MissingMassColor = Color.FromArgb(128, 255, 128)
            Me._AnnotationHeight = 15.0#
            Me.QuickDefaultValues = New LWS_QuickValues
            Me.ReportLogoPath = System.IO.Path.Combine(My.Computer.FileSystem.GetFileInfo(LWS_Plugin.Assembly.Location).DirectoryName, "Logo.png")
            Me._TypeList = New LWS_TypeList
            Me._ZoneHelperSize = 50.0#
            Me._HelperOkButtonLoc = OkButtonLocationEnum.BottomRight
            RefreshControlDisplay()
        End If
    End Sub

    Public Property AnnotationText As String
        Get
            Return _AnnotationText
        End Get
        Set(value As String)
            _AnnotationText = value
        End Set
    End Property

    Public Property TypeList As LWS_TypeList
        Get
            Return _TypeList
        End Get
        Set(value As LWS_TypeList)
            _TypeList = value
        End Set
    End Property

    Public Property QuickDefaultValues As LWS_QuickValues
        Get
            Return _QuickDefaultValues
        End Get
        Set(value As LWS_QuickValues)
            _QuickDefaultValues = value
        End Set
    End Property

    Public Property ExcessMassColor As Color
        Get
            Return _ExcessMassColor
        End Get
        Set(value As Color)
            _ExcessMassColor = value
        End Set
    End Property

    Public Property MissingMassColor As Color
        Get
            Return _MissingMassColor
        End Get
        Set(value As Color)
            _MissingMassColor = value
        End Set
    End Property

    Public Property AnnotationHeight As Double
        Get
            Return _AnnotationHeight
        End Get
        Set(value As Double)
            _AnnotationHeight = value
        End Set
    End Property

    ''' <summary>
    ''' Each access looks the plugin up again by its GUID and casts it to the plugin class.
    ''' </summary>
    Private ReadOnly Property LWS_Plugin() As Global.LightweightSurvey.LightweightSurvey.LightweightSurveyPlugIn
        Get
            Return CType(Rhino.PlugIns.PlugIn.Find(New Guid("d754b94b-d5b3-42dc-9a0a-de67bb76911d")), Global.LightweightSurvey.LightweightSurvey.LightweightSurveyPlugIn)
        End Get
    End Property
#End Region

#Region "UiSettings"
    Private _HelperOkButtonLoc As OkButtonLocationEnum
    Private _ZoneHelperSize As Double
    Public Property HelperOkButtonLoc As OkButtonLocationEnum
        Get
            Return _HelperOkButtonLoc
        End Get
        Set(value As OkButtonLocationEnum)
            _HelperOkButtonLoc = value
        End Set
    End Property

    Public Property ZoneHelperSize As Double
        Get
            Return _ZoneHelperSize
        End Get
        Set(value As Double)
            _ZoneHelperSize = value
        End Set
    End Property

    ''' <summary>
    ''' Only the exact strings "BottomLeft" and "Top" are recognised; any other text, including
    ''' Nothing or an empty string, yields BottomRight.
    ''' </summary>
    Public Shared Function LocationStringToEnum(name As String) As OkButtonLocationEnum

        Select Case name
            Case "BottomLeft"
                Return OkButtonLocationEnum.BottomLeft
            Case "Top"
                Return OkButtonLocationEnum.Top
            Case Else
                Return OkButtonLocationEnum.BottomRight
        End Select

    End Function

    Private Sub RadioButtonHelperLocLeft_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonHelperLocLeft.CheckedChanged
        _HelperOkButtonLoc = OkButtonLocationEnum.BottomLeft
    End Sub

    Private Sub RadioButtonHelperLocTop_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonHelperLocTop.CheckedChanged
        _HelperOkButtonLoc = OkButtonLocationEnum.Top
    End Sub

    Private Sub RadioButtonHelperLocRight_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonHelperLocRight.CheckedChanged
        _HelperOkButtonLoc = OkButtonLocationEnum.BottomRight
    End Sub

    ''' <summary>
    ''' The Decimal from the spinner widens to Double for the field.
    ''' </summary>
    Private Sub NumericUpDownZoneHelperSize_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDownZoneHelperSize.ValueChanged
        _ZoneHelperSize = NumericUpDownZoneHelperSize.Value
    End Sub

    ''' <summary>
    ''' One handler serves both colour buttons. The dialog opens on the button's current colour, the
    ''' button then shows the chosen colour, and a reference comparison picks which field receives
    ''' it.
    ''' </summary>
    Private Sub ButtonMissingMassColor_Click(sender As Object, e As EventArgs) Handles ButtonMissingMassColor.Click, ButtonExcessMassColor.Click
        Dim _sender As Button = TryCast(sender, Button)
        Dim ColorD As Color = _sender.BackColor

        Rhino.UI.Dialogs.ShowColorDialog(ColorD, False, "Select a color")
        _sender.BackColor = ColorD

        If _sender Is ButtonExcessMassColor Then
            _ExcessMassColor = ColorD
        ElseIf _sender Is ButtonMissingMassColor Then
            _MissingMassColor = ColorD
        End If
    End Sub

    Private Sub NumericUpDownAnnotHeight_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDownAnnotHeight.ValueChanged
        Me._AnnotationHeight = NumericUpDownAnnotHeight.Value
    End Sub

    ''' <summary>
    ''' A caret at position 0, which is also where it sits before the box is clicked, is moved to
    ''' the end, so the token is appended. For example, "A / B" with the caret at 0 becomes "A /
    ''' B%NAME%", and a token can therefore never be placed at the very start. Setting Text raises
    ''' TextChanged, which updates _AnnotationText.
    ''' </summary>
    Private Sub ButtonAnnotTextName_Click(sender As Object, e As EventArgs) Handles ButtonAnnotTextName.Click
        If TextBoxAnnotText.SelectionStart = 0 Then
            TextBoxAnnotText.SelectionStart = TextBoxAnnotText.Text.Length
        End If
        TextBoxAnnotText.Text = TextBoxAnnotText.Text.Insert(TextBoxAnnotText.SelectionStart, "%NAME%")
    End Sub

    ''' <summary>
    ''' Same insertion rule as the %NAME% button, inserting %MASS%.
    ''' </summary>
    Private Sub ButtonAnnotTextMass_Click(sender As Object, e As EventArgs) Handles ButtonAnnotTextMass.Click
        If TextBoxAnnotText.SelectionStart = 0 Then
            TextBoxAnnotText.SelectionStart = TextBoxAnnotText.Text.Length
        End If
        TextBoxAnnotText.Text = TextBoxAnnotText.Text.Insert(TextBoxAnnotText.SelectionStart, "%MASS%")
    End Sub

    ''' <summary>
    ''' Same insertion rule, inserting %ROOM%.
    ''' </summary>
    Private Sub ButtonAnnotTextRoom_Click(sender As Object, e As EventArgs) Handles ButtonAnnotTextRoom.Click
        If TextBoxAnnotText.SelectionStart = 0 Then
            TextBoxAnnotText.SelectionStart = TextBoxAnnotText.Text.Length
        End If
        TextBoxAnnotText.Text = TextBoxAnnotText.Text.Insert(TextBoxAnnotText.SelectionStart, "%ROOM%")
    End Sub

    ''' <summary>
    ''' Same insertion rule, inserting %OFFSET%.
    ''' </summary>
    Private Sub ButtonAnnotTextOffset_Click(sender As Object, e As EventArgs) Handles ButtonAnnotTextOffset.Click
        If TextBoxAnnotText.SelectionStart = 0 Then
            TextBoxAnnotText.SelectionStart = TextBoxAnnotText.Text.Length
        End If
        TextBoxAnnotText.Text = TextBoxAnnotText.Text.Insert(TextBoxAnnotText.SelectionStart, "%OFFSET%")
    End Sub

    ''' <summary>
    ''' Same insertion rule, inserting %TYPE%.
    ''' </summary>
    Private Sub ButtonAnnotTextType_Click(sender As Object, e As EventArgs) Handles ButtonAnnotTextType.Click

        If TextBoxAnnotText.SelectionStart = 0 Then
            TextBoxAnnotText.SelectionStart = TextBoxAnnotText.Text.Length
        End If

        TextBoxAnnotText.Text = TextBoxAnnotText.Text.Insert(TextBoxAnnotText.SelectionStart, "%TYPE%")

    End Sub

    ''' <summary>
    ''' Keeps the template field in step with typing as well as with token insertion.
    ''' </summary>
    Private Sub TextBoxAnnotText_TextChanged(sender As Object, e As EventArgs) Handles TextBoxAnnotText.TextChanged
        Me._AnnotationText = TextBoxAnnotText.Text
    End Sub

    ''' <summary>
    ''' InputBox returns an empty string on Cancel, so cancelling adds nothing.
    ''' </summary>
    Private Sub ButtonAddMassType_Click(sender As Object, e As EventArgs) Handles ButtonAddMassType.Click
        Dim Name As String = InputBox("Please enter the new MassPoint Type Name", "New Type")

        If Name <> "" Then
            Dim multiplier As Short = 0
            Dim answer As MsgBoxResult = MsgBoxResult.Retry
            ' A YesNo box can only return Yes or No, so this loop runs exactly once; Yes maps to
            ' -1 and No maps to 1.
            Do While answer = MsgBoxResult.Retry
                answer = MsgBox("Is this new type considered a missing mass?", MsgBoxStyle.YesNo, "New Type")
            Loop

            If answer = MsgBoxResult.Yes Then
                multiplier = -1
            ElseIf answer = MsgBoxResult.No Then
                multiplier = 1
            End If
            _TypeList.Add(Name, multiplier)
            RefreshControlDisplay()
        End If
    End Sub

    ''' <summary>
    ''' Types are removed by the name in the first column. An exception from Remove is swallowed so
    ''' the remaining selected items are still processed, and the list view is rebuilt only after
    ''' the loop, so its selection stays intact while iterating.
    ''' </summary>
    Private Sub ButtonRemoveMassType_Click(sender As Object, e As EventArgs) Handles ButtonRemoveMassType.Click

        For Each lwItem As ListViewItem In ListViewMPTypes.SelectedItems
            Try
                _TypeList.Remove(lwItem.SubItems(0).Text)
            Catch ex As Exception
            End Try
        Next
        RefreshControlDisplay()
    End Sub

    ''' <summary>
    ''' Input made only of spaces is rejected, but accepted text is stored exactly as typed,
    ''' including any spaces.
    ''' </summary>
    Private Sub ButtonAddMPQuickName_Click(sender As Object, e As EventArgs) Handles ButtonAddMPQuickName.Click
        Dim enteredText As String = InputBox("Please enter the new QuickName value", "New QuickName")
        If enteredText.Replace(" ", "") <> "" Then
            _QuickDefaultValues.AddQuickName(enteredText)
            RefreshControlDisplay()
        End If
    End Sub

    Private Sub ButtonRemoveMPQuickName_Click(sender As Object, e As EventArgs) Handles ButtonRemMPQuickName.Click

        For Each lbItem As String In ListBoxMPQuickNames.SelectedItems
            _QuickDefaultValues.RemoveQuickName(lbItem)
        Next
        RefreshControlDisplay()

    End Sub

    ''' <summary>
    ''' ShowNumberBox returns True only when the user confirms; the value is limited to 0 through
    ''' 999999999 and starts at 0.
    ''' </summary>
    Private Sub ButtonAddMPQuickMasses_Click(sender As Object, e As EventArgs) Handles ButtonAddMPQuickMasses.Click
        Dim newValue As Double = 0
        If Rhino.UI.Dialogs.ShowNumberBox("New QuickMasses", "Please enter the new QuickMass value", newValue, 0.0#, 999999999.0#) Then
            _QuickDefaultValues.AddQuickMasses(newValue)
            RefreshControlDisplay()
        End If
    End Sub

    ''' <summary>
    ''' Each selected entry's displayed text is converted back to a Double to find the value to
    ''' remove.
    ''' </summary>
    Private Sub ButtonRemoveMPQuickMasses_Click(sender As Object, e As EventArgs) Handles ButtonRemMPQuickMasses.Click
        For Each lbItem As String In ListBoxMPQuickMasses.SelectedItems
            _QuickDefaultValues.RemoveQuickMasses(CDbl(lbItem))
        Next
        RefreshControlDisplay()
    End Sub

    Private Sub ButtonAddMPQuickQuantity_Click(sender As Object, e As EventArgs) Handles ButtonAddMPQuickQuantity.Click
        Dim newValue As Double = 0
        If Rhino.UI.Dialogs.ShowNumberBox("New QuickQuantity", "Please enter the new QuickQuantity value", newValue, 0.0#, 999999999.0#) Then
            ' CInt rounds halves to the nearest even integer, so 2.5 is stored as 2 and 3.5 as 4.
            _QuickDefaultValues.AddQuickQty(CInt(newValue))
            RefreshControlDisplay()
        End If
    End Sub

    ''' <summary>
    ''' Selected entries are parsed back with CInt to find the quantity to remove.
    ''' </summary>
    Private Sub ButtonRemoveMPQuickQuantity_Click(sender As Object, e As EventArgs) Handles ButtonRemMPQuickQuantity.Click
        For Each lbItem As String In ListBoxMPQuickQuantity.SelectedItems
            _QuickDefaultValues.RemoveQuickQty(CInt(lbItem))
        Next
        RefreshControlDisplay()
    End Sub

    ''' <summary>
    ''' Same bounds as the other number prompts: 0 through 999999999.
    ''' </summary>
    Private Sub ButtonAddMPQuickOffset_Click(sender As Object, e As EventArgs) Handles ButtonAddMPQuickOffset.Click
        Dim newValue As Double = 0
        If Rhino.UI.Dialogs.ShowNumberBox("New QuickOffset", "Please enter the new QuickOffset value", newValue, 0.0#, 999999999.0#) Then
            _QuickDefaultValues.AddQuickOffset(newValue)
            RefreshControlDisplay()
        End If
    End Sub

    ''' <summary>
    ''' Selected entries are parsed back with CDbl to find the offset to remove.
    ''' </summary>
    Private Sub ButtonRemoveMPQuickOffset_Click(sender As Object, e As EventArgs) Handles ButtonRemMPQuickOffset.Click
        For Each lbItem As String In ListBoxMPQuickOffset.SelectedItems
            _QuickDefaultValues.RemoveQuickOffsets(CDbl(lbItem))
        Next
        RefreshControlDisplay()
    End Sub


    ''' <summary>
    ''' Opens ReportStyle.css from the plugin folder in its associated application. UseShellExecute
    ''' is required because a .css file is not an executable, and .NET Core defaults this flag to
    ''' False.
    ''' </summary>
    Private Sub ButtonEditCSS_Click(sender As Object, e As EventArgs) Handles ButtonEditCSS.Click
        Dim cssPath As String = System.IO.Path.Combine(My.Computer.FileSystem.GetFileInfo(LWS_Plugin.Assembly.Location).DirectoryName, "ReportStyle.css")
        System.Diagnostics.Process.Start(New ProcessStartInfo() With {.FileName = cssPath, .UseShellExecute = True})
    End Sub

    ''' <summary>
    ''' Read in GetPluginSettings, replaced by the logo picker and cleared by RefreshControlDisplay
    ''' when the file cannot be shown.
    ''' </summary>
    Public Property ReportLogoPath As String

    ''' <summary>
    ''' The display is refreshed even when the dialog is cancelled, which reloads the current logo.
    ''' </summary>
    Private Sub ButtonPickLogoPath_Click(sender As Object, e As EventArgs) Handles ButtonPickLogoPath.Click
        Using Openfiledlg As New System.Windows.Forms.OpenFileDialog
            Openfiledlg.Multiselect = False
            Openfiledlg.Title = "Select a logo"
            Openfiledlg.Filter = "Pictures (*.jpg;*.png)|*.jpg;*.png"
            Openfiledlg.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyPictures
            Openfiledlg.CheckFileExists = True
            If Openfiledlg.ShowDialog(RhinoWindows.RhinoWinApp.MainWindow) = DialogResult.OK Then
                ReportLogoPath = Openfiledlg.FileName
            End If
        End Using
        RefreshControlDisplay()
    End Sub

    ''' <summary>
    ''' Answering Yes first writes the in-memory quick values to their file, so the export includes
    ''' unsaved edits; No exports the file as last saved. A same-named file in the chosen folder is
    ''' overwritten.
    ''' </summary>
    Private Sub ButtonExportSettings_Click(sender As Object, e As EventArgs) Handles ButtonExportSettings.Click
        If MsgBox("Save changes before exporting?", MsgBoxStyle.YesNo, "Export option") = MsgBoxResult.Yes Then
            LWS_QuickValues.WriteMPQuickValues(_QuickDefaultValues, "LWS_OtionsControl.ButtonExportSettings_Click()")
        End If
        Dim fdlg As New System.Windows.Forms.FolderBrowserDialog
        fdlg.ShowNewFolderButton = True
        fdlg.SelectedPath = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        fdlg.Description = "Select the export directory"
        If fdlg.ShowDialog(RhinoWindows.RhinoWinApp.MainWindow) = DialogResult.OK Then
            Dim existingFileName As String = My.Computer.FileSystem.GetFileInfo(LWS_QuickValues.MassPointQuickNameListFilePath).Name
            Dim targetFilePath As String = My.Computer.FileSystem.CombinePath(fdlg.SelectedPath, existingFileName)
            System.IO.File.Copy(LWS_QuickValues.MassPointQuickNameListFilePath, targetFilePath, True)
            Rhino.RhinoApp.WriteLine("The quick values settings file has been exported to:")
            Rhino.RhinoApp.WriteLine(targetFilePath)
        End If

    End Sub

    ''' <summary>
    ''' The import proceeds on any answer other than No. The chosen file overwrites the quick values
    ''' file, which is then reread, discarding any in-memory quick value edits.
    ''' </summary>
    Private Sub ButtonImportSettings_Click(sender As Object, e As EventArgs) Handles ButtonImportSettings.Click
        If MsgBox("Overwrite your QuickValues?" & vbCrLf & "This operation cannot be cancelled.", MsgBoxStyle.YesNo, "Import Warning") <> MsgBoxResult.No Then
            Dim ofdLG As New System.Windows.Forms.OpenFileDialog

            ofdLG.FileName = My.Computer.FileSystem.GetFileInfo(LWS_QuickValues.MassPointQuickNameListFilePath).Name
            ofdLG.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            ofdLG.Filter = "Quick Values Settings file|*.Lwsinf"
            ofdLG.CheckFileExists = True
            If ofdLG.ShowDialog(RhinoWindows.RhinoWinApp.MainWindow) = DialogResult.OK Then
                System.IO.File.Copy(ofdLG.FileName, LWS_QuickValues.MassPointQuickNameListFilePath, True)
                Me.QuickDefaultValues = LWS_QuickValues.ReadMPQuickValues("LWS_OptionsControl.ButtonImportSettings_Click()")
                RefreshControlDisplay()
            End If

        End If

    End Sub

#End Region

    ''' <summary>
    ''' Rescans the currently active document rather than the one passed to the constructor, and
    ''' refreshes only the document names list.
    ''' </summary>
    Private Sub ButtonReloadDocMPNames_Click(sender As Object, e As EventArgs) Handles ButtonReloadDocMPNames.Click
        LWS_Plugin.ScanDocExistingValues(Rhino.RhinoDoc.ActiveDoc)
        ListBoxDocMPNames.Items.Clear()
        For Each docMPName In LWS_Plugin.DocExistingValues.QuickNames
            ListBoxDocMPNames.Items.Add(docMPName)
        Next

    End Sub
End Class
