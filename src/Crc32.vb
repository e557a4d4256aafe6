Option Compare Text
#Region "Using directives"
Option Strict On
Option Explicit On
Option Infer Off
#End Region
''' <summary>
''' Computes the CRC value of a byte array when needed for side-by-side comparisons and matches.
''' </summary>
Public Class Crc32
    'Uses CRC32 formula:x32+x26+x23+x22+x16+x12+x11+x10+x8+x7+x5+x4+x2+x+1, with bit-reversed pattern.
    'Source: https://www.w3.org/TR/PNG/#samples-written-in-c
    Private Shared table() As UInteger
    Shared Sub New()

        ' Bit-reversed polynomial, so bits are shifted out low bit first.
        Dim polynomial As UInteger = 3988292384UI
        ReDim table(255)
        Dim crcVal As UInteger = 0
        ' Each entry holds one byte value after eight shift steps, so the checksum takes a whole
        ' byte per lookup.
        For i As UInteger = 0 To CUInt(table.Length) - 1UI
            crcVal = i
            For j As Integer = 8 To 1 Step -1

                If ((crcVal And 1UI) = 1UI) Then
                    crcVal = (crcVal >> 1) Xor polynomial
                Else
                    crcVal = (crcVal >> 1)
                End If
            Next

            table(CInt(i)) = crcVal
        Next
    End Sub
    ''' <summary>
    ''' The function used to obtain the UInteger, which holds the CRC.
    ''' </summary>
    ''' <param name="bytes">The byte array we read from the file or stream.</param>
    ''' <returns>A UInteger, representing the CRC of our data.</returns>
    Public Shared Function ComputeChecksum(ByVal bytes() As Byte) As UInteger
        ' Starting at all ones with a final inversion makes an empty array return 0.
        Dim crc As UInteger = UInteger.MaxValue
        For i As Integer = 0 To bytes.Length - 1
            ' Masking keeps CByte in 0 to 255.
            Dim index As Byte = CByte((crc And &HFFUI) Xor bytes(i))
            crc = ((crc >> 8) Xor table(index))
        Next
        Return Not crc
    End Function
End Class
