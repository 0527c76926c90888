' Stand-in for Moserware's SecretSplitter (the library is not to be had here): Shamir secret sharing over
' GF(2^8), written from its one caller, SplitMessage.
Namespace Moserware.Security.Cryptography
    Public Class SecretSplitter
        ''' <summary>
        ''' Splits the message's UTF-8 bytes into shares "x-HEX", x from 1 to shares, any threshold of
        ''' which rebuild the message by interpolation at 0. Each byte is the constant term of its own
        ''' polynomial of degree threshold - 1 with random other coefficients.
        ''' </summary>
        Public Shared Function SplitMessage(ByVal message As String, ByVal threshold As Integer, ByVal shares As Integer) As String()
            Dim data As Byte() = System.Text.Encoding.UTF8.GetBytes(message)
            Dim coefficients(data.Length * (threshold - 1) - 1) As Byte
            Using generator As Global.System.Security.Cryptography.RandomNumberGenerator = Global.System.Security.Cryptography.RandomNumberGenerator.Create()
                generator.GetBytes(coefficients)
            End Using

            Dim result(shares - 1) As String
            For x As Integer = 1 To shares
                Dim share As New System.Text.StringBuilder(x & "-")
                For i As Integer = 0 To data.Length - 1
                    ' Horner's rule, from the highest coefficient down to the message byte.
                    Dim y As Integer = 0
                    For k As Integer = threshold - 2 To 0 Step -1
                        y = Multiply(y, x) Xor coefficients(i * (threshold - 1) + k)
                    Next
                    share.Append((Multiply(y, x) Xor data(i)).ToString("X2"))
                Next
                result(x - 1) = share.ToString()
            Next
            Return result
        End Function

        ' Multiplication in GF(2^8) with the reduction polynomial 0x11B.
        Private Shared Function Multiply(ByVal a As Integer, ByVal b As Integer) As Integer
            Dim product As Integer = 0
            While b > 0
                If (b And 1) = 1 Then product = product Xor a
                a <<= 1
                If (a And &H100) <> 0 Then a = a Xor &H11B
                b >>= 1
            End While
            Return product
        End Function
    End Class
End Namespace
