''' <summary>
''' NTP leap indicator codes; updateCompleted treats Alarm (3) as an unsynchronized upstream clock.
''' </summary>
Public Enum LeapIndicator As Integer
    NoWarning = 0
    LastMinute61Seconds = 1
    LastMinute59Seconds = 2
    Alarm = 3
End Enum
