' Manages hardware configurations for register-based devices. InitData loads the model and
' register-datatype tables. A model ID is then masked, found in the model table and turned into a
' cached ModelConfig backed by that model's own .rgt database, opened through Jet OLE DB. From a
' ModelConfig the class creates the configured HwConfigBase subclass by reflection, initialises
' it, and fills its register data either from an existing file or from a blank table. It saves
' back to that file or to a fresh copy of the template. Configs are tracked only once passed to
' AddHwConfigToList, and a separate collection holds serial and USB channels, whose available
' ports CreateCOMPortList reads from the Windows registry.
Imports System.Io.File
Imports System.IO.Path
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Data
Imports System.IO
Imports System.IO.Ports
Public Class bpGarveFen
    Inherits cNStepBase

#Region "Class: Module Variables and Const"
    ''' <summary>
    ''' Filled by InitData and keyed on Model_ID, so LoadModelConfig can find a masked model ID with
    ''' Rows.Find.
    ''' </summary>
    Private mdtHwModel As DataTable
    ''' <summary>
    ''' Filled by InitData and keyed on Reg_Datatype; here it is only handed out through
    ''' RegDatatypeMapDT.
    ''' </summary>
    Private mdtRegDataTypeMap As DataTable
    ''' <summary>
    ''' Cache of loaded ModelConfig objects, keyed by the Model_ID taken from the matching
    ''' model-table row.
    ''' </summary>
    Private mModelConfigs As New Collection
    ''' <summary>
    ''' Tracked HwConfigBase objects, keyed by the string form of the ConfigID that
    ''' AddHwConfigToList assigns.
    ''' </summary>
    Private mHwConfigs As New Collection
    ''' <summary>
    ''' Communication channels keyed by channel Name, so two channels can never share a name.
    ''' </summary>
    Private mChannels As New Collection

    Public Const FileType_RegisterTemplate As String = "rgt"
    Public Const FileType_RegisterData As String = "rgd"
    Public Const TemplateFile_RegisterData As String = "RegData.tpl"

    ''' <summary>
    ''' Prefix of every OLE DB connection string built here; the database file path and ";Persist
    ''' Security Info=False" are appended to it.
    ''' </summary>
    Private Const access32 As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
    ''' <summary>
    ''' Chosen instead of access32 whenever Is64BitOperatingSystem is true.
    ''' </summary>
    Private Const access64 As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="

#End Region

    'Running NUmber
    Public HwConfigID_RunningNo As Integer = 0

