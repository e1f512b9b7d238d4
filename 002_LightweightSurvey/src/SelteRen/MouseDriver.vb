Namespace SelteRen
    ''' <summary>
    ''' Moves the cursor and sends clicks and drags on the X display: moves through Cursor.Position,
    ''' button presses through the XTest extension (libXtst). Where XTest can't be had, the clicks
    ''' are left out and the moves still happen.
    ''' </summary>
    Public Class MouseDriver
        Private Declare Function XOpenDisplay Lib "libX11.so.6" (DisplayName As IntPtr) As IntPtr
        Private Declare Function XSync Lib "libX11.so.6" (Display As IntPtr, Discard As Boolean) As Integer
        Private Declare Function XTestFakeButtonEvent Lib "libXtst.so.6" (Display As IntPtr, Button As UInteger, IsPress As Boolean, Delay As ULong) As Integer

        Private Shared _Display As IntPtr = IntPtr.Zero

        Public Shared Function GetMouseCursorLocation() As Point
            Return Cursor.Position
        End Function

        Public Shared Sub SetMouseCursor(X As Integer, Y As Integer)
            Cursor.Position = New Point(X, Y)
            ' Reading the position back waits until the display has moved the pointer, so a click
            ' sent next lands at the new place.
            Dim Unused As Point = Cursor.Position
        End Sub

        Public Shared Sub LeftClick()
            SendButton(1, True)
            SendButton(1, False)
        End Sub

        Public Shared Sub RightClick()
            SendButton(3, True)
            SendButton(3, False)
        End Sub

        Public Shared Sub MouseLeftDragDrop(X1 As Integer, Y1 As Integer, X2 As Integer, Y2 As Integer)
            SetMouseCursor(X1, Y1)
            SendButton(1, True)
            SetMouseCursor(X2, Y2)
            SendButton(1, False)
        End Sub

        ''' <summary>
        ''' Button 1 is the left button, 3 the right one. The event is sent on a connection of its own
        ''' and waited for.
        ''' </summary>
        Private Shared Sub SendButton(Button As UInteger, IsPress As Boolean)
            Try
                If _Display = IntPtr.Zero Then _Display = XOpenDisplay(IntPtr.Zero)
                If _Display = IntPtr.Zero Then Return
                XTestFakeButtonEvent(_Display, Button, IsPress, 0)
                XSync(_Display, False)
            Catch ex As DllNotFoundException
            Catch ex As EntryPointNotFoundException
            End Try
        End Sub
    End Class
End Namespace
