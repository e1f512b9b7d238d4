''' <summary>
''' Does the CAD host's part and no more: loads the plug-in as the host does (its licence check runs), then opens the
''' document named on the command line (or creates it there), so that the plug-in's data in it is read, runs each line of
''' standard input as a command line, and closes the document at the end of input. The host is a native program, so the
''' plug-in has no managed entry assembly: the host's work runs in an app domain of its own, where
''' Assembly.GetEntryAssembly is Nothing.
''' </summary>
Module Program
    Function Main(args As String()) As Integer
        If args.Length <> 1 Then
            Console.Error.WriteLine("Usage: LightweightSurvey.Host.exe <document.3dm>   (command lines on standard input)")
            Return 2
        End If
        Dim domain = AppDomain.CreateDomain("Host", Nothing, AppDomain.CurrentDomain.SetupInformation)
        domain.SetData("DocumentPath", IO.Path.GetFullPath(args(0)))
        domain.DoCallBack(AddressOf RunHost)
        Return CInt(domain.GetData("ExitCode"))
    End Function

    Private Sub RunHost()
        Dim path = CStr(AppDomain.CurrentDomain.GetData("DocumentPath"))
        Dim plugInId As Guid
        PlugIns.PlugIn.LoadPlugIn(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LightweightSurvey.dll"), plugInId)
        Dim doc As RhinoDoc
        If IO.File.Exists(path) Then
            doc = RhinoDoc.Open(path, False)
            If doc Is Nothing Then
                AppDomain.CurrentDomain.SetData("ExitCode", 1)
                Return
            End If
        Else
            doc = RhinoDoc.Create(Nothing)
            doc.SaveAs(path)
        End If
        Dim line = Console.ReadLine()
        While line IsNot Nothing
            RhinoApp.RunScript(line, True)
            line = Console.ReadLine()
        End While
        doc.Dispose()
        AppDomain.CurrentDomain.SetData("ExitCode", 0)
    End Sub
End Module
