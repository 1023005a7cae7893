' Computes a 256-bin magnitude spectrum of 512 byte samples by direct summation rather than a fast
' transform. The constructor fills the per-bin angle step table that CalcDFT reads. Results land
' in m_dDFT at index k+1, and m_dMaxDFT holds the largest non-DC bin.
Imports System.Math
Public Class CDFT
    Private Const NUMSAMPLES As Integer = 512
    Private Structure DFTComplex
        Public dReal As Double
        Public dImaginaer As Double
    End Structure
    Private dwk(256) As Double
    Public m_dDFT(256) As Double
    Public m_dMaxDFT As Double

    Public Sub CalcDFT(ByRef pdData() As Byte)
        Dim i As Integer, k As Integer
        Dim DFT As Double
        Dim Real As Double
        Dim Imaginaer As Double
        Dim theta As Double
        m_dMaxDFT = 0

        For k = 0 To 255
            Real = 0.0#
            Imaginaer = 0.0#
            For i = 0 To 511
                theta = dwk(k) * i
                ' Samples are read from pdData(1) to pdData(512), so the array needs at least 513
                ' elements and element 0 is ignored.
                Real = Real + (Cos(theta) * pdData(i + 1))
                Imaginaer = Imaginaer + (Sin(theta) * pdData(i + 1))
            Next
            DFT = Math.Sqrt(Real * Real + Imaginaer * Imaginaer)
            m_dDFT(k + 1) = DFT
            ' Bin 0 is the DC term, so it is left out of the maximum.
            If k > 0 AndAlso DFT > m_dMaxDFT Then
                m_dMaxDFT = DFT
            End If
        Next

    End Sub

    Public Sub New()
        Dim iIndex As Integer
        Dim dwkBase As Double
        dwkBase = -2 * PI / NUMSAMPLES
        For iIndex = 0 To 255
            dwk(iIndex) = dwkBase * iIndex
        Next
    End Sub


End Class
