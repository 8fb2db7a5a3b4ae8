''' <summary>
''' Base for protocol and entity classes that holds the last error text and a cProgress instance.
''' Assigning mErrMessage directly raises no event; only SetOnErrMessage raises OnErrorMessage.
''' </summary>
Public Class cNStepBase

    Protected mErrMessage As String
    Protected mPg As New cProgress()

    Public Event OnErrorMessage As EventHandler
    Public ReadOnly Property ErrMessage() As String
        Get
            Return mErrMessage
        End Get

    End Property

    Protected Sub SetOnErrMessage(ByVal xErrString As String)
        mErrMessage = xErrString
        RaiseEvent OnErrorMessage(Me, Nothing)
    End Sub

    Public ReadOnly Property Progression() As cProgress
        Get
            Return mPg
        End Get
    End Property
End Class
