' Builds the main form and four secondary forms once the base class raises OnLoaded, and exposes
' them through read-only properties. Each form receives the same GarveFen and MyModelConfig plus a
' back-reference to this object, so any form can reach the others through it.
Imports MELVANEX
Imports Client

Public Class CL29
    Inherits HwConfigBase

    Dim mDisplay As MainForm
    Dim mRTCForm As RTCForm
    Dim mCompForm As CompensateForm
    Dim mModemForm As ModemForm
    Dim mUploadForm As UploadForm

    ''' <summary>
    ''' On every form, InitData runs before the back-reference is set. The properties return Nothing
    ''' until this handler has run.
    ''' </summary>
    Private Sub CL29V2_OnLoaded() Handles MyBase.OnLoaded
        mDisplay = New MainForm
        mDisplay.InitData(GarveFen, MyModelConfig)
        mDisplay.CL29 = Me
        ' Only the main form becomes MyConfigForm.
        MyConfigForm = mDisplay

        mRTCForm = New RTCForm
        mRTCForm.InitData(GarveFen, MyModelConfig)
        mRTCForm.CL29 = Me

        mCompForm = New CompensateForm
        mCompForm.InitData(GarveFen, MyModelConfig)
        mCompForm.CL29 = Me

        mModemForm = New ModemForm
        mModemForm.InitData(GarveFen, MyModelConfig)
        mModemForm.CL29 = Me

        mUploadForm = New UploadForm
        mUploadForm.InitData(GarveFen, MyModelConfig)
        mUploadForm.CL29 = Me

    End Sub

    Public ReadOnly Property MainDisp As MainForm
        Get
            Return mDisplay
        End Get
    End Property

    Public ReadOnly Property RTCDisp As RTCForm
        Get
            Return mRTCForm
        End Get
    End Property

    Public ReadOnly Property CompDisp As CompensateForm
        Get
            Return mCompForm
        End Get
    End Property

    Public ReadOnly Property ModemDisp As ModemForm
        Get
            Return mModemForm
        End Get
    End Property

    Public ReadOnly Property UploadDisp As UploadForm
        Get
            Return mUploadForm
        End Get
    End Property


End Class
