' One month of the water balance: P and ETP in, R (reserve), ETR, D (deficit) and Ex (surplus) out.
Public Class MonthlyRecord
    Public Month As String
    Public P As Decimal
    Public ETP As Decimal
    Public R As Decimal
    Public ETR As Decimal
    Public D As Decimal
    Public Ex As Decimal

    ' Returns R, the next month's starting reserve.
    Public Function Calculate(ByVal previousReserve As Decimal, ByVal fieldCapacity As Decimal) As Decimal
        Dim balance As Decimal = previousReserve + P - ETP
        R = Math.Min(Math.Max(balance, 0), fieldCapacity)
        ETR = Math.Min(ETP, P + previousReserve)
        D = ETP - ETR
        Ex = Math.Max(balance - fieldCapacity, 0)
        Return R
    End Function
End Class
