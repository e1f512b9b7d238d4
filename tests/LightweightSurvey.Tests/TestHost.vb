Imports System.IO
Imports LightweightSurvey.LightweightSurvey

''' <summary>
''' Does the host's part for the tests, behind the licence: one plug-in for the run, created and joined as the host
''' does after a passed check (OnLoadAfterLicenseValidation), a fresh document per test, commands run through
''' RhinoApp.RunScript with the prompts' answers on standard input, and dialogs filled by a timer that finds the open form.
''' </summary>
Public Module TestHost
    Private _plugIn As LightweightSurveyPlugIn

    Public ReadOnly Property PlugIn As LightweightSurveyPlugIn
        Get
            If _plugIn Is Nothing Then
                _plugIn = New LightweightSurveyPlugIn()
                CallPrivate(_plugIn, "OnLoadAfterLicenseValidation")
            End If
            Return _plugIn
        End Get
    End Property

    ''' <summary>The plug-in's own settings (My.Settings is Friend).</summary>
    Public ReadOnly Property Settings As Object
        Get
            Return GetType(LightweightSurveyPlugIn).Assembly.GetType("LightweightSurvey.My.MySettings").GetProperty("Default").GetValue(Nothing)
        End Get
    End Property

    Public Sub ResetLicence()
        Settings("ProductKey") = ""
        Settings("ActivationEmail") = ""
        Settings.Save()
        PersistentSettings.RhinoAppSettings.SetBool("SelteRenLicenseMode", False)
    End Sub

    ''' <summary>Calls a non-public instance method by name.</summary>
    Public Function CallPrivate(target As Object, name As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).Invoke(target, args)
    End Function

    ''' <summary>A new empty document, saved to a temp folder when a file name is given.</summary>
    Public Function NewDoc(Optional fileName As String = Nothing) As RhinoDoc
        Dim p = PlugIn
        Dim doc = RhinoDoc.Create(Nothing)
        If fileName IsNot Nothing Then doc.SaveAs(Path.Combine(TempDir(), fileName))
        Return doc
    End Function

    Public Function TempDir() As String
        Dim dir = Path.Combine(Path.GetTempPath(), "lws-tests", Path.GetRandomFileName())
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ''' <summary>Adds a deck: a layer carrying LWS_DeckLayerData, as the deck form writes it.</summary>
    Public Function AddDeck(doc As RhinoDoc, name As String, origin As Point3d, ParamArray rooms As String()) As Rhino.DocObjects.Layer
        Dim index = doc.Layers.Add(name, Color.Blue)
        Dim deck As New LWS_DeckLayerData With {.DeckName = name, .OriginPoint3D = origin, .Rooms = New List(Of String)(rooms)}
        LWS_DeckLayerData.WriteToLayer(doc.Layers(index), deck)
        Return doc.Layers(index)
    End Function

    ''' <summary>Adds a mass point on the deck's mass point layer through the plug-in's own call.</summary>
    Public Function AddMassPoint(doc As RhinoDoc, deck As String, typeName As String, multiplier As Short, name As String, room As String, mass As Decimal, qty As Decimal, location As Point3d) As Rhino.DocObjects.RhinoObject
        Dim data As New MassPointData(deck) With {.Name = name, .RoomName = room, .Qty = qty, .LocalMassValue = mass,
            .MPType = New LWS_TypeList.MasspointType With {.Name = typeName, .Multiplier = multiplier}}
        LWS_RefreshCommand.FixDocument(doc, False) ' the mass point sublayers, made first as by the add command
        Return MassPointData.AddMassPointObject(doc, data, location, LWS_DeckLayerData.GetLayerDataFromDeckName(doc, deck).MassPointLayerIndex(doc))
    End Function

    ''' <summary>Runs a command line as the host does, with the given answers on standard input; returns what it printed.</summary>
    Public Function Run(command As String, ParamArray answers As String()) As String
        Return Printed(Sub() RhinoApp.RunScript(command, True), New StringReader(String.Join(vbLf, answers) & vbLf))
    End Function

    ''' <summary>Does what the user does (a command, a click...), with input, when given, on standard input; returns what it printed.</summary>
    Public Function Printed(act As Action, Optional input As TextReader = Nothing) As String
        Dim output As New StringWriter()
        Dim oldOut = Console.Out
        Console.SetOut(output)
        If input IsNot Nothing Then Console.SetIn(input)
        Try
            act()
        Finally
            Console.SetOut(oldOut)
        End Try
        Return output.ToString()
    End Function

    ''' <summary>
    ''' Once a visible form that matches shows up (while the code under test waits in ShowDialog, or after a Show),
    ''' runs fill on it. The timer runs on the test's own thread through the modal message loop.
    ''' </summary>
    Public Sub WhenFormShows(match As Func(Of Form, Boolean), fill As Action(Of Form))
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim f = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Visible AndAlso match(x))
                               If f Is Nothing Then Exit Sub
                               t.Stop()
                               t.Dispose()
                               fill(f)
                           End Sub
        t.Start()
    End Sub

    Public Sub WhenFormShows(Of T As Form)(fill As Action(Of T))
        WhenFormShows(Function(f) TypeOf f Is T, Sub(f) fill(CType(f, T)))
    End Sub

    ''' <summary>Answers the next dialog so titled: types text in its text box, clicks button.</summary>
    Public Sub Answer(title As String, button As String, Optional text As String = Nothing)
        WhenFormShows(Function(f) f.Text = title AndAlso f.Tag Is Nothing, Sub(f)
            f.Tag = title
            If text IsNot Nothing Then f.Controls.OfType(Of TextBox).First().Text = text
            Click(f, button)
        End Sub)
    End Sub

    ''' <summary>Finds a control of the form by name or, failing that, by its text.</summary>
    Public Function Find(parent As Control, nameOrText As String) As Control
        For Each c As Control In parent.Controls
            If c.Name = nameOrText OrElse c.Text = nameOrText Then Return c
            Dim inner = Find(c, nameOrText)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    ''' <summary>Clicks a control found by name or text, as a user's click does.</summary>
    Public Sub Click(parent As Control, nameOrText As String)
        Dim c = Find(parent, nameOrText)
        If c Is Nothing Then Throw New InvalidOperationException("No control " & nameOrText & " on " & parent.Text)
        If TypeOf c Is Button Then
            CType(c, Button).PerformClick()
        Else
            c.GetType().GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {EventArgs.Empty})
        End If
    End Sub

    ''' <summary>Pumps the message loop for a while, so timers and posted work run.</summary>
    Public Sub Pump(Optional milliseconds As Integer = 300)
        Dim until = DateTime.Now.AddMilliseconds(milliseconds)
        While DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

End Module
