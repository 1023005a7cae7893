' Splits a 16-hex-digit ISO animal tag into its header flags, country code and tag number, and
' reverses the byte order of a 16-digit hex string.
Imports System
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Math

Module IsoTags

    Private Function Hex2Dec(ByVal HexString$) As Decimal
        Dim digitPos As Integer     ' position from the right
        Dim Dec As Decimal          ' To Store Dec
        For digitPos = 0 To Len(HexString) - 1
            Dec = Dec + Val("&h" & Mid(HexString, Len(HexString) - digitPos, 1)) * 16 ^ digitPos
        Next digitPos
        Hex2Dec = Dec
    End Function

    Public Sub hexToIso(ByVal hex16 As String, ByRef CountryCode As Decimal, ByRef TagNumber As Decimal, _
                                        ByRef animalTagFlag As Integer, ByRef RetaggingCounter3bits As Integer, _
                                        ByRef UserInformationField5bits As Integer, ByRef ReservedZone6bits As Integer, _
                                        ByRef flagDataBlock As Integer)
        Dim h16 As Decimal
        ' The first four hex digits hold, from the top bit down, the animal flag, a 3-bit retag
        ' counter, 5 user bits, 6 reserved bits and the data-block flag.
        h16 = Hex2Dec(Left(hex16, 4))
        animalTagFlag = IIf((System.Convert.ToInt64(h16) And 32768) <> 0, 1, 0)
        RetaggingCounter3bits = System.Convert.ToInt64(h16) >> 12 And 7
        UserInformationField5bits = System.Convert.ToInt64(h16) >> 7 And 31
        ReservedZone6bits = System.Convert.ToInt64(h16) >> 1 And 63
        flagDataBlock = IIf((System.Convert.ToInt64(h16) And 1) <> 0, 1, 0)

        h16 = Hex2Dec(Right(hex16, 12))
        ' The last 12 hex digits give 48 bits: the top 10 are the country code and the low 38
        ' (mask 2^38 - 1) the tag number.
        CountryCode = System.Convert.ToInt64(h16) >> 38
        TagNumber = System.Convert.ToInt64(h16) And 274877906943

    End Sub

    Public Function strToHex16(ByVal hexString As String) As String
        Dim strHex As String = ""
        Dim i As Integer

        For i = 1 To 8
            ' Pairs are taken from the end, so "0011223344556677" becomes "7766554433221100".
            strHex = strHex & Mid(hexString, 17 - 2 * i, 2)
        Next
        Return (strHex)
    End Function
End Module
