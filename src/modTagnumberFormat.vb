' Turns a 16-hex-digit tag value into display text for a chosen format and supplies a fixed sample
' string per format. formatTagnumber picks the converter. Every converter except hex parses the
' string to a 64-bit value and splits it into a 10-bit indicator (bits 47-38) and a 38-bit tag
' number. ISO 24631 also decodes the flags in the top 16 bits, and unlisted formats fall back to
' the raw hex.
Imports Agrident
Imports System.Globalization

Module modTagnumberFormat

    ' tag format constants
    Enum TAGFORMAT_CONSTANTS
        ''' <summary>
        ''' TF_HEX is 1, so the members that follow are 2 to 5.
        ''' </summary>
        TF_HEX = 1      ' 16 char tag number
        TF_ISO24631     ' 25 chars with space at position 0, 2, 4 and 31
        TF_NLIS         ' 15 chars / 41233 dec system
        TF_SHORTASCII_15    ' 15 chars
        TF_SHORTASCII_16    ' 16 chars
    End Enum

    ''' <summary>
    ''' The samples are literals, not run through the converters below.
    ''' </summary>
    Function sampleTagNumber(ByVal tagNumberFormat As TAGFORMAT_CONSTANTS) As String

        Select Case tagNumberFormat

            Case TAGFORMAT_CONSTANTS.TF_NLIS
                Return "999 000001234567"

            Case TAGFORMAT_CONSTANTS.TF_SHORTASCII_15
                Return "999000001234567"

            Case TAGFORMAT_CONSTANTS.TF_SHORTASCII_16
                Return "0999000001234567"

            Case TAGFORMAT_CONSTANTS.TF_ISO24631
                Return "1 0 00 00 0 999 000001234567" ' with 3 bits suffix

            Case TAGFORMAT_CONSTANTS.TF_HEX
                Return "8000F9C000BC614E"

            Case Else
                Return "8000F9C000BC614E"

        End Select

    End Function


    ''' <summary>
    ''' Formats outside the four cases, including TF_HEX, return the input unchanged, with neither
    ''' its length nor its case checked.
    ''' </summary>
    Function formatTagnumber(ByVal strHex As String, ByVal tagFormat As TAGFORMAT_CONSTANTS) As String
        Select Case tagFormat
            Case TAGFORMAT_CONSTANTS.TF_SHORTASCII_15
                Return strHexToStrShortAscii15(strHex)
            Case TAGFORMAT_CONSTANTS.TF_SHORTASCII_16
                Return strHexToStrShortAscii16(strHex)
            Case TAGFORMAT_CONSTANTS.TF_NLIS
                Return strHexToStrNLIS(strHex)
            Case TAGFORMAT_CONSTANTS.TF_ISO24631
                Return strHexToISO24631(strHex)
            Case Else
                Return strHex
        End Select
    End Function

    ' format 16 character hex string as ascii (short-ascii-15/short-ascii-16) tag number
    Private Function strHexToAscii(ByVal strHex As String, ByVal tagNumberFormat As TAGFORMAT_CONSTANTS) As String
        Dim u64Val As UInt64 = strHexToInt64(strHex)

        ' Example: "8000F9C000BC614E" gives indicator 999 (top 10 of the low 48 bits) and tag
        ' number 0xBC614E = 12345678, so short-ascii-15 yields "999000012345678".
        Dim u64Indicator As UInt64 = (u64Val >> 38) And CType(&H3FF, UInt64)
        Dim u64Tagnumber As UInt64 = u64Val And CType(&H3FFFFFFFFF, UInt64)

        'depending on the format
        Select Case tagNumberFormat

            Case TAGFORMAT_CONSTANTS.TF_SHORTASCII_15
                Return String.Format("{0:D3}{1:D12}", u64Indicator, u64Tagnumber)
            Case TAGFORMAT_CONSTANTS.TF_SHORTASCII_16

                'NOTE: This is all there is to the added 4th digit - no 3 plus a checksum.
                Return String.Format("{0:D4}{1:D12}", u64Indicator, u64Tagnumber)
            ' Any other format, including NLIS, puts a space between the 3-digit indicator and the
            ' 12-digit number.
            Case Else
                Return String.Format("{0:D3} {1:D12}", u64Indicator, u64Tagnumber)
        End Select
    End Function
    Private Function strHexToStrShortAscii15(ByVal strHex As String) As String
        Return strHexToAscii(strHex, TAGFORMAT_CONSTANTS.TF_SHORTASCII_15)
    End Function
    Private Function strHexToStrShortAscii16(ByVal strHex As String) As String
        Return strHexToAscii(strHex, TAGFORMAT_CONSTANTS.TF_SHORTASCII_16)
    End Function
    ' format 16 character hex string as nlis (15 digit) tag number
    Private Function strHexToStrNLIS(ByVal strHex As String) As String
        Return strHexToAscii(strHex, TAGFORMAT_CONSTANTS.TF_NLIS)
    End Function

    ' format 16 character hex string as ISO24631 tag number
    Private Function strHexToISO24631(ByVal strHex As String) As String
        Dim u64Val As UInt64 = strHexToInt64(strHex)

        Dim u64Indicator As UInt64 = (u64Val >> 38) And CType(&H3FF, UInt64)
        Dim u64Tagnumber As UInt64 = u64Val And CType(&H3FFFFFFFFF, UInt64)

        'get first 4 hex digits
        Dim uIs24631Flag As Integer = CInt((u64Val >> 48) And CType(&HFFFF, UInt64))

        Dim bIso24631 As Boolean = (uIs24631Flag And &H8000) <> 0     ' indicator bit: set = animal tag
        Dim iRetagCounter As Integer = (uIs24631Flag >> 12) And &H7
        Dim iUserField As Integer = (uIs24631Flag >> 7) And &H1F
        Dim iReserved As Integer = (uIs24631Flag >> 1) And &H3F
        Dim bStructured As Boolean = (uIs24631Flag And &H1) <> 0     ' 1=structured data

        Dim str24631 As String
        Dim strStructured As String
        If bIso24631 Then
            str24631 = "1"
        Else
            str24631 = "0"
        End If
        If bStructured Then
            strStructured = "1"
        Else
            strStructured = "0"
        End If

        Return String.Format("{0} {1} {2:D2} {3:D2} {4} {5:D3} {6:D12}", str24631, iRetagCounter, _
                iUserField, iReserved, strStructured, u64Indicator, u64Tagnumber)
    End Function

    Private Function strHexToInt64(ByVal strHex As String) As UInt64
        ' Only the first 16 characters are parsed; UInt64.Parse throws on empty or non-hex text,
        ' and shorter strings are read as smaller numbers.
        If (strHex.Length > 16) Then
            strHex = Left(strHex, 16)
        End If
        Return UInt64.Parse(strHex, System.Globalization.NumberStyles.HexNumber)
    End Function
End Module
