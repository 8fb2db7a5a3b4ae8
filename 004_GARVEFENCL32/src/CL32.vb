' Creates and holds the five configuration forms for this entry, all built when the base class
' raises OnLoaded. Each form is wired to the base's GarveFen and MyModelConfig and given a
' reference back to this object. MainForm is also registered as MyConfigForm. The read-only
' properties then hand out whichever instances the last OnLoaded created.
Imports MELVANEX

Public Class CL32
    Inherits MELVANEX.HwConfigBase

    Private mDisplay As MainForm
    Private mRTCForm As RTCForm
    Private mCompForm As CompensateForm
    Private mModemForm As ModemForm
    Private mUploadForm As UploadForm

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Each form receives GarveFen and MyModelConfig through InitData, then a back-reference to
    ''' this entry. A second OnLoaded replaces all five forms with new instances.
    ''' </summary>
    Private Sub CL32_OnLoaded() Handles MyBase.OnLoaded
        mDisplay = New MainForm()
        mDisplay.InitData(GarveFen, MyModelConfig)
        mDisplay.CL32 = Me
        ' Only the main form is registered with the base as the config form; the other four are
        ' reachable only through the properties below.
        MyConfigForm = mDisplay
        mRTCForm = New RTCForm()
        mRTCForm.InitData(GarveFen, MyModelConfig)
        mRTCForm.CL32 = Me
        mCompForm = New CompensateForm()
        mCompForm.InitData(GarveFen, MyModelConfig)
        mCompForm.CL32 = Me
        mModemForm = New ModemForm()
        mModemForm.InitData(GarveFen, MyModelConfig)
        mModemForm.CL32 = Me
        mUploadForm = New UploadForm()
        mUploadForm.InitData(GarveFen, MyModelConfig)
        mUploadForm.CL32 = Me
    End Sub

    ''' <summary>
    ''' Each of these properties returns Nothing until OnLoaded has run, because the backing fields
    ''' are assigned nowhere else.
    ''' </summary>
    Public ReadOnly Property MainDisp() As MainForm
        Get
            MainDisp = mDisplay
        End Get
    End Property
    Public ReadOnly Property RTCDisp() As RTCForm
        Get
            RTCDisp = mRTCForm
        End Get
    End Property
    Public ReadOnly Property CompDisp() As CompensateForm
        Get
            CompDisp = mCompForm
        End Get
    End Property
    Public ReadOnly Property ModemDisp() As ModemForm
        Get
            ModemDisp = mModemForm
        End Get
    End Property
    Public ReadOnly Property UploadDisp() As UploadForm
        Get
            UploadDisp = mUploadForm
        End Get
    End Property

End Class
