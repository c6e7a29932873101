''' <summary>
''' Linear interpolation helpers: the Single overload returns start + (end - start) * amount, and
''' the Color overload applies it per RGB channel, rounding through CByte, and returns an opaque
''' color, ignoring both alphas. For example, R 100 to 200 at 0.25 gives 125; amounts outside 0 to 1
''' can push a channel past 255 or below 0, making CByte throw.
''' </summary>
Module Extensions
    <Runtime.CompilerServices.Extension()>
    Public Function Lerp(start As Single, [end] As Single, amount As Single) As Single
        Return start + ([end] - start) * amount
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function Lerp(color As Color, [to] As Color, amount As Single) As Color
        Dim sr As Single = color.R
        Dim sg As Single = color.G
        Dim sb As Single = color.B

        Dim er As Single = [to].R
        Dim eg As Single = [to].G
        Dim eb As Single = [to].B

        Dim r = CByte(Lerp(sr, er, amount))
        Dim g = CByte(Lerp(sg, eg, amount))
        Dim b = CByte(Lerp(sb, eb, amount))

        Return Color.FromArgb(r, g, b)
    End Function
End Module
