Imports System.IO
Imports Rhino
Imports Rhino.Commands
Imports Rhino.Input.Custom
Imports Rhino.UI

Namespace SelteRen


    ''' <summary>
    ''' Each plug-in subclasses this to supply its command name. The trade name, changelog file name
    ''' and licence status come from the plug-in (Selteren_PluginAbstractClass).
    ''' </summary>
    Public MustInherit Class SelteRen_Command_Template_About
        Inherits Command

        Private Shared _instance As SelteRen_Command_Template_About

        Public ReadOnly Property PluginCommercialName() As String
            Get
                ' CType throws InvalidCastException if the owning plug-in does not derive from
                ' Selteren_PluginAbstractClass, so each subclass must belong to such a plug-in.
                Return CType(Me.PlugIn, Selteren_PluginAbstractClass).ProductCommercialName
            End Get
        End Property
        Public ReadOnly Property PluginChangelogName() As String
            Get
                Return CType(Me.PlugIn, Selteren_PluginAbstractClass).ChangelogFileName
            End Get
        End Property
        ''' <summary>
        ''' The outcome of the licence check made at load; "Not checked" when none has run.
        ''' </summary>
        Public ReadOnly Property PluginLicenseStatus() As String
            Get
                Dim status As SelterenLicenseStatus = CType(Me.PlugIn, Selteren_PluginAbstractClass).LicenseStatus
                Return If(status Is Nothing, "Not checked", status.ToString())
            End Get
        End Property
        Public MustOverride Overrides ReadOnly Property EnglishName() As String

        Public Sub New()
            ' The shared field belongs to this base class, so Instance returns whichever About
            ' subclass was constructed most recently.
            _instance = Me
        End Sub

        Public Shared ReadOnly Property Instance() As SelteRen_Command_Template_About
            Get
                Return _instance
            End Get
        End Property

        Protected Overrides Function RunCommand(doc As RhinoDoc, mode As RunMode) As Result
            Dim activeLanguageId As Integer = ApplicationSettings.AppearanceSettings.LanguageIdentifier
            ' Rhino's language identifier is used as a culture ID. This leaves the current
            ' thread's UI culture changed after the command returns.
            Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(activeLanguageId)

            Dim SqlLicenseServer As New SelteRen_SqlConnexion("SelteRen_License", "licensing.example", "app_user", "<DB_PASSWORD>")
            ' The plug-in's own assembly: My.Application.Info would describe the host program's
            ' assembly whenever the host is itself a .NET program.
            Dim PluginInfo As New Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(Me.PlugIn.Assembly)
            Dim infoText As String = PluginInfo.AssemblyName & "  -  v" & PluginInfo.Version.ToString() & vbNewLine & vbNewLine
            infoText &= "Commercial Name:  " & Me.PluginCommercialName & vbNewLine
            ' LookForUpdates is called on every run, so building the report waits on that lookup
            ' against the licence server connection.
            infoText &= "Update Status:  " & SelteRen_License.LookForUpdates(SqlLicenseServer, Me.PluginCommercialName, Me.PlugIn.Id) & vbNewLine
            infoText &= "Editor:         " & PluginInfo.Trademark & vbNewLine
            infoText &= "Copyright:      " & PluginInfo.Copyright & vbNewLine & vbNewLine
            infoText &= "License status: " & Me.PluginLicenseStatus & vbNewLine
            infoText &= "Computer ID:    " & Selteren_WebAndCryptography.GetComputerUniqueID() & vbNewLine & vbNewLine
            Dim CHANGELOGPath As String = IO.Path.Combine(PluginInfo.DirectoryPath, Me.PluginChangelogName)
            ' The name check comes first because the file test only matters when the plug-in names
            ' a changelog.
            If Not String.IsNullOrEmpty(Me.PluginChangelogName) AndAlso IO.File.Exists(CHANGELOGPath) Then
                Try
                    Dim changeLogContent As String = File.ReadAllText(CHANGELOGPath)
                    ' The excerpt runs from the start of ">-------" to the end of "-------<",
                    ' keeping both markers. For example, "ab>-------X-------<z" gives start 2 and
                    ' end marker 11, so the length is 11+8-2=17 and the excerpt is
                    ' ">-------X-------<".
                    changeLogContent = changeLogContent.Substring(changeLogContent.IndexOf(">-------"), changeLogContent.IndexOf("-------<") + 8 - changeLogContent.IndexOf(">-------"))
                    infoText &= "CHANGELOG:      " & vbNewLine & changeLogContent & vbNewLine & vbNewLine
                Catch ex As Exception
                    ' This branch also handles any failure in Substring. For example, if the
                    ' opening marker is absent, IndexOf returns -1 and Substring throws.
                    infoText &= "CHANGELOG:      Missing!!!" & vbNewLine & vbNewLine
                End Try
            End If

            infoText &= PlugIn.GetCommands.Length & " available commands:" & vbNewLine & vbNewLine
            For Each cmd As Command In PlugIn.GetCommands()
                ' LocalName is used, so the list follows the current UI language rather than the
                ' English names.
                infoText &= cmd.LocalName & vbNewLine
            Next

            If mode = RunMode.Interactive Then
                Dialogs.ShowTextDialog(infoText, "About")
            Else
                ' In scripted or other non-interactive modes no dialog opens. The *** lines mark
                ' the report's bounds in the command history.
                Rhino.RhinoApp.WriteLine("***" & vbNewLine & infoText & vbNewLine & "***")
            End If

            Return Result.Success
        End Function
    End Class


    Public Class Selteren_SetLicenseModeCommand
        Inherits Command

        Private Shared _instance As Selteren_SetLicenseModeCommand
        Public Sub New()
        End Sub
        Public Shared ReadOnly Property Instance() As Selteren_SetLicenseModeCommand
            Get
                Return _instance
            End Get
        End Property
        Public Overrides ReadOnly Property Id() As Guid
            Get
                Return Guid.Parse("9E3E19D8-9FE6-4D0B-94C4-D3E85F48C7D5")
            End Get
        End Property
        Public Overrides ReadOnly Property EnglishName() As String
            Get
                Return "TK_SetLicenseMode"
            End Get
        End Property

        Protected Overrides Function RunCommand(doc As RhinoDoc, mode As RunMode) As Result

            Dim go As New GetOption
            go.SetCommandPrompt("Release licenses when rhino is closing (Floating licenses): ")
            ' The toggle starts from the value LicenseShouldBeReleasedOnLeave returns. "False" and
            ' "True" are the labels shown for its off and on states.
            Dim toggle As New OptionToggle(SelteRen_License.LicenseShouldBeReleasedOnLeave(False), "False", "True")
            go.AddOptionToggle("SelteRenLicenseMode", toggle)
            go.Get()
            ' The result of Get is not checked, so the toggle's current value is saved even when
            ' the prompt is cancelled. In that case it is still the starting value.
            SelteRen_License.SetLicenseMode(toggle.CurrentValue)

            Return Result.Success
        End Function
    End Class


End Namespace
