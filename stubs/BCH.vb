' Stand-in for the outside BCH library that BinaryBHC uses: a small working binary BCH code with
' only the members the program calls.
Namespace Global.ECC
    Public Enum CompareResult
        Identical
        OneBitError
        DataSyndrome
        Uncorrectable
    End Enum

    ''' <summary>
    ''' Binary BCH over GF(2^m) (m 13, primitive polynomial x^13+x^4+x^3+x+1) correcting t bit errors.
    ''' The generator is the product of the distinct minimal polynomials of a^1, a^3, ..., a^(2t-1).
    ''' </summary>
    Public Class BCH
        Implements IDisposable

        Const PRIMITIVE As Integer = &H201B
        Dim m, t, field_size As Integer
        Dim gf_exp(), gf_log() As Integer
        ' The generator's binary coefficients, highest first; its degree is m t.
        Dim generator As Integer()

        Public Sub New(m As Integer, t As Integer)
            Me.m = m
            Me.t = t
            field_size = (1 << m) - 1
            ReDim gf_exp(2 * field_size), gf_log(field_size)
            Dim x As Integer = 1
            For i = 0 To field_size - 1
                gf_exp(i) = x
                gf_exp(i + field_size) = x
                gf_log(x) = i
                x <<= 1
                If (x > field_size) Then x = x Xor PRIMITIVE
            Next

            Dim used As New HashSet(Of Integer)
            generator = {1}
            For i = 1 To 2 * t - 1 Step 2
                If (used.Contains(i)) Then Continue For
                ' The minimal polynomial of a^i: the product of (x + a^j) over the conjugates a^j.
                Dim minimal As Integer() = {1}
                Dim j As Integer = i
                Do
                    used.Add(j)
                    Dim root As Integer = gf_exp(j)
                    Dim product(minimal.Length) As Integer
                    For k = 0 To minimal.Length - 1
                        product(k) = product(k) Xor minimal(k)
                        product(k + 1) = Mul(minimal(k), root)
                    Next
                    minimal = product
                    j = (j * 2) Mod field_size
                Loop While j <> i
                Dim joined(generator.Length + minimal.Length - 2) As Integer
                For a = 0 To generator.Length - 1
                    For b = 0 To minimal.Length - 1
                        joined(a + b) = joined(a + b) Xor (generator(a) And minimal(b))
                    Next
                Next
                generator = joined
            Next
        End Sub

        Private Function Mul(a As Integer, b As Integer) As Integer
            If (a = 0 OrElse b = 0) Then Return 0
            Return gf_exp(gf_log(a) + gf_log(b))
        End Function

        Private Shared Function GetBit(data As Byte(), bit As Integer) As Integer
            Return data(bit >> 3) >> (7 - (bit And 7)) And 1
        End Function

        Private Shared Sub FlipBit(data As Byte(), bit As Integer)
            data(bit >> 3) = data(bit >> 3) Xor CByte(&H80 >> (bit And 7))
        End Sub

        ''' <summary>
        ''' The block's bits, most significant bit of byte 0 first, are the message M(x) from the
        ''' highest degree down; the code is M(x) x^(mt) mod g(x), highest first, in ceil(mt/8) bytes.
        ''' </summary>
        Public Function Encode(block As Byte()) As Byte()
            Dim n As Integer = m * t
            Dim remainder(n) As Integer
            For b = 0 To block.Length * 8 - 1
                Dim feedback As Integer = GetBit(block, b) Xor remainder(0)
                Array.Copy(remainder, 1, remainder, 0, n)
                If (feedback = 1) Then
                    For k = 0 To n - 1
                        remainder(k) = remainder(k) Xor generator(k + 1)
                    Next
                End If
            Next
            Dim code((n + 7) \ 8 - 1) As Byte
            For k = 0 To n - 1
                If (remainder(k) = 1) Then FlipBit(code, k)
            Next
            Return code
        End Function

        ''' <summary>
        ''' Checks the block against its stored code. The received word is the block's bits followed by
        ''' the m t stored code bits; its errors are found by Berlekamp-Massey and a Chien search and
        ''' flipped in place when the locator has as many roots in the word as its degree.
        ''' </summary>
        Public Function Decode(block As Byte(), stored_ecc As Byte()) As CompareResult
            If (Encode(block).SequenceEqual(stored_ecc)) Then Return CompareResult.Identical
            Dim data_bits As Integer = block.Length * 8
            Dim word_bits As Integer = data_bits + m * t
            Dim syndromes(2 * t) As Integer
            For p = 0 To word_bits - 1
                Dim bit As Integer = If(p < data_bits, GetBit(block, p), GetBit(stored_ecc, p - data_bits))
                If (bit = 1) Then
                    Dim degree As Integer = word_bits - 1 - p
                    For j = 1 To 2 * t
                        syndromes(j) = syndromes(j) Xor gf_exp((j * degree) Mod field_size)
                    Next
                End If
            Next

            ' Berlekamp-Massey: the error locator, lowest coefficient first.
            Dim locator(2 * t) As Integer
            Dim previous(2 * t) As Integer
            locator(0) = 1
            previous(0) = 1
            Dim errors As Integer = 0
            Dim shift As Integer = 1
            Dim last_discrepancy As Integer = 1
            For n = 0 To 2 * t - 1
                Dim discrepancy As Integer = syndromes(n + 1)
                For i = 1 To errors
                    discrepancy = discrepancy Xor Mul(locator(i), syndromes(n + 1 - i))
                Next
                If (discrepancy = 0) Then
                    shift += 1
                Else
                    Dim scale As Integer = gf_exp(gf_log(discrepancy) - gf_log(last_discrepancy) + field_size)
                    Dim saved As Integer() = CType(locator.Clone, Integer())
                    For i = shift To 2 * t
                        locator(i) = locator(i) Xor Mul(scale, previous(i - shift))
                    Next
                    If (2 * errors <= n) Then
                        errors = n + 1 - errors
                        previous = saved
                        last_discrepancy = discrepancy
                        shift = 1
                    Else
                        shift += 1
                    End If
                End If
            Next
            If (errors > t) Then Return CompareResult.Uncorrectable

            ' Chien search: an error at degree d makes the locator vanish at a^-d.
            Dim positions As New List(Of Integer)
            For degree = 0 To word_bits - 1
                Dim sum As Integer = 0
                For i = 0 To errors
                    If (locator(i) <> 0) Then sum = sum Xor gf_exp(gf_log(locator(i)) - (degree * i) Mod field_size + field_size)
                Next
                If (sum = 0) Then positions.Add(word_bits - 1 - degree)
            Next
            If (positions.Count <> errors) Then Return CompareResult.Uncorrectable

            Dim in_data As Boolean = False
            For Each p In positions
                If (p < data_bits) Then
                    FlipBit(block, p)
                    in_data = True
                Else
                    FlipBit(stored_ecc, p - data_bits)
                End If
            Next
            Return If(in_data, CompareResult.DataSyndrome, CompareResult.OneBitError)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
