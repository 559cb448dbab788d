' Wraps a BCH encoder and decoder with M fixed at 13 and a settable T, producing ECC bytes for a
' block and mapping decode comparisons onto decode_result values. Each call builds and disposes
' its own BCH instance from the current fields, so PARITY_BITS should be set before GenerateECC or
' ProcessECC.
Imports ECC

Namespace ECC_LIB
    Public Class BinaryBHC
        Dim BCH_CONST_M As Integer = 13
        Dim BCH_CONST_T As Integer
        ''' <summary>
        ''' Reads and writes BCH_CONST_T directly, so it sets the T given to every new BCH instance.
        ''' </summary>
        Property PARITY_BITS As Integer
            Get
                Return BCH_CONST_T
            End Get
            Set
                BCH_CONST_T = Value
            End Set
        End Property
        ''' <summary>
        ''' Maps PARITY_BITS to an ECC byte count; for example, 8 gives 13. Any value other than the
        ''' six listed returns -1.
        ''' </summary>
        Function GetEccSize() As Integer
            Select Case PARITY_BITS
                Case 1
                    Return 2
                Case 2
                    Return 4
                Case 4
                    Return 7
                Case 8
                    Return 13
                Case 10
                    Return 17
                Case 14
                    Return 23
            End Select
            Return -1
        End Function
        Function GenerateECC(block As Byte()) As Byte()
            Dim ret As Byte()
            Using bch As New BCH(BCH_CONST_M, BCH_CONST_T)
                ret = bch.Encode(block)
            End Using
            Return ret
        End Function
        Function ProcessECC(ByRef block As Byte(), ByRef stored_ecc As Byte()) As decode_result
            Using bch As New BCH(BCH_CONST_M, BCH_CONST_T)
                ' A one-bit comparison result is reported as EccError, while a data syndrome is
                ' reported as Correctable.
                Select Case bch.Decode(block, stored_ecc)
                    Case CompareResult.Identical
                        Return decode_result.NoErrors
                    Case CompareResult.OneBitError
                        Return decode_result.EccError
                    Case CompareResult.DataSyndrome
                        Return decode_result.Correctable
                    Case Else
                        Return decode_result.Uncorractable
                End Select
            End Using
        End Function
    End Class

End Namespace
