Imports System.Drawing.Drawing2D

Namespace FenlaRen
''' <summary>
''' The XP-style colours the buttons paint with. Brushes and pens that take a Rectangle are
''' gradients over it, from top to bottom.
''' </summary>
Public Class ColorInterface

    Private Function Gradient(ByVal r As Rectangle, ByVal c1 As Color, ByVal c2 As Color) As LinearGradientBrush
        ' A gradient needs a non-empty rectangle, however small the button.
        Return New LinearGradientBrush(New Rectangle(r.X, r.Y, Math.Max(r.Width, 1), Math.Max(r.Height, 1)), c1, c2, LinearGradientMode.Vertical)
    End Function

    ' Background behind the button.
    Public Function Brush00(ByVal r As Rectangle) As LinearGradientBrush
        Return Gradient(r, SystemColors.Window, SystemColors.Window)
    End Function
    ' Face in the normal and hovered states.
    Public Function Brush01(ByVal r As Rectangle) As LinearGradientBrush
        Return Gradient(r, Color.FromArgb(255, 255, 255), Color.FromArgb(236, 235, 230))
    End Function
    ' Side bars of the default button.
    Public Function Brush02(ByVal r As Rectangle) As LinearGradientBrush
        Return Gradient(r, Color.FromArgb(206, 231, 255), Color.FromArgb(105, 130, 238))
    End Function
    ' Side bars of the hovered button.
    Public Function Brush03(ByVal r As Rectangle) As LinearGradientBrush
        Return Gradient(r, Color.FromArgb(255, 240, 207), Color.FromArgb(229, 151, 0))
    End Function
    ' Rounded corners.
    Public Function Brush04() As SolidBrush
        Return New SolidBrush(Color.FromArgb(122, 149, 168))
    End Function
    ' Face of the pressed button.
    Public Function Brush05(ByVal r As Rectangle) As LinearGradientBrush
        Return Gradient(r, Color.FromArgb(229, 228, 221), Color.FromArgb(226, 226, 218))
    End Function
    ' Corners and face of the disabled button.
    Public Function _Brush01() As SolidBrush
        Return New SolidBrush(Color.FromArgb(216, 213, 199))
    End Function
    Public Function _Brush02() As SolidBrush
        Return New SolidBrush(Color.FromArgb(245, 244, 234))
    End Function

    ' Bottom shading of the face.
    Public Function Pen01() As Pen
        Return New Pen(Color.FromArgb(226, 223, 214))
    End Function
    Public Function Pen02() As Pen
        Return New Pen(Color.FromArgb(214, 208, 197))
    End Function
    Public Function Pen03() As Pen
        Return New Pen(Color.FromArgb(202, 198, 188))
    End Function
    ' Right shading of the face.
    Public Function Pen04(ByVal r As Rectangle) As Pen
        Return New Pen(Gradient(r, Color.FromArgb(236, 235, 230), Color.FromArgb(226, 223, 214)))
    End Function
    Public Function Pen05(ByVal r As Rectangle) As Pen
        Return New Pen(Gradient(r, Color.FromArgb(226, 223, 214), Color.FromArgb(214, 208, 197)))
    End Function
    ' Top and bottom edges of the default button.
    Public Function Pen06() As Pen
        Return New Pen(Color.FromArgb(206, 231, 255))
    End Function
    Public Function Pen07() As Pen
        Return New Pen(Color.FromArgb(188, 212, 246))
    End Function
    Public Function Pen08() As Pen
        Return New Pen(Color.FromArgb(137, 173, 228))
    End Function
    Public Function Pen09() As Pen
        Return New Pen(Color.FromArgb(105, 130, 238))
    End Function
    ' Top and bottom edges of the hovered button.
    Public Function Pen10() As Pen
        Return New Pen(Color.FromArgb(255, 240, 207))
    End Function
    Public Function Pen11() As Pen
        Return New Pen(Color.FromArgb(253, 216, 137))
    End Function
    Public Function Pen12() As Pen
        Return New Pen(Color.FromArgb(248, 178, 48))
    End Function
    Public Function Pen13() As Pen
        Return New Pen(Color.FromArgb(229, 151, 0))
    End Function
    ' Outline, and the two shades of its cut corners.
    Public Function Pen14() As Pen
        Return New Pen(Color.FromArgb(0, 60, 116))
    End Function
    Public Function Pen15() As Pen
        Return New Pen(Color.FromArgb(85, 123, 158))
    End Function
    Public Function Pen16() As Pen
        Return New Pen(Color.FromArgb(122, 149, 168))
    End Function
    ' Left shading of the pressed face.
    Public Function Pen17(ByVal r As Rectangle) As Pen
        Return New Pen(Gradient(r, Color.FromArgb(209, 204, 193), Color.FromArgb(220, 216, 207)))
    End Function
    Public Function Pen18(ByVal r As Rectangle) As Pen
        Return New Pen(Gradient(r, Color.FromArgb(220, 216, 207), Color.FromArgb(229, 228, 221)))
    End Function
    ' Top and bottom edges of the pressed button.
    Public Function Pen19() As Pen
        Return New Pen(Color.FromArgb(209, 204, 193))
    End Function
    Public Function Pen20() As Pen
        Return New Pen(Color.FromArgb(220, 216, 207))
    End Function
    Public Function Pen21() As Pen
        Return New Pen(Color.FromArgb(234, 233, 227))
    End Function
    Public Function Pen22() As Pen
        Return New Pen(Color.FromArgb(242, 241, 238))
    End Function
    ' Outline and cut corners of the disabled button.
    Public Function _Pen01() As Pen
        Return New Pen(Color.FromArgb(201, 199, 186))
    End Function
    Public Function _Pen02() As Pen
        Return New Pen(Color.FromArgb(216, 213, 199))
    End Function

End Class
End Namespace
