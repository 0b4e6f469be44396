' Scales an image onto a new Bitmap with bicubic resampling, either stretched to an exact size or
' scaled by one factor so it fits inside the requested box. The caller owns the returned image;
' Nothing comes back for a Nothing input or when the bitmap cannot be built or drawn.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Public Module ImageExtensions

    Public Function Resize(image As Image, size As Size, Optional preserveAspectRatio As Boolean = True) As Image
        Dim newWidth As Integer
        Dim newHeight As Integer
        If image Is Nothing Then
            Return Nothing
        End If
        If preserveAspectRatio Then
            Dim originalWidth As Integer = image.Width
            Dim originalHeight As Integer = image.Height
            Dim percentWidth As Single = CSng(size.Width) / CSng(originalWidth)
            Dim percentHeight As Single = CSng(size.Height) / CSng(originalHeight)
            ' The smaller ratio wins so both sides fit: 400x200 into 100x100 gives 0.25 and 0.5,
            ' so 0.25 and a 100x50 result; Truncate can bring a side down to 0, and then the
            ' Bitmap constructor throws and the Catch returns Nothing.
            Dim percent As Single = If((percentHeight < percentWidth), percentHeight, percentWidth)
            newWidth = CInt(Math.Truncate(originalWidth * percent))
            newHeight = CInt(Math.Truncate(originalHeight * percent))
        Else
            newWidth = size.Width
            newHeight = size.Height
        End If
        Dim newImage As Image = Nothing
        Try
            newImage = New Bitmap(newWidth, newHeight)
            Using graphicsHandle As Graphics = Graphics.FromImage(newImage)
                graphicsHandle.InterpolationMode = InterpolationMode.HighQualityBicubic
                graphicsHandle.DrawImage(image, 0, 0, newWidth, newHeight)
            End Using
        Catch
            If newImage IsNot Nothing Then
                newImage.Dispose()
                newImage = Nothing
            End If
        End Try
        Return newImage
    End Function

End Module
