' Overlay form whose top-left corner sits at the screen centre, drawing blue marker lines in its
' paint handler. A zone under 5 gives a small corner and a diagonal; otherwise a square outline
' zone pixels wide is drawn. On load it adds the transparent extended style so mouse clicks pass
' through it. The floating helper button reads ZoneSize with the same threshold of 5 to choose
' between a click and a drag, so the dragged rectangle matches the drawn square.
Imports System.Drawing
Imports System.Drawing.Pen
Imports System.Math
Imports System.Diagnostics.Eventing.Reader
Imports Rhino.Render

Public Class WIN_ViewfinderForm

    Private Declare Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hwnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer

    Private Declare Function GetWindowLong Lib "user32" Alias "GetWindowLongA" (ByVal hwnd As IntPtr, ByVal nIndex As Integer) As Integer

    Private Const GWL_EXSTYLE As Integer = (-20)

    Private Const WS_EX_TRANSPARENT As Integer = &H20



    Private _zoneSize As Integer

    Public Sub New(Optional Zone As Integer = 0)
        _zoneSize = Zone

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Location = New System.Drawing.Point(My.Computer.Screen.Bounds.Width / 2, My.Computer.Screen.Bounds.Height / 2)
    End Sub

    Private Sub ViewfinderForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' OR-ing the flag into the current extended style keeps the window's other extended
            ' styles.
            SetWindowLong(Me.Handle, GWL_EXSTYLE, GetWindowLong(Me.Handle, GWL_EXSTYLE) Or WS_EX_TRANSPARENT)
        Catch ex As EntryPointNotFoundException
            ' Off Windows, user32 has no SetWindowLong: the overlay is then not click-through (the OK helper hides it before clicking).
        End Try
    End Sub

    Private Sub Form_Onpaint(sender As Object, e As EventArgs) Handles Me.Paint
        Dim p As New Pen(System.Drawing.Color.Blue, 3)
        Dim g As Graphics = Me.CreateGraphics()
        If _zoneSize < 5 Then
            g.DrawLine(p, 1, 1, 1, 20)
            g.DrawLine(p, 1, 1, 20, 0) 'haut 
            g.DrawLine(p, 1, 1, 25, 25) ' centre
        Else
            ' For zone 40 the four lines outline the square from (1,1) to (40,40).
            g.DrawLine(p, 1, 1, 1, _zoneSize)
            g.DrawLine(p, 1, 1, _zoneSize, 1) 'haut 
            g.DrawLine(p, _zoneSize, _zoneSize, 1, _zoneSize) 'gauche - bas
            g.DrawLine(p, _zoneSize, _zoneSize, _zoneSize, 1)

        End If


        p.Dispose()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' The integer is returned as a String through implicit conversion, so callers convert it back
    ''' when comparing or adding.
    ''' </summary>
    Public ReadOnly Property ZoneSize As String
        Get
            Return _zoneSize
        End Get
    End Property

End Class
