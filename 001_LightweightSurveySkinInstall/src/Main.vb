Imports System.IO
Imports Microsoft.Win32

Module Main
    Sub Main()
        Dim RhinoInstallPath As String
        Dim RhinoIconFullPath As String


        Dim RhinoApplicationPath As String

        Try

            ' Any key missing along this chain makes OpenSubKey return Nothing. That, or lacking
            ' write rights under HKLM, lands in the catch, and the shortcut is still made.
            Registry.LocalMachine.OpenSubKey("Software", False).OpenSubKey("McNeel", False).OpenSubKey("Rhinoceros", False).OpenSubKey("6.0", True).CreateSubKey("Scheme: LWS_Skin", RegistryKeyPermissionCheck.Default).SetValue("SkinDLLPath", "LightweightSurvey_Skin.rhs", RegistryValueKind.String)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


        'Get the registry key for the install path (constant)
        RhinoInstallPath = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\McNeel\Rhinoceros\6.0\Install", "ExePath", "Error"), String)
        ' A missing value comes back as "Error" and is put into the shortcut unchanged.
        RhinoApplicationPath = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\McNeel\Rhinoceros\6.0\Install", "Path", "Error"), String)
        Dim DesktopDir As String = FileIO.SpecialDirectories.Desktop
        ' ", 0" picks the first icon in this installer's own executable.
        RhinoIconFullPath = Application.ExecutablePath & ", 0"

        ' The argument must match the scheme name written after "Scheme: " above.
        CreateShortCut(DesktopDir, "Lightweight survey", RhinoInstallPath, RhinoApplicationPath, "/scheme=LWS_Skin", RhinoIconFullPath)

    End Sub


    Public Sub CreateShortCut(ShortCutDirectory As String, Name As String, TargetPath As String, WorkingDirectory As String, Arguments As String, IconPath As String)
        Dim target As String = Path.Combine(ShortCutDirectory, Name & ".lnk")


        Try
            'here is made a shortcut with some arguments
            Dim file As IWshRuntimeLibrary.IWshShortcut

            file = CType(New IWshRuntimeLibrary.WshShell().CreateShortcut(target), IWshRuntimeLibrary.IWshShortcut)
            file.TargetPath = TargetPath
            ' 1 opens the window at its normal size.
            file.WindowStyle = 1
            file.Description = Name
            file.WorkingDirectory = WorkingDirectory
            file.IconLocation = IconPath
            file.Arguments = Arguments
            file.Save()

        Catch ex As Exception
            MessageBox.Show("Could not create the shortcut" & Environment.NewLine & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Module
