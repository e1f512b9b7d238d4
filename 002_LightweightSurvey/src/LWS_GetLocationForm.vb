''' <summary>
''' Lets the user choose how a location will be picked (a single point, a line's center or a
''' rectangle's center) by clicking one of three picture boxes. Each click stores the choice,
''' exposed read-only through LocationType, and widens the clicked box to 120 while narrowing the
''' other two to 80. The choice starts as a single point.
''' </summary>
Public Class LWS_GetLocationForm
    Public Enum GetLocationType
        GetPoint = 0
        GetLineCenter = 1
        GetRectangleCenter = 2
    End Enum
    Private _LocationType As GetLocationType
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Location = New Point(My.Computer.Screen.WorkingArea.Width - Me.Size.Width, 30)
        _LocationType = GetLocationType.GetPoint
    End Sub
    Public ReadOnly Property LocationType As GetLocationType
        Get
            Return _LocationType
        End Get
    End Property

    Private Sub PictureBoxSelectPoint_Click(sender As Object, e As EventArgs) Handles PictureBoxSelectPoint.Click
        _LocationType = GetLocationType.GetPoint

        ' All three handlers repeat this width pattern, so changing the sizes means editing each
        ' handler.
        Me.PictureBoxSelectPoint.Width = 120
        Me.PictureBoxPickLineCenter.Width = 80
        Me.PictureBoxPickRectangleCenter.Width = 80
    End Sub

    Private Sub PictureBoxPickLineCenter_Click(sender As Object, e As EventArgs) Handles PictureBoxPickLineCenter.Click
        _LocationType = GetLocationType.GetLineCenter

        Me.PictureBoxSelectPoint.Width = 80
        Me.PictureBoxPickLineCenter.Width = 120
        Me.PictureBoxPickRectangleCenter.Width = 80
    End Sub

    Private Sub PictureBoxPickRectangleCenter_Click(sender As Object, e As EventArgs) Handles PictureBoxPickRectangleCenter.Click
        _LocationType = GetLocationType.GetRectangleCenter

        Me.PictureBoxSelectPoint.Width = 80
        Me.PictureBoxPickLineCenter.Width = 80
        Me.PictureBoxPickRectangleCenter.Width = 120
    End Sub
End Class