#Region "Class: Constructor and Destructor"

    ''' <summary>
    ''' Must run before any model lookup, because LoadModelConfig searches mdtHwModel. Returns False
    ''' and copies the connection's error text into mErrMessage if either table fails to fill, and
    ''' the second table is not loaded when the first fails.
    ''' </summary>
    Public Function InitData(ByVal xDC As cDaConn) As Boolean
        mdtHwModel = New DataTable("HW_Model")
        If xDC.FillSelectData(mdtHwModel) = False Then
            mErrMessage = xDC.ErrMessage
            Return False
        End If
        ' The primary key is what makes mdtHwModel.Rows.Find usable in LoadModelConfig.
        mdtHwModel.PrimaryKey = New DataColumn() {mdtHwModel.Columns("Model_ID")}

        mdtRegDataTypeMap = New DataTable("RegDataType_map")
        If xDC.FillSelectData(mdtRegDataTypeMap) = False Then
            mErrMessage = xDC.ErrMessage
            Return False
        End If
        mdtRegDataTypeMap.PrimaryKey = New DataColumn() {mdtRegDataTypeMap.Columns("Reg_Datatype")}

        Return True
    End Function

#End Region

    Public ReadOnly Property RegDatatypeMapDT As DataTable
        Get
            Return mdtRegDataTypeMap
        End Get
    End Property
    Public ReadOnly Property HwModelTB As DataTable
        Get
            Return mdtHwModel
        End Get
    End Property

#Region "Class: Module Loader for XML - ModelConfig"
    Public ReadOnly Property LoadedModelConfigs As Collection
        Get
            Return mModelConfigs
        End Get
    End Property
    ''' <summary>
    ''' Serves a cached ModelConfig when the given ID is already a key in mModelConfigs, otherwise
    ''' loads and caches it. Returns Nothing with mErrMessage set on failure.
    ''' </summary>
    Public Function GetModelConfig(ByVal xModelID As String) As ModelConfig
        If mModelConfigs.Contains(xModelID) = True Then
            Return mModelConfigs.Item(xModelID)
        End If

        Return LoadModelConfig(xModelID)
    End Function
    ''' <summary>
    ''' Masks the last dotted part of the segment after the first dash. For example, "AB-12.34.567"
    ''' gives "AB-12.34.XXX". Any dash segments after the second, and any dotted parts after the
    ''' third, are dropped. Input without a dash, or with fewer than three dotted parts, returns
    ''' Nothing.
    ''' </summary>
    Private Function WisModelConv(ByVal xModelID As String) As String
        Dim tA() As String = xModelID.Split("-"c)
        If tA.Length < 2 Then
            Return Nothing
        End If
        Dim tResp As String = tA(0)
        tA = tA(1).Split("."c)
        If tA.Length < 3 Then
            Return Nothing
        End If
        Dim tLen As UInt16 = tA(2).Length
        Dim tS As String = ""
        For i As Integer = 0 To tLen - 1
            tS = tS & "X"
        Next
        tA(2) = tS

        Return tResp & "-" & tA(0) & "." & tA(1) & "." & tA(2)
    End Function
    ''' <summary>
    ''' Masks the ID, finds its model row, and opens the model's .rgt database. It then lets a new
    ''' ModelConfig initialise itself from that connection and copies the row's fields into it
    ''' before caching.
    ''' </summary>
    Private Function LoadModelConfig(ByVal xModelID As String) As ModelConfig

        'Validate Model ID by Clear Product Letter
        Dim tS As String = WisModelConv(xModelID)
        If tS = Nothing Then
            mErrMessage = "Model is not found."
            Return Nothing
        End If

        Dim tRow As DataRow = mdtHwModel.Rows.Find(tS)
        If tRow Is Nothing Then
            mErrMessage = "Model is not found."
            Return Nothing
        End If

        Dim tBc As New bcHwModel(tRow)

        Dim tDC As cDaConn = Nothing
        Try
            ' The register template database is expected at <application
            ' folder>\<Model_Name>\<Model_Name>.rgt.
            Dim tAccessName As String = My.Application.Info.DirectoryPath & "\" & tBc.Model_Name & "\" & tBc.Model_Name & ".rgt"
            If System.Environment.Is64BitOperatingSystem = False Then
                tDC = New cDaConn(DataProviderType.OleDb, access32 & tAccessName & ";Persist Security Info=False", 1000)
            Else
                tDC = New cDaConn(DataProviderType.OleDb, access64 & tAccessName & ";Persist Security Info=False", 1000)
            End If
        Catch ex As Exception
            mErrMessage = ex.Message
            Return Nothing
        End Try

        Dim tResp As New ModelConfig
        Try
            ' ModelConfig.InitData receives this object and the open connection, and any failure
            ' or exception there aborts the load without caching.
            If tResp.InitData(Me, tDC) = False Then
                mErrMessage = tResp.ErrMessage
                Return Nothing
            End If
        Catch ex As Exception
            mErrMessage = ex.Message
            Return Nothing
        End Try

        Try
            tResp.Model_ID = tBc.Model_ID
            tResp.Model_Name = tBc.Model_Name
            tResp.Model_Version = tBc.Model_Version
            tResp.Class_name = tBc.Class_name
            tResp.Assambly_name = tBc.Assambly_Name
            tResp.Description = tBc.Description
            ' The key comes from the model row, so a second load for the same model makes Add
            ' throw. That exception is swallowed and the freshly built instance is still returned.
            Try
                mModelConfigs.Add(tResp, tResp.Model_ID)
            Catch ex As Exception

            End Try

            Return tResp
        Catch ex As Exception
            mErrMessage = ex.Message
            Return Nothing
        End Try


    End Function
    Private Function UnloadZeroCountModelConfig() As Boolean

    End Function

#End Region

