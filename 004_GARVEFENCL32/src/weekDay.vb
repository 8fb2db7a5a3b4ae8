''' <summary>
''' The days of the week in the column order of the record table that drawTableRec draws, Sunday
''' first; the bit order of the week check boxes is the same.
''' </summary>
Friend Enum weekDay
    Sunday
    Monday
    Tuesday
    Wednesday
    Thursday
    Friday
    Saturday
End Enum
