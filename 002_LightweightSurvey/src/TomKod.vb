Imports System.Drawing.Imaging
Imports System.IO
Imports System.Text

Namespace TomKod

    Public Class WindowsUtilities
        ''' <summary>
        ''' A grey copy of the image, same size and transparency; the image given is left as it is.
        ''' </summary>
        Public Shared Function BWImage(img As Image) As Image
            Dim Result As New Bitmap(img.Width, img.Height, PixelFormat.Format32bppArgb)
            ' Each of red, green and blue becomes the luminance 0.3 R + 0.59 G + 0.11 B; alpha is kept.
            Dim Matrix As New ColorMatrix(New Single()() {
                New Single() {0.3F, 0.3F, 0.3F, 0, 0},
                New Single() {0.59F, 0.59F, 0.59F, 0, 0},
                New Single() {0.11F, 0.11F, 0.11F, 0, 0},
                New Single() {0, 0, 0, 1, 0},
                New Single() {0, 0, 0, 0, 1}})
            Using Attributes As New ImageAttributes, gr As Graphics = Graphics.FromImage(Result)
                Attributes.SetColorMatrix(Matrix)
                gr.DrawImage(img, New Rectangle(0, 0, img.Width, img.Height), 0, 0, img.Width, img.Height, GraphicsUnit.Pixel, Attributes)
            End Using
            Return Result
        End Function
    End Class

    Public Class TomKodHtml
        Public Enum HtmlGalleryOption
            ''' <summary>One image a row, the full width.</summary>
            Wide
            ''' <summary>A grid of three images a row.</summary>
            ThreeColumns
        End Enum

        ''' <summary>
        ''' The image encoded in the given format, as bare Base64 (the caller adds the data: prefix).
        ''' </summary>
        Public Shared Function ImageToBase64(img As Image, format As ImageFormat) As String
            Using ms As New MemoryStream
                ' A copy is saved, so an image loaded from a file of another format encodes as well.
                Using Copy As New Bitmap(img)
                    Copy.Save(ms, format)
                End Using
                Return Convert.ToBase64String(ms.ToArray)
            End Using
        End Function

        ''' <summary>
        ''' The images as embedded JPEG &lt;img&gt; tags, each with its caption under it when captions are
        ''' given (same index). Clickable wraps each image in a link to itself at full size.
        ''' </summary>
        Public Shared Function GetHtmlGalleryFromImages(images As IEnumerable(Of Image), captions As List(Of String), Clickable As Boolean, opt As HtmlGalleryOption) As String
            Dim Width As String = If(opt = HtmlGalleryOption.Wide, "99%", "32%")
            Dim Html As New StringBuilder("<div class=""gallery"">")
            Dim i As Integer = 0
            For Each img As Image In images
                Dim Src As String = "data:image/jpeg;base64," & ImageToBase64(img, ImageFormat.Jpeg)
                Dim Tag As String = "<img src=""" & Src & """ style=""width:100%""/>"
                If Clickable Then Tag = "<a href=""" & Src & """>" & Tag & "</a>"
                Html.Append("<figure style=""display:inline-block;vertical-align:top;margin:0.5%;width:" & Width & """>" & Tag)
                If captions IsNot Nothing AndAlso i < captions.Count Then
                    Html.Append("<figcaption>" & System.Net.WebUtility.HtmlEncode(captions(i)) & "</figcaption>")
                End If
                Html.Append("</figure>")
                i += 1
            Next
            Return Html.Append("</div>").ToString
        End Function
    End Class

End Namespace
