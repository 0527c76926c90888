Namespace Passwordstate
    Public Class Crypto
        ''' <summary>The hex text of a byte array, two upper-case digits a byte.</summary>
        Public Shared Function ToHexString(ByVal bytes As Byte()) As String
            Return BitConverter.ToString(bytes).Replace("-", "")
        End Function
    End Class
End Namespace
