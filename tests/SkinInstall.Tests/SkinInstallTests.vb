Imports System.IO
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' The installer's entry point runs in the test process against a temp registry and desktop, and
''' its message boxes are counted.
''' </summary>
Public Class SkinInstallTests
    ''' <summary>
    ''' Shared by both tests, as the fields are static; a random name keeps runs apart.
    ''' </summary>
    Private Shared ReadOnly Root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private Shared ReadOnly Shortcut As String = Path.Combine(Root, "Desktop", "Lightweight survey.lnk")
    Private Const RhinoKey As String = "SOFTWARE\McNeel\Rhinoceros\6.0"

    Shared Sub New()
        ' Mono's HKLM store and the desktop go to a temp folder; Mono reads both variables at first use.
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Root, "registry"))
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", Path.Combine(Root, "Desktop"))
        ' The desktop folder is created so the shortcut can be written there.
        Directory.CreateDirectory(Path.Combine(Root, "Desktop"))
    End Sub

    ' Runs the installer's Sub Main; a timer closes each message box it opens. Returns how many opened.
    Private Shared Function RunInstaller() As Integer
        Dim boxes As New List(Of Form)
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   ' A copy of the open forms is walked because closing changes
                                   ' the collection; a box seen again before it closes is counted
                                   ' once.
                                   For Each f In Application.OpenForms.Cast(Of Form).ToList()
                                       If Not boxes.Contains(f) Then boxes.Add(f)
                                       f.Close()
                                   Next
                               End Sub
            t.Start()
            ' Invoke blocks in the installer's Main while its boxes are modal; the timer ticks in
            ' their loop.
            Reflection.Assembly.Load("LwsSkinInstall").EntryPoint.Invoke(Nothing, Nothing)
        End Using
        Return boxes.Count
    End Function

    <Fact>
    Public Sub RegistersSchemeAndPutsShortcutOnDesktop()
        Using install = Registry.LocalMachine.CreateSubKey(RhinoKey & "\Install")
            install.SetValue("ExePath", "/opt/Rhino 6/System/Rhino.exe")
            install.SetValue("Path", "/opt/Rhino 6/System/")
        End Using
        Assert.Equal(0, RunInstaller())
        Assert.Equal("LightweightSurvey_Skin.rhs", Registry.GetValue("HKEY_LOCAL_MACHINE\" & RhinoKey & "\Scheme: LWS_Skin", "SkinDLLPath", Nothing))
        ' IconLocation is the test process's own executable, since the installer runs in it.
        Assert.Equal({"TargetPath=/opt/Rhino 6/System/Rhino.exe", "WindowStyle=1", "Description=Lightweight survey",
                      "WorkingDirectory=/opt/Rhino 6/System/", "IconLocation=" & Application.ExecutablePath & ", 0",
                      "Arguments=/scheme=LWS_Skin"}, File.ReadAllLines(Shortcut))
    End Sub

    <Fact>
    Public Sub MissingHostKeysShowErrorAndShortcutHoldsError()
        ' False lets the call pass when the key is already absent.
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\McNeel", False)
        Assert.Equal(1, RunInstaller())
        ' The shortcut is still written, with Error in place of both paths.
        Assert.Contains("TargetPath=Error", File.ReadAllLines(Shortcut))
        Assert.Contains("WorkingDirectory=Error", File.ReadAllLines(Shortcut))
    End Sub
End Class
