Imports MELVANEX

''' <summary>
''' The ML2000 entry that the explorer loads by reflection from its HW_Model row. Its setup
''' screens exist only after the base raises OnLoaded, so every Disp property returns Nothing until
''' then.
''' </summary>
Public Class ML2000
    Inherits HwConfigBase

    Private mDisplay As MainForm
    Private mCompForm As CompensateForm
    Private mPresetForm As PresetForm
    Private mRTCForm As RTCForm

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Each form receives GarveFen and MyModelConfig through InitData, then a back-reference to
    ''' this entry. A second OnLoaded replaces all four forms with new instances.
    ''' </summary>
    Private Sub ML2000_OnLoaded() Handles MyBase.OnLoaded
        mDisplay = New MainForm
        ' InitData builds the control arrays that the CLxx setter reads, so it runs first.
        mDisplay.InitData(GarveFen, MyModelConfig)
        mDisplay.CLxx = Me
        ' Only the main form becomes MyConfigForm; the others are shown from its menus.
        MyConfigForm = mDisplay

        mCompForm = New CompensateForm
        mCompForm.InitData(GarveFen, MyModelConfig)
        mCompForm.CLxx = Me

        mPresetForm = New PresetForm
        mPresetForm.InitData(GarveFen, MyModelConfig)
        mPresetForm.CLxx = Me

        mRTCForm = New RTCForm
        mRTCForm.InitData(GarveFen, MyModelConfig)
        mRTCForm.CL29 = Me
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

    Public ReadOnly Property PresetDisp As PresetForm
        Get
            Return mPresetForm
        End Get
    End Property

End Class
