' Stand-in for the Windows Phone SDK (Silverlight runtime): colours, brushes and images.
Namespace System.Windows.Media

    Public Structure Color
        Public Property A As Byte
        Public Property R As Byte
        Public Property G As Byte
        Public Property B As Byte

        Public Shared Function FromArgb(a As Byte, r As Byte, g As Byte, b As Byte) As Color
            Return New Color With {.A = a, .R = r, .G = g, .B = b}
        End Function

        Public Shared Operator =(x As Color, y As Color) As Boolean
            Return x.A = y.A AndAlso x.R = y.R AndAlso x.G = y.G AndAlso x.B = y.B
        End Operator

        Public Shared Operator <>(x As Color, y As Color) As Boolean
            Return Not x = y
        End Operator
    End Structure

    Public NotInheritable Class Colors
        Public Shared ReadOnly Property Gray As Color = Color.FromArgb(255, 128, 128, 128)
        Public Shared ReadOnly Property White As Color = Color.FromArgb(255, 255, 255, 255)
    End Class

    ''' <summary>
    ''' Brush is an empty class that can be created here, unlike Silverlight, where it is abstract.
    ''' </summary>
    Public Class Brush
    End Class

    Public Class SolidColorBrush
        Inherits Brush

        Public Property Color As Color

        Public Sub New(color As Color)
            Me.Color = color
        End Sub
    End Class

End Namespace

Namespace System.Windows.Media.Imaging
    Public Class BitmapImage
        Public Property UriSource As Uri

        Public Sub New(uriSource As Uri)
            Me.UriSource = uriSource
        End Sub
    End Class
End Namespace
