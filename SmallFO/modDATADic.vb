''' <summary>
''' Status codes for check-in and check-out, and currency type codes.
''' </summary>
Public Enum enumStyleCheckIO
    enStyleCheckIn = 1
    enStyleCheckOut = 2
End Enum

Public Enum enumStyleMoney
    enStyleVND = 1
    enStyleUSD = 2
    enStyleEURO = 5
End Enum
