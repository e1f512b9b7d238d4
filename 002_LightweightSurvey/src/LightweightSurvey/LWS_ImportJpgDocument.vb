' Imports a picture as a scaled drawing base and cuts it into per-deck pieces. RunTkCommand asks
' for an image file and hands it to ImportPictureDoc. PDF files are opened as a Rhino document.
' Any other picture is placed in a frame at the origin, scaled from a user line of known length,
' and cut by user rectangles, each of which trims a piece onto a named layer. The whole picture is
' removed at the end.
Imports Rhino
Imports Rhino.Commands
Imports Rhino.Geometry
Imports Rhino.Input
Imports System.Windows.Forms
Imports LightweightSurvey.SelteRen
Imports LightweightSurvey.SelteRen.SelteRen_DotNetFunctions

Namespace LightweightSurvey
<System.Runtime.InteropServices.Guid("3bf2465c-e3f8-4798-b747-273a9bb24789")> _
Public Class LWS_ImportJpgDocument

    Inherits SelteRenCommand

    Public Overrides ReadOnly Property EnglishName As String
        Get
            Return "LWS_ImportPictureDoc"
        End Get
    End Property

    Protected Overrides Function RunTkCommand(doc As RhinoDoc, mode As RunMode) As Result

        Dim filepath = PickImageFilePath(RhinoWindows.RhinoWinApp.MainWindow)
        Return ImportPictureDoc(doc, mode, filepath)

    End Function

    Protected Overrides ReadOnly Property CommandContextHelpUrl As String
        Get
            Return "https://wiki.selteren.example/doku.php?id=start:plugins:lightweightsurvey:lws-usermanual#lws_importpicturedoc"
        End Get
    End Property

    Public Shared Function PickImageFilePath(target As Windows.Forms.IWin32Window) As String

        Dim filepathdialog = New OpenFileDialog() With {
            .Filter = "Image Files|*.bmp;*.gif;*.jpg;*.jpeg;*.pcx;*.png;*.tif;*.tiff;*.pdf",
            .Title = "Select deck image"}
        If Not filepathdialog.ShowDialog(target) = DialogResult.OK Then
            Return Nothing
        Else
            Return filepathdialog.FileName
        End If

    End Function

    Public Shared Function ImportPictureDoc(doc As RhinoDoc, Mode As RunMode, filepath As String, Optional ShowHelp As Boolean = True) As Result

        ' Anything that is not an existing file ends the command with Cancel before any object is
        ' added.
        If Not My.Computer.FileSystem.FileExists(filepath) Then
            Return Commands.Result.Cancel
        End If
        ' PopUp starts as a plain form that is never shown, so the Close calls below work even
        ' when ShowHelp is false.
        Dim PopUp As New Form

        ' PDF files skip the scaling and cutting steps entirely; success here only means the file
        ' was opened.
        If My.Computer.FileSystem.GetFileInfo(filepath).Extension.ToLower = ".pdf" Then

            Dim WasAlreadyOpen As Boolean = False

            Dim doc1 = RhinoDoc.Open(filepath, WasAlreadyOpen)
            If IsNothing(doc1) Then
                RhinoApp.WriteLine("LWS_ImportPictureDoc failed to import the selected pdf file. Try to save it as jpg.")
                Return Commands.Result.Failure
            End If


            Return Commands.Result.Success
        End If

        Dim img As Image
        img = Image.FromFile(filepath)
        Dim origin As New Point3d(0, 0, 0)
        ' The frame size is in image pixels taken as model units, so a 2000 by 1000 pixel image
        ' becomes a 2000 by 1000 frame with its corner at the origin.
        Dim xaxis3 As New Point3d(img.Size.Width, 0, 0)


        Dim yaxis3 As New Point3d(0, img.Size.Height, 0)
        Dim pp = New Plane(origin, xaxis3, yaxis3)
        Dim pictureObjectId = doc.Objects.AddPictureFrame(pp, filepath, False, img.Size.Width, img.Size.Height, True, True)
        ' Disposing releases the file that Image.FromFile keeps open; only the size was needed.
        img.Dispose()

        Dim obj As Rhino.DocObjects.RhinoObject
        obj = doc.Objects.Find(pictureObjectId)
        Dim obj_geo = TryCast(obj.Geometry, Brep)


        LWS_Common.SetLwsTopViewAndZoomExtend(doc)

        ' Ratio stays 1 when the line or the length prompt is cancelled, so the picture is left
        ' unscaled. Example: a line drawn 500 units long with a real length of 12.5 gives 12.5 /
        ' 500 = 0.025.
        Dim ratio As Double = 1
        RhinoApp.WriteLine("Please select a line with a known length. It will be used as reference to scale the import.")
        If ShowHelp Then
            PopUp = New RoundedNoFocusForm(My.Resources.Lws_HelpShipImgScaling, RhinoWindows.RhinoWinApp.MainWindow, RoundedNoFocusForm.CornerLocation.TopRight, 50, 30, 12, "Select a line with a known length", "It will be used as reference to scale the import.", 15, True, Color.SteelBlue)
        End If
        Dim real_length As Double
        Dim line_to_measure_len As Double
        Dim curve As Line
        If RhinoGet.GetLine(curve) = Commands.Result.Success Then
            If RhinoGet.GetNumber($"Enter line's real length ({doc.ModelUnitSystem}): ", False, real_length, 0.0000001, 99999999) = Commands.Result.Success Then
                line_to_measure_len = curve.Length
                ratio = real_length / line_to_measure_len
            End If
        End If
        PopUp.Close()
        RhinoApp.WriteLine("Scale factor: " & ratio)
        ' Scaling about the origin keeps the frame's corner at 0,0 while the picture grows or
        ' shrinks to model units.
        obj.Geometry.Transform(Transform.Scale(origin, ratio))
        obj.CommitChanges()

        LWS_Common.SetLwsTopViewAndZoomExtend(doc)

        If ShowHelp Then
            PopUp = New RoundedNoFocusForm(My.Resources.Lws_HelpShipImgDeckSelection, RhinoWindows.RhinoWinApp.MainWindow, RoundedNoFocusForm.CornerLocation.TopRight, 50, 30, 12, "Select the rectangle delimiting each deck.", "Right click when done.", 30, True, Color.SteelBlue)
        End If
        ' Each pass cuts one deck; cancelling the rectangle prompt or the layer name prompt ends
        ' the loop.
        Do
            Dim rect_points() As Point3d = Nothing
            If RhinoGet.GetRectangle(rect_points) <> Commands.Result.Success Then
                Exit Do
            End If
            Dim point1 = rect_points(0)
            Dim point2 = rect_points(1)
            Dim point4 = rect_points(3)
            ' The corner opposite point1 is rebuilt from point2's X and point4's Y at Z 0, giving
            ' the rectangle on the picture's plane.
            Dim point3 = New Point3d(point2.X, point4.Y, 0)
            Dim rectangle = New Rectangle3d(pp, point1, point3)

            Dim isvalid = False
            Dim layername = doc.Layers.GetUnusedLayerName

            ' Invalid names are asked for again, with the unused name proposed above as the
            ' default.
            While Not isvalid
                If RhinoGet.GetString("Layer Name: ", True, layername) = Commands.Result.Success Then
                    isvalid = Rhino.DocObjects.Layer.IsValidName(layername)
                Else ' A cancelled name ends the cutting, as a cancelled rectangle does.
                    Exit Do
                End If
            End While
            ' An existing layer with that full path is reused; otherwise a new black layer is
            ' added.
            Dim idx = doc.Layers.FindByFullPath(layername, -1)
            If idx = -1 Then idx = doc.Layers.Add(layername, Color.Black)
            ' The rectangle is extruded 100 units and moved down 50, so the cutting solid spans Z
            ' -50 to +50 around the picture plane at Z 0.
            Dim bbrep = Rhino.Geometry.Extrusion.Create(rectangle.ToNurbsCurve.DuplicateCurve, 100, False).ToBrep()
            bbrep.Translate(0, 0, -50)
            Dim tmp = doc.Objects.AddBrep(bbrep)
            Dim attrimage = obj.Attributes
            attrimage.LayerIndex = idx
            ' Only the first trimmed piece is added to the document; a rectangle off the picture adds none.
            Dim b = obj_geo.Trim(bbrep, 0.001)
            If b.Length > 0 Then doc.Objects.Add(b(0), attrimage)
            doc.Objects.Delete(tmp, True)
        Loop
        PopUp.Close()

        ' The uncut picture is deleted, leaving only the pieces placed on deck layers.
        doc.Objects.Delete(pictureObjectId, True)
        doc.Views.Redraw()
        Return Commands.Result.Success

    End Function

End Class
End Namespace
