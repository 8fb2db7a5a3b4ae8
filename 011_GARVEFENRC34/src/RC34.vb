' Creates the main, modem, RTC and about forms when the base class raises OnLoaded, gives each the
' shared GarveFen and MyModelConfig plus a reference back to this object, and exposes them
' read-only. Only the main form is assigned to MyConfigForm.
Imports MELVANEX

Public Class RC34
    Inherits HwConfigBase
    Private mDisplay As MainForm
    Private mModemFrm As frmModem
    Private mRTCFrm As frmRTC
    Private mAboutFrm As frmAbout

    Private Sub RC34_OnLoaded() Handles MyBase.OnLoaded
        mDisplay = New MainForm
        mDisplay.InitData(Me.GarveFen, Me.MyModelConfig)
        mDisplay.RC34 = Me
        MyConfigForm = mDisplay

        mModemFrm = New frmModem
        mModemFrm.InitData(Me.GarveFen, Me.MyModelConfig)
        mModemFrm.RC34 = Me

        mRTCFrm = New frmRTC
        mRTCFrm.InitData(Me.GarveFen, Me.MyModelConfig)
        mRTCFrm.RC34 = Me

        mAboutFrm = New frmAbout
        mAboutFrm.InitData(Me.GarveFen, Me.MyModelConfig)
        mAboutFrm.RC34 = Me

    End Sub

    ''' <summary>
    ''' Each of these properties returns Nothing until the OnLoaded handler has run, because the
    ''' fields are assigned only there.
    ''' </summary>
    Public ReadOnly Property MainDisp As MainForm
        Get
            Return mDisplay
        End Get
    End Property

    Public ReadOnly Property ModemFrm As frmModem
        Get
            Return mModemFrm
        End Get
    End Property

    Public ReadOnly Property RTCFrm As frmRTC
        Get
            Return mRTCFrm
        End Get
    End Property

    Public ReadOnly Property AboutFrm As frmAbout
        Get
            Return mAboutFrm
        End Get
    End Property
End Class
