Option Strict Off
Option Explicit On

Partial Module Draw_m
    ''' <summary>
    ''' The font that a LOGFONT filled by LogFontSet describes: face, character height and weight
    ''' in device units. Font.FromLogFont cannot be used here: under Mono it takes only the
    ''' runtime's own LOGFONT type and throws InvalidCastException for this structure.
    ''' </summary>
    Public Function LogFontToFont(ByVal lf As LOGFONT) As Font
        Dim style As FontStyle = FontStyle.Regular
        If lf.lfWeight >= 700 Then style = style Or FontStyle.Bold
        If lf.lfItalic <> 0 Then style = style Or FontStyle.Italic
        If lf.lfUnderline <> 0 Then style = style Or FontStyle.Underline
        If lf.lfStrikeOut <> 0 Then style = style Or FontStyle.Strikeout
        Return New Font(If(String.IsNullOrEmpty(lf.lfFaceName), "System", lf.lfFaceName), Math.Max(1, Math.Abs(lf.lfHeight)), style, GraphicsUnit.Pixel)
    End Function

    ''' <summary>
    ''' A mouse cursor made from one of the program's icons (SCREEN, Z_plus, Z_minus), hot spot in
    ''' the middle. The icon file is handed over as a cursor file (same layout: type 2, and the hot
    ''' spot in place of planes and bit count). A Cursor built on an icon handle only works on
    ''' Windows; under Mono the X server refuses it and the program ends.
    ''' </summary>
    Public Function IconCursor(ByVal ico As Icon) As Cursor
        Dim ms As New IO.MemoryStream()
        ico.Save(ms)
        Dim b() As Byte = ms.ToArray()
        b(2) = 2
        For i As Integer = 0 To BitConverter.ToUInt16(b, 4) - 1
            Dim e As Integer = 6 + 16 * i
            Dim w As Integer = If(b(e) = 0, 256, b(e))
            Dim h As Integer = If(b(e + 1) = 0, 256, b(e + 1))
            BitConverter.GetBytes(CUShort(w \ 2)).CopyTo(b, e + 4)
            BitConverter.GetBytes(CUShort(h \ 2)).CopyTo(b, e + 6)
        Next
        Return New Cursor(New IO.MemoryStream(b))
    End Function
End Module
