Namespace ECC_LIB
    Public Enum ecc_algorithum
        hamming
        reedsolomon
        bhc
    End Enum

    Public Enum decode_result
        NoErrors
        EccError
        Correctable
        Uncorractable
    End Enum

    ''' <summary>
    ''' Computes the ECC of one 512-byte sector with the algorithm and bit-error level of the ECC page.
    ''' </summary>
    Public Class Engine
        Dim algorithm As ecc_algorithum
        Dim bit_error As UShort
        Dim symbol_width As Integer = 9
        Dim bch As New BinaryBHC

        ''' <summary>
        ''' GenerateECC returns its bytes in reverse order when set.
        ''' </summary>
        Property REVERSE_ARRAY As Boolean

        Sub New(algorithm As ecc_algorithum, bit_error As UShort)
            Me.algorithm = algorithm
            Me.bit_error = bit_error
            bch.PARITY_BITS = bit_error
        End Sub

        ''' <summary>
        ''' Reed-Solomon symbol width in bits: 8, 9 or 10.
        ''' </summary>
        Sub SetSymbolWidth(bits As Integer)
            symbol_width = bits
        End Sub

        Function GetEccByteSize() As UShort
            Select Case algorithm
                Case ecc_algorithum.hamming
                    Return 3
                Case ecc_algorithum.reedsolomon
                    Return CUShort(Math.Ceiling(2 * bit_error * symbol_width / 8))
                Case Else
                    Return CUShort(bch.GetEccSize)
            End Select
        End Function

        Function GenerateECC(data As Byte()) As Byte()
            Dim ecc As Byte()
            Select Case algorithm
                Case ecc_algorithum.hamming
                    ecc = Hamming(data)
                Case ecc_algorithum.reedsolomon
                    ecc = ReedSolomon(data)
                Case Else
                    ecc = bch.GenerateECC(data)
            End Select
            If (REVERSE_ARRAY) Then Array.Reverse(ecc)
            Return ecc
        End Function

        ''' <summary>
        ''' NAND Hamming code of a 512-byte sector in 3 bytes. Line parity LP(2k) covers the bytes whose
        ''' index has bit k clear, LP(2k+1) those with bit k set; the column parities CP0..CP5 cover bit
        ''' positions 0,2,4,6 / 1,3,5,7 / 0,1,4,5 / 2,3,6,7 / 0-3 / 4-7. Bytes: LP7..LP0, LP15..LP8,
        ''' CP5..CP0 LP17 LP16, all inverted, so an erased sector gives FF FF FF.
        ''' </summary>
        Private Function Hamming(data As Byte()) As Byte()
            Dim col As Integer = 0
            Dim lp As Integer = 0
            For i = 0 To data.Length - 1
                col = col Xor data(i)
                If (Parity(data(i)) = 1) Then
                    For k = 0 To 8
                        lp = lp Xor (1 << (2 * k + ((i >> k) And 1)))
                    Next
                End If
            Next
            Dim cp As Integer = Parity(col And &H55) Or Parity(col And &HAA) << 1 Or Parity(col And &H33) << 2 Or
                Parity(col And &HCC) << 3 Or Parity(col And &HF) << 4 Or Parity(col And &HF0) << 5
            Dim code As Integer = Not (lp Or cp << 18)
            Return {CByte(code And &HFF), CByte(code >> 8 And &HFF), CByte(code >> 16 And &HFF)}
        End Function

        Private Shared Function Parity(value As Integer) As Integer
            Dim p As Integer = 0
            Do While value <> 0
                p = p Xor (value And 1)
                value >>= 1
            Loop
            Return p
        End Function

        ''' <summary>
        ''' Reed-Solomon over GF(2^m), m the symbol width, generator (x - a^1)(x - a^2)...(x - a^2t). The
        ''' sector's bits, most significant first, are cut into m-bit symbols (the last padded with
        ''' zero bits), first symbol highest; the ECC is the 2t symbols of M(x) x^2t mod g(x), highest
        ''' first, packed the same way.
        ''' </summary>
        Private Function ReedSolomon(data As Byte()) As Byte()
            Dim m As Integer = symbol_width
            Dim field_size As Integer = (1 << m) - 1
            Dim primitive As Integer = If(m = 8, &H11D, If(m = 9, &H211, &H409))
            Dim gf_exp(2 * field_size) As Integer
            Dim gf_log(field_size) As Integer
            Dim x As Integer = 1
            For i = 0 To field_size - 1
                gf_exp(i) = x
                gf_exp(i + field_size) = x
                gf_log(x) = i
                x <<= 1
                If (x > field_size) Then x = x Xor primitive
            Next
            Dim gf_mul = Function(a As Integer, b As Integer) If(a = 0 OrElse b = 0, 0, gf_exp(gf_log(a) + gf_log(b)))

            Dim parity_symbols As Integer = 2 * bit_error
            ' The generator's coefficients, highest first.
            Dim gen(parity_symbols) As Integer
            gen(0) = 1
            For i = 1 To parity_symbols
                For j = i To 1 Step -1
                    gen(j) = gen(j) Xor gf_mul(gen(j - 1), gf_exp(i))
                Next
            Next

            Dim data_bits As Integer = data.Length * 8
            Dim remainder(parity_symbols - 1) As Integer
            For s = 0 To (data_bits + m - 1) \ m - 1
                Dim symbol As Integer = 0
                For b = s * m To s * m + m - 1
                    symbol <<= 1
                    If (b < data_bits) Then symbol = symbol Or (data(b >> 3) >> (7 - (b And 7)) And 1)
                Next
                Dim feedback As Integer = symbol Xor remainder(0)
                For j = 0 To parity_symbols - 2
                    remainder(j) = remainder(j + 1) Xor gf_mul(feedback, gen(j + 1))
                Next
                remainder(parity_symbols - 1) = gf_mul(feedback, gen(parity_symbols))
            Next

            Dim ecc((parity_symbols * m + 7) \ 8 - 1) As Byte
            For b = 0 To parity_symbols * m - 1
                If ((remainder(b \ m) >> (m - 1 - b Mod m) And 1) = 1) Then ecc(b >> 3) = ecc(b >> 3) Or CByte(&H80 >> (b And 7))
            Next
            Return ecc
        End Function
    End Class
End Namespace
