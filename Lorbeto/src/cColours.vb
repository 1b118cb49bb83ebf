' cColours: the named ink colours, a Color that converts to and from System.Drawing.Color.
Namespace Lorbeto

    ''' <summary>
    ''' Holds one Color as a value type. The two widening conversions let a cColours go wherever a
    ''' Color is expected, and the reverse, with no explicit cast.
    ''' </summary>
    Public Structure cColours
        Private ReadOnly mColour As Color

        ''' <summary>
        ''' Each ink is fully opaque because three-argument FromArgb sets alpha to 255; BlueInk, for
        ''' example, is A=255, R=0, G=0, B=192.
        ''' </summary>
        Public Shared ReadOnly BlackInk As Color = Color.FromArgb(0, 0, 0)
        Public Shared ReadOnly BlueInk As Color = Color.FromArgb(0, 0, 192)
        Public Shared ReadOnly LightBlueInk As Color = Color.FromArgb(0, 128, 255)
        Public Shared ReadOnly DarkRedInk As Color = Color.FromArgb(160, 0, 0)
        Public Shared ReadOnly RedInk As Color = Color.FromArgb(224, 0, 0)
        Public Shared ReadOnly DarkGreenInk As Color = Color.FromArgb(0, 112, 0)
        Public Shared ReadOnly GreenInk As Color = Color.FromArgb(0, 168, 0)
        Public Shared ReadOnly GreyInk As Color = Color.FromArgb(128, 128, 128)
        Public Shared ReadOnly OrangeInk As Color = Color.FromArgb(232, 112, 0)
        Public Shared ReadOnly PurpleInk As Color = Color.FromArgb(128, 0, 160)
        Public Shared ReadOnly BrownInk As Color = Color.FromArgb(128, 64, 0)
        Public Shared ReadOnly PinkInk As Color = Color.FromArgb(224, 64, 160)
        Public Shared ReadOnly YellowInk As Color = Color.FromArgb(208, 192, 0)
        Public Shared ReadOnly DarkYellowInk As Color = Color.FromArgb(160, 144, 0)

        Public Sub New(ByVal Colour As Color)
            mColour = Colour
        End Sub

        ''' <summary>
        ''' Both conversions are Widening because they lose nothing: Color to cColours and back
        ''' gives the same Color again.
        ''' </summary>
        Public Shared Widening Operator CType(ByVal Ink As cColours) As Color
            Return Ink.mColour
        End Operator

        Public Shared Widening Operator CType(ByVal Colour As Color) As cColours
            Return New cColours(Colour)
        End Operator

        ''' <summary>
        ''' Uses the wrapped colour's own text, such as "Color [A=255, R=0, G=0, B=192]" for
        ''' BlueInk.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return mColour.ToString()
        End Function
    End Structure

End Namespace