#Region "Class: Module Loader for XML - HwConfigBase"

    Public ReadOnly Property HwConfigs As Collection
        Get
            Return mHwConfigs
        End Get
    End Property

    ''' <summary>
    ''' Looks the config up by the string form of its ConfigID; an unknown ID makes Collection.Item
    ''' throw, which is turned into Nothing.
    ''' </summary>
    Public Function GetHwConfig(ByVal xConfigId As Integer) As HwConfigBase
        Try
            Return mHwConfigs.Item(xConfigId.ToString)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' A config without a file name gets the first unused name "New_&lt;Model_Name&gt;_&lt;n&gt;"
    ''' for n from 1 to 100, compared against FileName of every tracked config. It then receives the
    ''' next running ID, is stored under that ID, and its OnLoaded event is raised.
    ''' </summary>
    Public Function AddHwConfigToList(ByVal xHwConfig As HwConfigBase) As Boolean
        If xHwConfig.FileName = "" Then
            Dim tS As String = ""
            For i As Integer = 1 To 100
                tS = "New_" & xHwConfig.Model_Name & "_" & i
                For Each tCfg As HwConfigBase In mHwConfigs
                    If tS = tCfg.FileName Then
                        tS = ""
                        Exit For
                    End If
                Next

                If tS <> "" Then
                    Exit For
                End If
            Next

            ' When all 100 numbered names are taken, the name falls back to "New_<Model_Name>"
            ' without a number.
            If tS = "" Then
                tS = "New_" & xHwConfig.Model_Name
            End If
            xHwConfig.SetFileName(tS)
        End If

        ' IDs start at 1 and only grow, so removed configs never free their ID for reuse.
        HwConfigID_RunningNo += 1
        xHwConfig.SetConfigID(HwConfigID_RunningNo)


        mHwConfigs.Add(xHwConfig, xHwConfig.ConfigID.ToString)

        xHwConfig.RaiseEvent_OnLoaded()
        Return True

    End Function
    ''' <summary>
    ''' Closes the config before taking it out of the list. If Remove throws, the OnUnload event is
    ''' not raised and False is returned with the exception text.
    ''' </summary>
    Public Function RemoveHwConfigFromList(ByVal xHwConfig As HwConfigBase) As Boolean
        Try
            'Close channel of objes.
            xHwConfig.Close()
            mHwConfigs.Remove(xHwConfig.ConfigID.ToString)
            xHwConfig.RaiseEvent_OnUnload()

            Return True
        Catch ex As Exception
            mErrMessage = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds an assembly-qualified "Class, Assembly" name from the model config and resolves it
    ''' with Type.GetType. It returns Nothing with mErrMessage set when the type cannot be resolved.
    ''' </summary>
    Friend Function LoadHwConfigBase(ByVal xModelConfig As ModelConfig) As HwConfigBase
        Dim tType As System.Type
        Dim tRef As String

        'Load .NET object by .NET ObjectInstantiation: Dynamic Way
        tRef = xModelConfig.Class_name & "," & xModelConfig.Assambly_name
        'use type to create new instance of classname
        tType = System.Type.GetType(tRef)
        If tType Is Nothing Then
            mErrMessage = tRef & " is error."
            Return Nothing
        End If
        ' The type needs a public parameterless constructor and must derive from HwConfigBase, or
        ' an exception is thrown to the calling method's handler.
        Return CType(Activator.CreateInstance(tType), HwConfigBase)

    End Function

    ''' <summary>
    ''' Gets or loads the model config, instantiates the model's class and initialises it. The
    ''' result has no register data yet and is not added to mHwConfigs.
    ''' </summary>
    Public Function CreateHwConfig(ByVal xModelID As String) As HwConfigBase

        Try
            Dim tModeConfig As ModelConfig = GetModelConfig(xModelID)
            If tModeConfig Is Nothing Then
                Return Nothing
            End If

            Dim tObj As HwConfigBase = LoadHwConfigBase(tModeConfig)
            If tObj Is Nothing Then
                Return Nothing
            End If

            If tObj.InitData(Me, tModeConfig) = False Then
                mErrMessage = "Initiating " & tModeConfig.Model_ID & " was error: " & tObj.ErrMessage
                Return Nothing
            End If

            Return tObj

        Catch ex As Exception
            mErrMessage = ex.Message
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Opens the given config file through OLE DB and reads its register table via dsaRegData. When
    ''' reading fails, the dsaRegData error text is copied to mErrMessage. The connection is closed
    ''' before returning, so the returned DataTable does not hold the file open.
    ''' </summary>
    Public Function GetConfigFileData(ByVal xFileName As String) As DataTable
        Dim tDC As cDaConn = Nothing
        Try
            If System.Environment.Is64BitOperatingSystem = False Then
                tDC = New cDaConn(DataProviderType.OleDb, access32 & xFileName & ";Persist Security Info=False", 1000)
            Else
                tDC = New cDaConn(DataProviderType.OleDb, access64 & xFileName & ";Persist Security Info=False", 1000)
            End If

            Dim tDsa As New dsaRegData(tDC)
            Dim tResp As DataTable = tDsa.GetRegData
            If tResp Is Nothing Then mErrMessage = tDsa.ErrMessage
            If tDsa.DaConn.ActiveConnection.State = ConnectionState.Open Then
                tDsa.DaConn.ActiveConnection.Close()
            End If
            Return tResp
        Catch ex As Exception
            mErrMessage = ex.Message
            Return Nothing
        End Try

    End Function


    ''' <summary>
    ''' Reads the file's register table, takes the model ID stored in it, then builds and
    ''' initialises the matching HwConfigBase. It loads the table into the object and remembers the
    ''' file path. The caller must still call AddHwConfigToList to track it.
    ''' </summary>
    Public Function OpenHwConfig(ByVal xFileName As String) As HwConfigBase
        Try
            Dim tDsaData As DataTable = GetConfigFileData(xFileName)
            If tDsaData Is Nothing Then
                Return Nothing
            End If

            Dim tModelID As String = dsaRegData.GetModelID(tDsaData)

            ' An empty model ID from the file's data means the file is rejected as not being a
            ' config file.
            If tModelID = "" Then
                mErrMessage = "It isn't zaldedor config file format."
                Return Nothing
            End If
            Dim tModeConfig As ModelConfig = GetModelConfig(tModelID)
            If tModeConfig Is Nothing Then
                Return Nothing
            End If

            Dim tObj As HwConfigBase = LoadHwConfigBase(tModeConfig)
            If tObj Is Nothing Then
                Return Nothing
            End If

            If tObj.InitData(Me, tModeConfig) = False Then
                mErrMessage = "Initiating " & tModeConfig.Model_ID & " was error: " & tObj.ErrMessage
                Return Nothing
            End If

            If tObj.SetRegData(tDsaData) = False Then
                mErrMessage = tObj.ErrMessage
                Return Nothing
            End If

            ' Set only after all loading steps succeed, so a failed open leaves no object carrying
            ' the file name.
            tObj.SetFileName(xFileName)

            Return tObj

        Catch ex As Exception
            mErrMessage = ex.Message
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Same construction as CreateHwConfig, then loads the blank register table that the model
    ''' config creates. The FileName stays empty until AddHwConfigToList or SaveAsHwConfig sets one.
    ''' </summary>
    Public Function NewHwConfig(ByVal xModelID As String) As HwConfigBase

        Try
            Dim tObj As HwConfigBase = CreateHwConfig(xModelID)
            If tObj Is Nothing Then
                Return Nothing
            End If

            Dim tDsaData As DataTable = tObj.MyModelConfig.CreateNewRegDataDT()
            If tObj.SetRegData(tDsaData) = False Then
                mErrMessage = tObj.ErrMessage
                Return Nothing
            End If

            Return tObj

        Catch ex As Exception
            mErrMessage = ex.Message
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Writes into an existing file only. The object first pushes its state into RegData through
    ''' UpdateRegData, then dsaRegData saves that table through a new connection to the same file.
    ''' </summary>
    Public Function SaveHwConfig(ByVal xObj As HwConfigBase) As Boolean
        If FileExists(xObj.FileName) = False Then
            mErrMessage = xObj.FileName & vbCrLf & "File is not exist."
            Return False
        End If
        If xObj.UpdateRegData = False Then
            mErrMessage = xObj.ErrMessage
            Return False
        End If

        Dim tDC As cDaConn = Nothing
        If System.Environment.Is64BitOperatingSystem = False Then
            tDC = New cDaConn(DataProviderType.OleDb, access32 & xObj.FileName & ";Persist Security Info=False", 1000)
        Else
            tDC = New cDaConn(DataProviderType.OleDb, access64 & xObj.FileName & ";Persist Security Info=False", 1000)
        End If
        Dim tDsa As dsaRegData = New dsaRegData(tDC)

        If tDsa.SaveData(xObj.RegData) = False Then
            mErrMessage = tDsa.ErrMessage
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Copies the register-data template from the application folder to the target path, then
    ''' writes the whole table there. The object takes the new file name only after the save
    ''' succeeds.
    ''' </summary>
    Public Function SaveAsHwConfig(ByVal xObj As HwConfigBase, ByVal xFilename As String) As Boolean
        Try
            ' UICancelOption.ThrowException turns a cancelled or failed copy into an exception,
            ' which ends up as False with mErrMessage set.
            CopyFile(My.Application.Info.DirectoryPath & "\" & TemplateFile_RegisterData, xFilename, FileIO.UIOption.OnlyErrorDialogs, FileIO.UICancelOption.ThrowException)
            If xObj.UpdateRegData = False Then
                mErrMessage = xObj.ErrMessage
                Return False
            End If
            ' AcceptChanges drops deleted rows and leaves the others Unchanged, which SetAdded
            ' requires. Marking every row Added makes SaveData insert the complete table into the
            ' freshly copied template.
            xObj.RegData.AcceptChanges()
            For Each tRow As DataRow In xObj.RegData.Select
                If tRow.RowState <> DataRowState.Added Then
                    tRow.SetAdded()
                End If
            Next

            Dim tDC As cDaConn = Nothing
            If System.Environment.Is64BitOperatingSystem = False Then
                tDC = New cDaConn(DataProviderType.OleDb, access32 & xFilename & ";Persist Security Info=False", 1000)
            Else
                tDC = New cDaConn(DataProviderType.OleDb, access64 & xFilename & ";Persist Security Info=False", 1000)
            End If
            Dim tDsa As dsaRegData = New dsaRegData(tDC)


            If tDsa.SaveData(xObj.RegData) = False Then
                mErrMessage = tDsa.ErrMessage
                Return False
            End If

            xObj.SetFileName(xFilename)

            Return True
        Catch ex As Exception
            mErrMessage = ex.Message
            Return False
        End Try
    End Function

#End Region

#Region "Class: Module Loader for Channel"
    Public ReadOnly Property Channels As Collection
        Get
            Return mChannels
        End Get
    End Property
    ''' <summary>
    ''' Rejects a channel whose Name is already a key and reports it in mErrMessage instead of
    ''' letting Collection.Add throw.
    ''' </summary>
    Public Function AddChannel(ByVal xChannel As bcChannel) As Boolean
        If mChannels.Contains(xChannel.Name) = True Then
            mErrMessage = xChannel.Name & " is exist."
            Return False
        End If

        mChannels.Add(xChannel, xChannel.Name)
        Return True
    End Function
    ''' <summary>
    ''' Disconnects a connected channel before removing it. A name not in the collection makes
    ''' Remove throw out of this method.
    ''' </summary>
    Public Function RemoveChannel(ByVal xChannel As bcChannel) As Boolean
        If xChannel.Connected = True Then
            xChannel.Disconnect()
        End If
        mChannels.Remove(xChannel.Name)
        Return True
    End Function
    ''' <summary>
    ''' Returns an unopened, unregistered channel set to 8 data bits, no parity, one stop bit and no
    ''' handshake, with send and receive timeouts of 500.
    ''' </summary>
    Public Function CreateChannelCOM(ByVal xPortName As String, ByVal xBaudrate As Integer) As bcChannelCOM
        Dim tResp As New bcChannelCOM()
        tResp.ReceiveTimeout = 500
        tResp.SendTimeout = 500
        With tResp.COMPort
            .PortName = xPortName
            .BaudRate = xBaudrate
            .DataBits = 8
            .Parity = Parity.None
            .StopBits = StopBits.One
            .Handshake = Handshake.None

        End With

        Return tResp

    End Function
    ''' <summary>
    ''' Uses the same line settings as CreateChannelCOM but with a fixed 115200 baud.
    ''' </summary>
    Public Function CreateChannelUSB(ByVal xPortName As String) As bcChannelUSB
        Dim tResp As New bcChannelUSB
        tResp.ReceiveTimeout = 500
        tResp.SendTimeout = 500
        With tResp.COMPort
            .PortName = xPortName
            .BaudRate = 115200
            .DataBits = 8
            .Parity = Parity.None
            .StopBits = StopBits.One
            .Handshake = Handshake.None
            ' Wires the port's DataReceived event to the channel's own handler, which
            ' CreateChannelCOM does not do.
            AddHandler .DataReceived, AddressOf tResp.DataReceviedHandler
        End With

        Return tResp

    End Function

    ''' <summary>
    ''' Builds a table keyed by PortName from the SERIALCOMM registry map. It then fills DeviceName
    ''' for ports belonging to instances under one USB device key. Any failure returns Nothing, and
    ''' most paths also set mErrMessage.
    ''' </summary>
    Public Function CreateCOMPortList() As DataTable
        Try
            Dim tResp As New DataTable
            With tResp.Columns
                .Add("PortName", GetType(String))
                .Add("PortType", GetType(String))
                .Add("DeviceName", GetType(String))
            End With
            ' With PortName as primary key, a port listed twice makes Rows.Add throw, so the whole
            ' list comes back as Nothing.
            tResp.PrimaryKey = New DataColumn() {tResp.Columns("PortName")}

            'Default com that is supported by the operating system. 
            Dim tKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("HARDWARE\DEVICEMAP\SERIALCOMM")
            Dim tValueNames() As String = tKey.GetValueNames()

            Dim tPortName As String = String.Empty
            For Each tValueName As String In tValueNames
                If tValueName = "(default)" Then
                    Continue For
                End If
                Try
                    ' In SERIALCOMM the value data is the port name and the value name is the
                    ' device entry, which is stored as PortType.
                    tPortName = tKey.GetValue(tValueName)
                Catch ex As Exception
                    tKey.Close()
                    Return Nothing
                End Try
                Try
                    tResp.Rows.Add(New Object() {tPortName, tValueName, ""})
                Catch ex As Exception
                    tKey.Close()
                    mErrMessage = ex.Message
                    Return Nothing
                End Try
            Next
            tKey.Close()
            '----- Append USB Device to COMPORT list
            Dim tDevices As New DataTable
            With tDevices.Columns
                .Add("DeviceName", GetType(String))
                .Add("COMPORT", GetType(String))
            End With
            Dim tRegComkey As Microsoft.Win32.RegistryKey = Nothing
            Dim tUsbPortName As String = ""
            Dim tRow As DataRow
            ' An absent USB key is not an error; the table is then returned with every DeviceName
            ' left empty.
            tKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Enum\USB\VID_0000&PID_3210")
            If tKey IsNot Nothing Then
                Dim tInstanceNames() As String = tKey.GetSubKeyNames
                For Each tInstanceName As String In tInstanceNames
                    tRegComkey = tKey.OpenSubKey(tInstanceName & "\Device Parameters")
                    If tRegComkey Is Nothing = False Then
                        ' Only ports already found in SERIALCOMM get a DeviceName, set to the
                        ' registry instance name; unmatched USB instances are ignored.
                        tUsbPortName = tRegComkey.GetValue("PortName")
                        tRow = tResp.Rows.Find(tUsbPortName)
                        If tRow Is Nothing = False Then
                            tRow("DeviceName") = tInstanceName
                        End If

                        tRegComkey.Close()
                    End If
                Next
                tKey.Close()
            End If
            Return tResp
        Catch ex As Exception
            mErrMessage = ex.Message
            Return Nothing
        End Try
    End Function

#End Region

End Class
