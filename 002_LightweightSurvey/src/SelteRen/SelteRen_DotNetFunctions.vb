Imports System.Drawing.Drawing2D
Imports System.Globalization
Imports Rhino
Imports Rhino.DocObjects

Namespace SelteRen
    ''' <summary>
    ''' A module, so that its classes are reached as SelteRen.RhinoFunctions and SelteRen.RoundedNoFocusForm.
    ''' </summary>
    Public Module SelteRen_DotNetFunctions

        Public Class RhinoFunctions
            ''' <summary>
            ''' "x, y, z" with a fixed number of decimals and a point as decimal mark, whatever the
            ''' culture, e.g. (1.5, 2, 0) with 2 decimals gives "1.50, 2.00, 0.00". It is compared
            ''' as text and written as one CSV field, so it never holds a ';'.
            ''' </summary>
            Public Shared Function LocationToString(Location As Rhino.Geometry.Point3d, Decimals As Integer) As String
                Dim f As String = "F" & Decimals
                Return Location.X.ToString(f, CultureInfo.InvariantCulture) & ", " &
                    Location.Y.ToString(f, CultureInfo.InvariantCulture) & ", " &
                    Location.Z.ToString(f, CultureInfo.InvariantCulture)
            End Function

            ''' <summary>
            ''' A length in the given unit system, in metres.
            ''' </summary>
            Public Shared Function ConvertToMeters(Value As Double, Unit As UnitSystem) As Double
                Return Value * RhinoMath.UnitScale(Unit, UnitSystem.Meters)
            End Function

            ''' <summary>
            ''' True when Layer is the parent, grandparent... of Other in the active document.
            ''' </summary>
            Public Shared Function IsParentLayer(Layer As Layer, Other As Layer) As Boolean
                Dim Parent As Layer = RhinoDoc.ActiveDoc.Layers.FindId(Other.ParentLayerId)
                While Parent IsNot Nothing
                    If Parent.Id = Layer.Id Then Return True
                    Parent = RhinoDoc.ActiveDoc.Layers.FindId(Parent.ParentLayerId)
                End While
                Return False
            End Function

            ''' <summary>
            ''' Saves the document to its file; a document never saved goes through the host's Save
            ''' command, which asks where to save it.
            ''' </summary>
            Public Shared Sub Save(doc As RhinoDoc)
                If String.IsNullOrEmpty(doc.Path) Then
                    RhinoApp.RunScript("_Save", False)
                Else
                    doc.Save()
                End If
            End Sub
        End Class

        ''' <summary>
        ''' A borderless help balloon with rounded corners, shown at a corner of its owner as soon as
        ''' it is made, without taking the focus, so the user keeps working in the owner.
        ''' </summary>
        Public Class RoundedNoFocusForm
            Inherits Form

            Public Enum CornerLocation
                TopLeft
                TopRight
                BottomLeft
                BottomRight
            End Enum

            Private Const WS_EX_NOACTIVATE As Integer = &H8000000
            Private Const WS_EX_TOPMOST As Integer = &H8

            ''' <param name="OffsetX">Distance in pixels from the owner's left or right side.</param>
            ''' <param name="OffsetY">Distance in pixels from the owner's top or bottom.</param>
            ''' <param name="Radius">Radius of the rounded corners.</param>
            ''' <param name="DisplaySeconds">The balloon closes itself after that many seconds; 0 keeps it.</param>
            ''' <param name="CloseOnClick">A click on the balloon closes it.</param>
            Public Sub New(Picture As Image, OwnerWindow As IWin32Window, Corner As CornerLocation, OffsetX As Integer, OffsetY As Integer, Radius As Integer,
                           Title As String, Message As String, DisplaySeconds As Integer, CloseOnClick As Boolean, BackgroundColor As Color)
                FormBorderStyle = FormBorderStyle.None
                ShowInTaskbar = False
                StartPosition = FormStartPosition.Manual
                BackColor = BackgroundColor
                ForeColor = Color.White
                Padding = New Padding(Radius \ 2 + 4)
                Size = New Size(320, 90)

                Dim TitleLabel As New Label With {.Text = Title, .Dock = DockStyle.Top, .AutoSize = True, .MaximumSize = New Size(300, 0), .Font = New Font(Font, FontStyle.Bold)}
                Dim MessageLabel As New Label With {.Text = Message, .Dock = DockStyle.Top, .AutoSize = True, .MaximumSize = New Size(300, 0)}
                Controls.Add(MessageLabel)
                Controls.Add(TitleLabel)
                If Picture IsNot Nothing Then
                    ' The picture fills the balloon's width under the text, keeping its proportions.
                    Dim Box As New PictureBox With {.Image = Picture, .SizeMode = PictureBoxSizeMode.Zoom, .Dock = DockStyle.Fill}
                    Controls.Add(Box)
                    Box.BringToFront()
                    Height += (Width - Padding.Horizontal) * Picture.Height \ Math.Max(Picture.Width, 1)
                End If

                Dim Outline As New GraphicsPath
                Dim d As Integer = Math.Max(Radius * 2, 1)
                Outline.AddArc(0, 0, d, d, 180, 90)
                Outline.AddArc(Width - d, 0, d, d, 270, 90)
                Outline.AddArc(Width - d, Height - d, d, d, 0, 90)
                Outline.AddArc(0, Height - d, d, d, 90, 90)
                Outline.CloseFigure()
                Region = New Region(Outline)

                ' The owner's screen rectangle, or the screen's working area when the owner is not a
                ' window of this program.
                Dim OwnerForm As Form = Nothing
                If OwnerWindow IsNot Nothing Then OwnerForm = TryCast(Control.FromHandle(OwnerWindow.Handle), Form)
                Dim r As Rectangle = If(OwnerForm IsNot Nothing, OwnerForm.Bounds, Screen.PrimaryScreen.WorkingArea)
                Select Case Corner
                    Case CornerLocation.TopLeft
                        Location = New Point(r.Left + OffsetX, r.Top + OffsetY)
                    Case CornerLocation.TopRight
                        Location = New Point(r.Right - Width - OffsetX, r.Top + OffsetY)
                    Case CornerLocation.BottomLeft
                        Location = New Point(r.Left + OffsetX, r.Bottom - Height - OffsetY)
                    Case CornerLocation.BottomRight
                        Location = New Point(r.Right - Width - OffsetX, r.Bottom - Height - OffsetY)
                End Select

                If CloseOnClick Then
                    AddHandler Click, Sub() Close()
                    For Each c As Control In Controls
                        AddHandler c.Click, Sub() Close()
                    Next
                End If
                If DisplaySeconds > 0 Then
                    Dim CloseTimer As New System.Windows.Forms.Timer With {.Interval = DisplaySeconds * 1000}
                    AddHandler CloseTimer.Tick, Sub()
                                                    CloseTimer.Dispose()
                                                    Close()
                                                End Sub
                    CloseTimer.Start()
                End If

                If OwnerForm IsNot Nothing Then
                    Show(OwnerForm)
                Else
                    Show()
                End If
            End Sub

            Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
                Get
                    Return True
                End Get
            End Property

            Protected Overrides ReadOnly Property CreateParams As CreateParams
                Get
                    Dim cp As CreateParams = MyBase.CreateParams
                    cp.ExStyle = cp.ExStyle Or WS_EX_NOACTIVATE Or WS_EX_TOPMOST
                    Return cp
                End Get
            End Property
        End Class

    End Module
End Namespace
