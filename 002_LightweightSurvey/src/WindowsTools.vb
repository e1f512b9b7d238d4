' Shrinks bitmaps to fit a width and height limit while keeping their aspect ratio. Images already
' within the limits are left as they are.
Imports System.Drawing
Imports Rhino.Input
Imports Rhino.Input.Custom
Imports BriveRo


Module WindowsTools
    Public Sub ResizeBitmap(ByRef bmp As Bitmap, Width As Double, Height As Double)
        If bmp.Width <= Width AndAlso bmp.Height <= Height Then
            Return
        End If
        ' The smaller ratio wins, e.g. 1000x500 into 200x200 gives 0.2 and 0.4, so the result is
        ' 200x100.
        If (Width / bmp.Width) <= (Height / bmp.Height) Then
            ResizeBitmap(bmp, (Width / bmp.Width))
        Else
            ResizeBitmap(bmp, (Height / bmp.Height))
        End If
    End Sub
    Public Sub ResizeBitmap(ByRef bmp As Bitmap, scale_factor As Double)
        Dim new_bmp As New Bitmap(CInt(bmp.Width * scale_factor), CInt(bmp.Height * scale_factor))
        Dim gr As Graphics = Graphics.FromImage(new_bmp)
        gr.DrawImage(bmp, 0, 0, new_bmp.Width + 1, new_bmp.Height + 1)
        gr.Dispose()
        ' The caller's variable now refers to the new bitmap, and the original is disposed.
        bmp.Dispose()
        bmp = new_bmp
    End Sub

End Module
