' Runs an in-place radix-2 FFT over byte samples and turns the result into a one-sided amplitude
' spectrum in percent. fftMag sets n and nu, which bitrev then reads, so bitrev only gives
' meaningful results during an fftMag call. Results go to m_dFFT starting at index 1, and
' m_dMaxFFT and m_iMaxPos record the largest non-DC bin.
Imports System.Math

Public Class CFFT
    Dim n As Integer
    Dim nu As Integer
    Public m_dMaxFFT As Double
    Public m_iMaxPos As Integer
    Public m_dFFT() As Double = New Double(256) {}

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Reverses the low nu bits of j; with nu = 3, j = 1 (001) gives 4 (100).
    ''' </summary>
    Private Function bitrev(ByVal j As Integer) As Integer
        Dim i As Integer
        Dim j1 As Integer
        Dim j2 As Integer
        Dim k As Integer
        j1 = j
        k = 0
        For i = 1 To nu
            j2 = j1 \ 2
            k = 2 * k + j1 - 2 * j2
            j1 = j2
        Next
        bitrev = k
    End Function

    Public Sub fftMag(ByRef x() As Byte)

        m_dMaxFFT = 0
        ' Element 0 of x is skipped and samples come from x(1) to x(n), so a 513-element array
        ' gives n = 512 and nu = 9; n must be a power of two for nu to be exact.
        n = x.Length - 1
        nu = CInt(Log(n) / Log(2))

        Dim theta As Double
        Dim ur As Double
        Dim i As Integer
        Dim m As Integer
        Dim stage As Integer
        Dim n2 As Integer = n \ 2
        Dim nu1 As Integer = nu - 1
        Dim ip As Integer
        Dim ui As Double
        Dim treal As Double
        Dim timag As Double
        Dim xreal(n) As Double
        Dim ximag(n) As Double
        Dim Mag(n2) As Double
        Dim wi(n) As Double
        Dim wr(n) As Double

        For i = 0 To n - 1
            xreal(i) = x(i + 1)
            ximag(i) = 0
            theta = 2 * (PI * i / n)
            wi(i) = Sin(theta)
            wr(i) = Cos(theta)
        Next i

        m = 0
        For stage = 1 To nu
            Do While (m < n)
                For i = 1 To n2
                    ' The bit-reversed group start selects the twiddle factor for this butterfly.
                    ip = bitrev(m >> nu1)
                    ur = wr(ip)
                    ui = wi(ip)
                    treal = xreal(m + n2) * ur + ximag(m + n2) * ui
                    timag = ximag(m + n2) * ur - xreal(m + n2) * ui
                    xreal(m + n2) = xreal(m) - treal
                    ximag(m + n2) = ximag(m) - timag
                    xreal(m) = xreal(m) + treal
                    ximag(m) = ximag(m) + timag
                    m = m + 1
                Next i
                ' After n2 butterflies, skip past the half already written to reach the next
                ' group.
                m = m + n2
            Loop
            m = 0
            nu1 = nu1 - 1
            n2 = n2 \ 2
        Next stage

        ' Rearrange data by bit reversing
        m = 0
        ' Results come out in bit-reversed order. Swapping only when ip > m exchanges each pair
        ' once.
        For m = 0 To n - 1
            ip = bitrev(m)
            If (ip > m) Then
                treal = xreal(m)
                timag = ximag(m)
                xreal(m) = xreal(ip)
                ximag(m) = ximag(ip)
                xreal(ip) = treal
                ximag(ip) = timag
            End If
        Next m

        Mag(0) = Sqrt(xreal(0) * xreal(0) + ximag(0) * ximag(0)) / n

        ' Define FFT Spektrum in % (100%=x(0)
        m_dFFT(1) = Mag(0) * 100
        For i = 1 To n \ 2 - 1
            ' Non-DC bins are doubled to fold in the mirrored negative-frequency half; only bins
            ' below n/2 are kept.
            Mag(i) = 2 * (Sqrt(xreal(i) * xreal(i) + ximag(i) * ximag(i)) / n)
            m_dFFT(i + 1) = Mag(i) * 100
            If m_dFFT(i + 1) > m_dMaxFFT Then
                m_dMaxFFT = m_dFFT(i + 1)
                m_iMaxPos = i
            End If
        Next i
    End Sub

End Class
