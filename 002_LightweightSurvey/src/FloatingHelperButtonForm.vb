' Shows a floating button that, when pressed, hides the viewfinder overlay and replays a mouse
' action at the screen centre through the mouse driver. It then puts the cursor back where it was.
' The constructor places the button from an option: top centre, or bottom-left or bottom-right at
' three quarters of the screen height. The viewfinder's ZoneSize picks the action: a single click
' below 5, otherwise a left drag of that many pixels. SendRightClick adds a right click after
' either action.
Imports System.Drawing
Public Class FloatingHelperButtonForm
    Private _SendRightClick As Boolean

    Private _Viewfinder As WIN_ViewfinderForm
    Public Property SendRightClick As Boolean
        Get
            Return _SendRightClick
        End Get
        Set(value As Boolean)
            _SendRightClick = value
        End Set
    End Property

    Public Sub New(Viewfinder As WIN_ViewfinderForm, Optional LocationOpt As LWS_OptionsControl.OkButtonLocationEnum = LWS_OptionsControl.OkButtonLocationEnum.BottomRight, Optional SendRightClick As Boolean = True)
        InitializeComponent()
        _Viewfinder = Viewfinder
        _SendRightClick = SendRightClick
        Select Case LocationOpt
            Case LWS_OptionsControl.OkButtonLocationEnum.Top
                ' The Double from the division is narrowed to Integer implicitly, e.g. width 1920
                ' gives X 960.
                Me.Location = New System.Drawing.Point(My.Computer.Screen.Bounds.Width / 2, 0)
            Case LWS_OptionsControl.OkButtonLocationEnum.BottomLeft
                Me.Location = New System.Drawing.Point(0, My.Computer.Screen.Bounds.Height * 3 / 4)
            Case LWS_OptionsControl.OkButtonLocationEnum.BottomRight
                ' Subtracting the form width keeps the button fully on screen, e.g. 1920 - 100 =
                ' 1820 with Y = 1080 * 3 / 4 = 810.
                Me.Location = New System.Drawing.Point(My.Computer.Screen.Bounds.Width - Me.Width, My.Computer.Screen.Bounds.Height * 3 / 4)
        End Select
    End Sub

    Private Sub Form_Click(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
        ' The press's capture is released first, so the driver's press lands at the centre, not back on this button.
        Me.Capture = False
        _Viewfinder.Hide()
        ' A press in the button's top-right area, right of 80 and above 45 pixels, sends the "!"
        ' keystroke instead of any click, and the viewfinder stays hidden.
        If e.X > 80 And e.Y < 45 Then
            Rhino.RhinoApp.SendKeystrokes("!", True)
            Exit Sub
        End If

        Dim StartLocation As Point = SelteRen.MouseDriver.GetMouseCursorLocation()
        Dim newCursorLocation As New Point(My.Computer.Screen.Bounds.Width / 2, My.Computer.Screen.Bounds.Height / 2)
        ' ZoneSize comes back as a String and is converted to a number for this comparison.
        If _Viewfinder.ZoneSize < 5 Then
            SelteRen.MouseDriver.SetMouseCursor(newCursorLocation.X, newCursorLocation.Y)
            SelteRen.MouseDriver.LeftClick()
            If _SendRightClick Then
                SelteRen.MouseDriver.RightClick()
            End If
        Else
            ' The drag runs from the centre to centre plus the zone, matching the square the
            ' viewfinder draws there, e.g. (960,540) to (1000,580) for zone 40.
            SelteRen.MouseDriver.MouseLeftDragDrop(newCursorLocation.X, newCursorLocation.Y, newCursorLocation.X + _Viewfinder.ZoneSize, newCursorLocation.Y + _Viewfinder.ZoneSize)
            If _SendRightClick Then
                SelteRen.MouseDriver.RightClick()
            End If
        End If

        SelteRen.MouseDriver.SetMouseCursor(StartLocation.X, StartLocation.Y)
    End Sub
End Class
