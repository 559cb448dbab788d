''' <summary>
''' The ECC engine's algorithms and BinaryBHC's decoding of a 512-byte sector.
''' </summary>
Public Class EccTests
    Private Shared Function Sector(seed As Integer) As Byte()
        Dim data(511) As Byte
        ' The seed fixes the bytes, so calling Sector twice with one seed gives the same sector,
        ' which the reverse-order test needs.
        Call New Random(seed).NextBytes(data)
        Return data
    End Function

    ''' <summary>
    ''' count symbols of width bits read from data, most significant bit first; past its end, zero bits.
    ''' </summary>
    Private Shared Function Symbols(data As Byte(), width As Integer, count As Integer) As IEnumerable(Of Integer)
        ' Symbol s packs bits s*width up to s*width+width-1, first bit highest, the same packing
        ' the Reed-Solomon encoder uses. At width 9 the 4096 bits of a sector make 456 symbols:
        ' the last holds one data bit and eight zero bits.
        Return Enumerable.Range(0, count).Select(
            Function(s) Enumerable.Range(s * width, width).Aggregate(0, Function(v, b) v << 1 Or If(b < data.Length * 8, data(b \ 8) >> (7 - b Mod 8) And 1, 0)))
    End Function

    ''' <summary>
    ''' The word (symbols, highest degree first) evaluated at a^j in GF(2^m) with the given primitive polynomial.
    ''' </summary>
    Private Shared Function Syndrome(word As IEnumerable(Of Integer), m As Integer, primitive As Integer, j As Integer) As Integer
        ' root becomes a^j by j multiplications by x. Each shift that carries into bit m is
        ' cancelled by XOR with the primitive polynomial.
        Dim root As Integer = 1
        For i = 1 To j
            root = root << 1 Xor If(root >> (m - 1) = 1, primitive, 0)
        Next
        Dim sum As Integer = 0
        For Each symbol In word
            ' Horner's rule: sum times root plus the next symbol. The inner loop multiplies by
            ' root one bit at a time, highest bit first, reducing after each shift.
            Dim product As Integer = 0
            For b = m - 1 To 0 Step -1
                product = product << 1 Xor If(product >> (m - 1) = 1, primitive, 0)
                If ((root >> b And 1) = 1) Then product = product Xor sum
            Next
            sum = product Xor symbol
        Next
        Return sum
    End Function

    <Theory>
    <InlineData(ecc_algorithum.hamming, 1, 9, 3)>
    <InlineData(ecc_algorithum.reedsolomon, 4, 9, 9)>
    <InlineData(ecc_algorithum.bhc, 8, 9, 13)>
    Sub Each_algorithm_gives_its_ecc_size(algorithm As ecc_algorithum, bit_error As UShort, width As Integer, size As Integer)
        ' The width only matters for Reed-Solomon: 2*4*9/8 gives 9 bytes. For the binary BCH row,
        ' 13 bytes hold 13*8 bits.
        Dim engine As New Engine(algorithm, bit_error)
        engine.SetSymbolWidth(width)
        Assert.Equal(size, engine.GetEccByteSize)
        Assert.Equal(size, engine.GenerateECC(Sector(1)).Length)
    End Sub

    <Fact>
    Sub Hamming_parity_bits_name_the_flipped_byte_and_bit()
        Dim engine As New Engine(ecc_algorithum.hamming, 1)
        Dim erased = Enumerable.Repeat(CByte(&HFF), 512).ToArray
        ' All-FF bytes have even parity and there is an even count of them, so lp and cp stay 0
        ' and the inverted code is all ones.
        Assert.Equal({&HFF, &HFF, &HFF}, engine.GenerateECC(erased).Select(Function(b) CInt(b)))
        ' Byte 0, bit 0: the even line parities and CP0, CP2, CP4 change.
        erased(0) = &HFE
        ' Index 0 has every bit clear, so the nine even line parities set lp bits 0, 2, ... 16.
        ' col ends as 01, giving cp 010101. Inverted, every byte becomes AA.
        Assert.Equal({&HAA, &HAA, &HAA}, engine.GenerateECC(erased).Select(Function(b) CInt(b)))
        ' Byte 511, bit 7: the odd line parities and CP1, CP3, CP5.
        erased(0) = &HFF
        erased(511) = &H7F
        Assert.Equal({&H55, &H55, &H55}, engine.GenerateECC(erased).Select(Function(b) CInt(b)))
    End Sub

    <Theory>
    <InlineData(9, &H211)>
    <InlineData(10, &H409)>
    Sub Reed_solomon_codeword_has_zero_syndromes(m As Integer, primitive As Integer)
        Dim engine As New Engine(ecc_algorithum.reedsolomon, 4)
        engine.SetSymbolWidth(m)
        Dim data = Sector(m)
        Dim ecc = engine.GenerateECC(data)
        ' 2t = 8 code symbols: 9 bytes hold exactly 72 bits at width 9, and 10 bytes hold 80 bits
        ' at width 10. Every a^1 to a^8 is a root of the generator, so every syndrome of the
        ' codeword is 0.
        Dim word = Symbols(data, m, (4096 + m - 1) \ m).Concat(Symbols(ecc, m, 8)).ToArray
        Assert.All(Enumerable.Range(1, 8), Sub(j) Assert.Equal(0, Syndrome(word, m, primitive, j)))
        data(100) = data(100) Xor CByte(&H10)
        word = Symbols(data, m, (4096 + m - 1) \ m).Concat(Symbols(ecc, m, 8)).ToArray
        ' One changed data symbol adds e*a^(j d) with e nonzero to each syndrome, so none can stay
        ' 0.
        Assert.Contains(Enumerable.Range(1, 8), Function(j) Syndrome(word, m, primitive, j) <> 0)
    End Sub

    <Fact>
    Sub Bch_codeword_has_zero_syndromes()
        Dim data = Sector(3)
        ' 52 code bits are 13*4. In a binary word the syndrome at a^(2j) is the square of the one
        ' at a^j, so the odd roots cover a^1 to a^8.
        Dim word = Symbols(data, 1, 4096).Concat(Symbols(New BinaryBHC With {.PARITY_BITS = 4}.GenerateECC(data), 1, 52))
        Assert.All(Enumerable.Range(1, 8), Sub(j) Assert.Equal(0, Syndrome(word, 13, &H201B, j)))
    End Sub

    <Fact>
    Sub Reverse_byte_order_reverses_the_ecc()
        Dim engine As New Engine(ecc_algorithum.reedsolomon, 4)
        Dim forward = engine.GenerateECC(Sector(5))
        engine.REVERSE_ARRAY = True
        ' The default symbol width of 9 is used.
        Assert.Equal(forward.Reverse, engine.GenerateECC(Sector(5)))
    End Sub

    <Fact>
    Sub Clean_sector_has_no_errors()
        Dim bch As New BinaryBHC With {.PARITY_BITS = 8}
        Dim data = Sector(6)
        Assert.Equal(decode_result.NoErrors, bch.ProcessECC(data, bch.GenerateECC(data)))
    End Sub

    <Theory>
    <InlineData(4)>
    <InlineData(8)>
    Sub Up_to_t_flipped_data_bits_are_corrected(t As Integer)
        Dim bch As New BinaryBHC With {.PARITY_BITS = t}
        Dim data = Sector(t)
        Dim ecc = bch.GenerateECC(data)
        Dim received = CType(data.Clone, Byte())
        For i = 0 To t - 1
            ' i Mod 8 is taken before the shift. Bytes 0, 61, ... 427 are distinct, so each flip
            ' is a separate bit error.
            received(i * 61) = received(i * 61) Xor CByte(1 << i Mod 8)
        Next
        Assert.Equal(decode_result.Correctable, bch.ProcessECC(received, ecc))
        Assert.Equal(data, received)
    End Sub

    <Fact>
    Sub Flipped_bit_in_the_stored_code_is_an_ecc_error()
        Dim bch As New BinaryBHC With {.PARITY_BITS = 4}
        Dim data = Sector(9)
        Dim ecc = bch.GenerateECC(data)
        ' The data is untouched, so the only error lies in the stored code.
        ecc(2) = ecc(2) Xor CByte(&H20)
        Assert.Equal(decode_result.EccError, bch.ProcessECC(data, ecc))
    End Sub

    <Fact>
    Sub Twice_t_flipped_bits_are_uncorrectable()
        Dim bch As New BinaryBHC With {.PARITY_BITS = 4}
        Dim data = Sector(10)
        Dim ecc = bch.GenerateECC(data)
        For i = 0 To 7
            ' Eight flips are 2t for t = 4. data itself is changed, so received must match the
            ' corrupted bytes: a failed decode must not rewrite them.
            data(i * 50 + 3) = data(i * 50 + 3) Xor CByte(&H80 >> i)
        Next
        Dim received = CType(data.Clone, Byte())
        Assert.Equal(decode_result.Uncorractable, bch.ProcessECC(received, ecc))
        Assert.Equal(data, received)
    End Sub
End Class
