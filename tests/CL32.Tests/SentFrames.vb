Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports MELVANEX

''' <summary>
''' A module's channel that keeps the frames sent through it (GetTransparentProxy is the channel
''' to hand to the config). CL29.Tests takes this file too.
''' </summary>
Public Class SentFrames
    Inherits RealProxy

    Public ReadOnly Frames As New List(Of String)
    Private ReadOnly mChannel As bcChannel

    Public Sub New(xChannel As bcChannel)
        MyBase.New(GetType(bcChannel))
        mChannel = xChannel
    End Sub

    Public Overrides Function Invoke(xMessage As IMessage) As IMessage
        Dim lCall As IMethodCallMessage = xMessage
        If lCall.MethodName = "SendMessage" Then Frames.Add(Text.Encoding.ASCII.GetString(lCall.Args(0)).Trim)
        Return New ReturnMessage(lCall.MethodBase.Invoke(mChannel, lCall.Args), Nothing, 0, lCall.LogicalCallContext, lCall)
    End Function
End Class
