Imports System.Runtime.CompilerServices

Public Module BitmapExtensions

    ''' <summary>
    ''' The colour of the four corner pixels when they all match, which is taken as the image's
    ''' background; Color.Transparent when they differ.
    ''' </summary>
    <Extension()> _
    Public Function GetBackgroundColour(ByVal Image As Bitmap) As Color

        Dim Corner As Color = Image.GetPixel(0, 0)
        Dim Others As Color() = {Image.GetPixel(Image.Width - 1, 0), _
                                 Image.GetPixel(0, Image.Height - 1), _
                                 Image.GetPixel(Image.Width - 1, Image.Height - 1)}

        ' GetPixel returns unnamed colours, so they are compared by value.
        If Others.All(Function(Other) Other.ToArgb = Corner.ToArgb) Then Return Corner
        Return Color.Transparent

    End Function

End Module
