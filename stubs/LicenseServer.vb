' Stand-in for the vendor's purchase and licence server, which cannot be had here:
' a purchase always answers unpaid and an activation refuses every key.
Public Class LicenseServer

    Public Shared Function Purchase() As Boolean
        Return False
    End Function

    Public Shared Function Activate(ByVal key As String) As Boolean
        Return False
    End Function

End Class
