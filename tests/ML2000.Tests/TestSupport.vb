Imports System.Reflection
Imports System.Text
Imports MELVANEX
Imports Xunit

''' <summary>
''' What the plug-in tests do as the explorer and the user do: start the program's data store,
''' open the module that the USB search finds, talk to it, run a window's handlers, answer its
''' boxes. The CL30 tests share this file.
''' </summary>
Friend Module TestSupport
    Friend Function StartGarveFen() As bpGarveFen
        Dim lGarveFen As New bpGarveFen
        Assert.True(lGarveFen.InitData(New cDaConn(DataProviderType.OleDb, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=garvefen.cnf;Persist Security Info=False", 1000)), lGarveFen.ErrMessage)
        Return lGarveFen
    End Function

    ''' <summary>
    ''' The USB search of frmExplorer (tmUSB_Tick, smuUSBNodeRefresh_Click): the module's system
    ''' block, its model with two parts of the firmware and XX, its config read and added to the
    ''' list, which makes the plug-in's windows.
    ''' </summary>
    Friend Function OpenUsbModule() As HwConfigBase
        Dim lGarveFen As bpGarveFen = StartGarveFen()
        Dim lUsb As bcChannelUSB = lGarveFen.CreateChannelUSB(lGarveFen.CreateCOMPortList().Select("DeviceName<>''")(0)("PortName"))
        Assert.True(lUsb.Connect(), lUsb.ErrMessage)
        Dim lProtocol As New ZaldedorProtocol
        Assert.True(lUsb.SendMessage(lProtocol.EncodeRREG(255, 0, 64)), lUsb.ErrMessage)
        Assert.True(lProtocol.Decode(lUsb.GetByteData()), lProtocol.ErrMessage)
        Dim lModel As String = RegDataUtil.AscDataToValue(esRegDataType.CHAR_TYPE, 12, lProtocol.MessageData.Substring(0, 24))
        Dim lFw() As String = RegDataUtil.AscDataToValue(esRegDataType.CHAR_TYPE, 8, lProtocol.MessageData.Substring(24, 16)).ToString.Split("."c)
        Dim lConfig As HwConfigBase = lGarveFen.NewHwConfig(lModel & "-" & lFw(0) & "." & lFw(1) & ".XX")
        Assert.NotNull(lConfig)
        lConfig.CurrentChannel = lUsb
        lConfig.StationNo = 255
        Assert.True(lConfig.ReadConfig(""), lConfig.ErrMessage)
        lGarveFen.AddHwConfigToList(lConfig)
        Return lConfig
    End Function

    ''' <summary>
    ''' Sends one command frame to the module over the config's channel and returns its reply.
    ''' </summary>
    Friend Function Raw(xConfig As HwConfigBase, xFrame As String) As String
        xConfig.CurrentChannel.ReceiveTimeout = 1000
        Assert.True(xConfig.CurrentChannel.SendMessage(Encoding.ASCII.GetBytes(xFrame & vbCr)), xConfig.CurrentChannel.ErrMessage)
        Return Encoding.ASCII.GetString(xConfig.CurrentChannel.GetByteData())
    End Function

    Friend Function ReadRegisters(xConfig As HwConfigBase, xAddr As Integer, xLength As Integer) As Byte()
        Dim lReply As String = Raw(xConfig, "#FFRREG" & xAddr.ToString("X4") & xLength.ToString("X4"))
        Return HwConfigBase.ConvValueAsciiToByte(lReply.Substring(4, xLength * 2), xLength)
    End Function

    ''' <summary>
    ''' Runs a private method or handler of a plug-in window.
    ''' </summary>
    Friend Function Run(xForm As Object, xName As String, ParamArray xArgs() As Object) As Object
        Try
            Return xForm.GetType.GetMethod(xName, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(xForm, xArgs)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    Friend Function Click(xForm As Object, xHandler As String) As Object
        Return Run(xForm, xHandler, Nothing, EventArgs.Empty)
    End Function

    ''' <summary>
    ''' Runs xAction while a timer answers its modal windows in turn: a message box by the button
    ''' named in xAnswers, a file dialog by the path named there, any other window by closing it.
    ''' Returns what each window said.
    ''' </summary>
    Friend Function Answering(xAction As Action, ParamArray xAnswers() As String) As List(Of String)
        Dim lSeen As New List(Of String)
        Dim lQueue As New Queue(Of String)(xAnswers)
        Dim lTimer As New Timer With {.Interval = 100}
        AddHandler lTimer.Tick,
            Sub()
                For Each lForm As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible AndAlso f.Tag Is Nothing).ToList()
                    lForm.Tag = "answered"
                    Dim lAnswer As String = If(lQueue.Count > 0, lQueue.Dequeue(), "OK")
                    Dim lFields As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
                    If lForm.GetType.Name = "MessageBoxForm" Then
                        lSeen.Add(CStr(lForm.GetType.GetField("msgbox_text", lFields).GetValue(lForm)))
                        Dim lButton As Button = CType(lForm.GetType.GetField("buttons", lFields).GetValue(lForm), Button()).FirstOrDefault(Function(b) b IsNot Nothing AndAlso b.Text = lAnswer)
                        If lButton Is Nothing Then
                            lSeen.Add("no button " & lAnswer)
                            lForm.Close()
                        Else
                            lButton.PerformClick()
                        End If
                    ElseIf lForm.GetType.Name = "DialogForm" Then
                        Dim lDialog As Object = lForm.GetType.GetField("owner", lFields).GetValue(lForm)
                        lSeen.Add(lForm.Text)
                        CType(GetType(FileDialog).GetField("fileNameComboBox", lFields).GetValue(lDialog), Control).Text = lAnswer
                        CType(GetType(FileDialog).GetField("openSaveButton", lFields).GetValue(lDialog), Button).PerformClick()
                    Else
                        lSeen.Add(lForm.GetType.Name)
                        lForm.Close()
                    End If
                Next
            End Sub
        lTimer.Start()
        Try
            xAction()
        Finally
            lTimer.Dispose()
        End Try
        Return lSeen
    End Function

End Module
