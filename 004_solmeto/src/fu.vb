' Normalises number strings and turns hex colour codes into Color values. decimalSep and
' decimalSepTocka unify the decimal separator, and when that separator is the fifth character they
' divide the digits after the first two by 60 to make a fraction. hexToColor parses each channel
' through HexStringToBase10Int.
Imports solmeto.settings.solmeto.www
Imports Microsoft.Win32
Public Class fu

    Public Shared Function decimalSep(ByVal strNum As String) As String
        Dim strNew As String
        strNew = Replace(strNum, ".", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
        strNew = Replace(strNew, ",", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)

        If InStr(strNew, System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) = 5 Then

            Dim whole As String = Left(strNew, 2)
            Dim fract As String = Right(strNew, Len(strNew) - 2)
            fract = Replace(fract, ",", "")
            fract = Replace(fract, ".", "")
            Dim intFract As Integer = CInt(fract)

            ' Example: "4548.1234" gives whole "45" and fract "481234"; 481234 / 600000 =
            ' 0.80205666…, and dropping the leading "0" and separator yields "45.80205666…".
            Dim newFract As String = (intFract / (6 * 10 ^ (Len(fract) - 1))).ToString

            newFract = whole & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Right(newFract, Len(newFract) - 2)
            strNew = newFract
        End If
        Return strNew
    End Function

    Public Shared Function decimalSepTocka(ByVal strNum As String) As String
        Dim strNew As String
        strNew = Replace(strNum, ",", ".")

        If InStr(strNew, ".") = 5 Then

            Dim whole As String = Left(strNew, 2)
            Dim fract As String = Right(strNew, Len(strNew) - 2)
            fract = Replace(fract, ".", "")
            Dim intFract As Integer = CInt(fract)

            Dim newFract As String = (intFract / (6 * 10 ^ (Len(fract) - 1))).ToString

            ' Right(..., Len - 2) strips the "0" plus whichever separator ToString used, so the
            ' output always uses ".".
            newFract = whole & "." & Right(newFract, Len(newFract) - 2)
            strNew = newFract
        End If
        Return strNew
    End Function

    ' proc for converting hex color to forecolor
    Public Shared Function hexToColor(ByVal hexD As String) As Color
        ' Expects six hex digits after "#" is removed; for example, "#FF8000" gives 255, 128, 0
        ' with full alpha.
        Dim hs As String = Replace(hexD, "#", "")
        Dim h1 As String = hs.Substring(0, 2)
        Dim h2 As String = hs.Substring(2, 2)
        Dim h3 As String = hs.Substring(4, 2)

        Dim r As Integer = HexStringToBase10Int(h1)
        Dim g As Integer = HexStringToBase10Int(h2)
        Dim b As Integer = HexStringToBase10Int(h3)

        Return Color.FromArgb(r, g, b)
    End Function

    Public Shared Function HexStringToBase10Int(ByVal hex As String) As Integer
        ' Parses base 16, so "1A" becomes 26; a non-hex character throws FormatException.
        Return Convert.ToInt32(hex, 16)
    End Function

End Class
