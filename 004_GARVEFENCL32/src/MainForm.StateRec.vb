' Gives the main form a list of five named sampling states.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Members default to values 0 (FirstSamp) through 4 (CheckSamp).
    ''' </summary>
    Enum StateRec
        FirstSamp
        StartSamp
        ConfirmSamp
        RepeatSamp
        CheckSamp
    End Enum

End Class
