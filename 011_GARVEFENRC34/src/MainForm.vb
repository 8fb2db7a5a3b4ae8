' Declares the state of a Windows Forms main window: a protocol object, model and hardware
' configuration, several info objects whose events the form can handle, a countdown integer and a
' channel object.
Imports MELVANEX
Imports System.Threading
Imports System.IO.Ports
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Dim mProtocol As ZaldedorProtocol
    Dim mGarveFen As bpGarveFen
    Dim mModelConfig As ModelConfig
    ''' <summary>
    ''' Fields declared WithEvents can have their events bound by Handles clauses in this partial
    ''' class; the three Dim fields above cannot, so any events they raise would need AddHandler.
    ''' </summary>
    Private WithEvents mHwConfig As RC34
    Private WithEvents mSystem As bcSystemInfo
    Private WithEvents mLocal As bcLocalInfo
    Private WithEvents mRemote As bcRemoteInfo
    Private WithEvents mNetwork As bcNetworkInfo
    Private WithEvents mSerial As bcSerialInfo
    Private WithEvents mModem As bcModemInfo
    Private WithEvents mScript As bcScriptInfo
    Private WithEvents mGroup As bcGroupInfo
    Private WithEvents mDbase As bcDatabaseInfo
    Private WithEvents mDport As bcDataportInfo
    Private mRebootTicksLeft As Integer
    Private mLanPort As bcChannelUDP

    Private components As System.ComponentModel.IContainer

End Class
