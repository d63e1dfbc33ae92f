''' <summary>
''' One month of the water balance: its name, the inputs P and ETP, and the results R (reserve),
''' ETR, D (deficit) and Ex (surplus).
''' </summary>
Public Class MonthlyRecord
    Public Month As String
    Public P As Decimal
    Public ETP As Decimal
    Public R As Decimal
    Public ETR As Decimal
    Public D As Decimal
    Public Ex As Decimal

    ''' <summary>
    ''' Works the month from the reserve the month before left and the field capacity, and returns
    ''' the new reserve, which is the next month's starting reserve.
    ''' </summary>
    Public Function Calculate(ByVal previousReserve As Decimal, ByVal fieldCapacity As Decimal) As Decimal
        Dim balance As Decimal = previousReserve + P - ETP
        R = Math.Min(Math.Max(balance, 0), fieldCapacity)
        ETR = Math.Min(ETP, P + previousReserve)
        D = ETP - ETR
        Ex = Math.Max(balance - fieldCapacity, 0)
        Return R
    End Function
End Class
