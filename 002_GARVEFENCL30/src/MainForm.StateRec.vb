' Declares an enum nested in the main form that names five sample states.
Imports MelvaNex1.devMeter
Imports MelvaNex1
Imports MelvaNex1.Utilities
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Members have no explicit values, so they count up from zero in declaration order.
    ''' </summary>
    Public Enum StateRec
        FirstSamp
        StartSamp
        ConfirmSamp
        RepeatSamp
        CheckSamp
    End Enum

End Class
