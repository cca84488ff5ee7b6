''' <summary>
''' NTP stratum levels; Unspecified (0) sends updateCompleted into fault status, and 1 is a primary
''' reference.
''' </summary>
Public Enum Stratum As Integer
    Unspecified = 0
    Primary = 1
    Secondary = 2
    Secondary3 = 3
    Secondary4 = 4
    Secondary5 = 5
    Secondary6 = 6
    Secondary7 = 7
    Secondary8 = 8
    Secondary9 = 9
    Secondary10 = 10
    Secondary11 = 11
    Secondary12 = 12
    Secondary13 = 13
    Secondary14 = 14
    Secondary15 = 15
End Enum
