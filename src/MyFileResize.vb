Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Security

''' <summary>
''' Produces a separate 24-bit RGB bitmap and leaves InputImage unchanged.
''' </summary>
Public Class MyFileResize
    Public Shared Function ResizeImageAndConvertTo24bpp(ByVal InputImage As Image, ByVal NewWidth As Integer, ByVal NewHeight As Integer, ByVal OldHorizontalResolution As Single, ByVal OldVerticalResolution As Single) As Image
        Dim OldImage As Bitmap

        Dim OldWidth As Integer = InputImage.Width
        Dim OldHeight As Integer = InputImage.Height

        'Shrink the original image to the desired size 
        'only if it is larger than that size.
        If NewWidth < OldWidth Or NewHeight < OldHeight Then
            ' Scales to exactly the requested size, with no aspect ratio kept. If either side is
            ' smaller, both sides are set: 800x600 with a request of 1000x300 becomes 1000x300.
            OldImage = New Bitmap(InputImage, New Size(NewWidth, NewHeight))
        Else
            OldImage = New Bitmap(InputImage)
        End If

        Dim NewImage As Bitmap
        ' The new bitmap has no alpha channel, so any transparency is lost in the copy.
        If OldImage.PixelFormat <> Imaging.PixelFormat.Format24bppRgb Then

            'Create a new 24bppRgb bitmap with the same 
            'width and height.
            NewImage = New Bitmap(OldImage.Width, OldImage.Height, Imaging.PixelFormat.Format24bppRgb)

            'Obtain a graphics object to draw on the new bitmap
            Dim NewGraphics As Graphics = Graphics.FromImage(NewImage)

            'Draw the original to the new bitmap
            NewGraphics.DrawImage(OldImage, New Point(0, 0))

            'free the resources of the graphics object
            NewGraphics.Dispose()

            'free the intermediate bitmap, which is no longer needed
            OldImage.Dispose()
        Else

            'If the current image is already 24bppRgb, then 
            'it does not need to be changed
            NewImage = OldImage
        End If

        ' This is set after drawing so the resolution does not affect how the image is drawn. The
        ' caller owns and disposes the result.
        ' On Mono a file without a resolution reads 0 dpi (GDI+ gives 96), which SetResolution
        ' refuses; the new bitmap then keeps its own 96 dpi.
        If OldHorizontalResolution > 0 And OldVerticalResolution > 0 Then NewImage.SetResolution(OldHorizontalResolution, OldVerticalResolution)

        Return NewImage
    End Function

End Class
