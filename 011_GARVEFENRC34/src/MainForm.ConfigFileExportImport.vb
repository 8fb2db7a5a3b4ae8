' Saves and loads the device configuration as a fixed binary .cfg file, and also holds a few small
' form helpers. Export asks for a file name and calls SetToNonBindingData. It then encodes
' mSystem, mLocal, mRemote, mNetwork, mSerial, mModem, mScript, mGroup, mDbase and mDport, in that
' order, into ten 64-byte records. Import walks the same ten records at the same byte offsets and
' assigns each field back to those objects, and only then calls GetFromNonBindingData, so a change
' to any field's width or position must be made in both methods together. Both methods take
' mSystem from BscSystemInfo.DataSource, whose model name picks the remote-address layout and
' titles every message box. The remaining handlers turn raw status bytes into control states and
' cap the idle value at 1440.
Imports System.IO
Imports System.IO.Ports
Imports System.Text

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

        '
        ' Variables
        '
        ' Built from MainForm.DataBinding.vb, which holds the full RC34 property.
#If False Then
        ''' <summary>
        ''' The #If False guard keeps this declaration out of the build, so it adds no member to
        ''' MainForm.
        ''' </summary>
        Public Property RC34 As RC34
#End If

        '
        ' Methods
        '
        Private Sub Export_Config_File()
            ' The wait cursor is put back in Finally, so it is restored whether the dialog is
            ' cancelled, the export completes or an exception is caught.
            Me.Cursor = Cursors.WaitCursor
            ' Starts as Nothing so the Catch can tell whether File.Open was reached before it
            ' tries to close the stream.
            Dim dataStream As FileStream = Nothing
            ' The model name on this object decides the remote-record layout below and is the
            ' title of both the success and the error message box.
            mSystem = BscSystemInfo.DataSource
            Try
                svRec.Filter = "Config Files ( *.cfg )|*.cfg"
                ' Cancelling the dialog skips all writing; only the cursor reset in Finally runs.
                If svRec.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    ' One 64-byte scratch buffer is reused for every record and is cleared before
                    ' each one, so bytes that no field covers are written as zeros.
                    Dim data(63) As Byte

                    ' FileMode.Create truncates an existing file, so an export that throws
                    ' part-way leaves only the records written before the failure.
                    dataStream = File.Open(svRec.FileName, FileMode.Create)
                    ' Runs before any field is encoded, so the section objects read below hold
                    ' whatever state it leaves them in.
                    SetToNonBindingData()

                    '
                    ' System info.
                    '
                    'Model = RC34, Serial Number = 00000000, HWVersion =0000, SWVersion = V1.0.1
                    Array.Clear(data, 0, data.Length)
                    ' ind is the byte offset inside the current record and advances by each
                    ' field's fixed width, not by the string's real length. System record layout:
                    ' model 0–11, firmware 12–19, hardware 20–25, serial 26–33, MAC 34–39, a
                    ' two-byte value at 40–41 and the "RC34" text from 42, giving 12+8+6+8+6+2+22
                    ' = 64 bytes.
                    Dim ind As Integer = 0
                    Dim strTmp As String
                    '
                    ' System
                    '
                    ' Model Name
                    strTmp = mSystem.Model_Name
                    ' ASCII.GetBytes writes only strTmp.Length bytes. A shorter value leaves zero
                    ' padding in its 12-byte slot, a longer one runs into the next field, and one
                    ' that would pass byte 63 throws ArgumentException, which the Catch shows.
                    ' Non-ASCII characters are written as '?'.
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, ind)
                    ind += 12

                    ' FW Version
                    strTmp = mSystem.FW_Version
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, ind)
                    ' The firmware text sits at offsets 12–19; for example, V1.0.1 fills six bytes
                    ' and leaves two zero bytes before the hardware field.
                    ind += 8

                    ' HW Version
                    strTmp = mSystem.HW_Version
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, ind)
                    ind += 6

                    ' Serial Number
                    strTmp = mSystem.Serial_Number
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, ind)
                    ind += 8

                    ' MAC Address.
                    '
                    Array.ConstrainedCopy(ConvStringAsciiToMAC(mSystem.MAC_Address), 0, data, ind, 6)
                    ' The six MAC bytes occupy offsets 34–39; ConstrainedCopy throws if the
                    ' converted array holds fewer than six bytes, and any bytes past the sixth are
                    ' ignored.
                    ind += 6

                    ' BitConverter.GetBytes(1511) returns the four bytes of an Int32 in machine
                    ' order, and copying two keeps the low half. On little-endian hardware that is
                    ' E7 05, since 1511 = 0x05E7. Import steps over these two bytes without
                    ' reading them.
                    Array.ConstrainedCopy(BitConverter.GetBytes(1511), 0, data, ind, 2)
                    ind += 2

                    ' This text is written at offset 42 whatever the current model is, and import
                    ' reads these 12 bytes back into Module_Name.
                    strTmp = "RC34"
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, ind)
                    ' 30 - 8 = 22 moves ind from 42 to 64, the end of the record.
                    ind += (30 - 8)

                    ' ind equals 64 here; the later records pass 64 directly, so every record is
                    ' the same size.
                    dataStream.Write(data, 0, ind)

                    '
                    ' Local info.
                    '
                    'Hostname = RC34-00000000, IP = 192.168.1.100
                    Array.Clear(data, 0, data.Length)
                    ' Local record layout: hostname 0–15, ten IPv4 addresses of four bytes each at
                    ' 16–55, the DHCP control byte at 56 and the DNS control byte at 57; bytes
                    ' 58–63 stay zero.
                    ind = 0

                    ' Host name.
                    strTmp = mLocal.Hostname
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, ind)
                    ind += 16

                    ' Local IP
                    Array.ConstrainedCopy(ConvIPV4StringToVal(mLocal.Local_IP), 0, data, ind, 4)
                    ' Each address copies the first four bytes returned by ConvIPV4StringToVal,
                    ' and import rebuilds them as dotted decimal in the same stored order.
                    ind += 4

                    ' Gateway.
                    Array.ConstrainedCopy(ConvIPV4StringToVal(mLocal.Gateway), 0, data, ind, 4)
                    ind += 4

                    ' Netmask
                    Array.ConstrainedCopy(ConvIPV4StringToVal(mLocal.Netmask), 0, data, ind, 4)
                    ind += 4

                    ' Primary DNS.
                    Array.ConstrainedCopy(ConvIPV4StringToVal(mLocal.Primary_DNS), 0, data, ind, 4)
                    ind += 4

                    ' Secondary DNS.
                    Array.ConstrainedCopy(ConvIPV4StringToVal(mLocal.Secondary_DNS), 0, data, ind, 4)
                    ind += 4

                    ' Mon Local IP
                    Array.ConstrainedCopy(ConvIPV4StringToVal(mLocal.Mon_Local_IP), 0, data, ind, 4)
                    ind += 4

                    ' Mon Gateway.
                    Array.ConstrainedCopy(ConvIPV4StringToVal(mLocal.Mon_Gateway), 0, data, ind, 4)
                    ind += 4

                    ' Mon Netmask
                    Array.ConstrainedCopy(ConvIPV4StringToVal(mLocal.Mon_Netmask), 0, data, ind, 4)
                    ind += 4

                    ' Primary DNS.
                    Array.ConstrainedCopy(ConvIPV4StringToVal(mLocal.Mon_Pri_DNS), 0, data, ind, 4)
                    ind += 4

                    ' Secondary DNS.
                    Array.ConstrainedCopy(ConvIPV4StringToVal(mLocal.Mon_Sec_DNS), 0, data, ind, 4)
                    ind += 4

                    ' Control
                    Array.ConstrainedCopy(BitConverter.GetBytes(mLocal.Ctrl_DHCP), 0, data, ind, 1)
                    ' Only the first byte of GetBytes is kept, which is the low-order byte on
                    ' little-endian hardware, so a control value above 255 keeps just its low
                    ' eight bits; import assigns that byte back unchanged.
                    ind += 1
                    Array.ConstrainedCopy(BitConverter.GetBytes(mLocal.Ctrl_DNS), 0, data, ind, 1)
                    ind += 1

                    ' Writes the full 64 bytes rather than ind (58), so the zero tail is included
                    ' and the next record starts at file offset 128.
                    dataStream.Write(data, 0, 64)

                    '
                    ' Remote Info
                    '
                    Array.Clear(data, 0, data.Length)
                    ' Remote record layout: hostname 0–31 (twice the local hostname's 16 bytes), a
                    ' 16-byte address area at 32–47, four UInt16 ports at 48–55 and four UInt16
                    ' timeouts at 56–63.
                    ind = 0

                    strTmp = mRemote.Hostname
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, ind)
                    ind += 32

                    ' Remote IP
                    If mSystem.Model_Name = "RC33" Then
                        ' For RC33 the 16-byte area holds four binary IPv4 addresses of four bytes
                        ' each.
                        Array.ConstrainedCopy(ConvIPV4StringToVal(mRemote.Remote_IP1), 0, data, ind, 4)
                        ind += 4
                        Array.ConstrainedCopy(ConvIPV4StringToVal(mRemote.Remote_IP2), 0, data, ind, 4)
                        ind += 4
                        Array.ConstrainedCopy(ConvIPV4StringToVal(mRemote.Remote_IP3), 0, data, ind, 4)
                        ind += 4
                        Array.ConstrainedCopy(ConvIPV4StringToVal(mRemote.Remote_IP4), 0, data, ind, 4)
                        ind += 4
                    ElseIf mSystem.Model_Name = "RC34" Then
                        ' For RC34 the same area holds one address as ASCII text of up to 16
                        ' characters, so both branches leave ind at 48.
                        strTmp = mRemote.Remote_IP
                        System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, ind)
                        ind += 16
                    End If

                    ' If the model name is neither RC33 nor RC34, neither branch runs and ind is
                    ' still 32, so ports land at 32–39 and timeouts at 40–47. Import takes the
                    ' same path when the name stored in the file matches neither. Each port keeps
                    ' the low two bytes of its value.
                    Array.ConstrainedCopy(BitConverter.GetBytes(mRemote.Remote_Port1), 0, data, ind, 2)
                    ind += 2
                    Array.ConstrainedCopy(BitConverter.GetBytes(mRemote.Remote_Port2), 0, data, ind, 2)
                    ind += 2
                    Array.ConstrainedCopy(BitConverter.GetBytes(mRemote.Remote_Port3), 0, data, ind, 2)
                    ind += 2
                    Array.ConstrainedCopy(BitConverter.GetBytes(mRemote.Remote_Port4), 0, data, ind, 2)
                    ind += 2

                    ' Timeouts also keep two low-order bytes each, and import reads them back with
                    ' ToUInt16, so only values in 0–65535 come back unchanged.
                    Array.ConstrainedCopy(BitConverter.GetBytes(mRemote.Timeout1), 0, data, ind, 2)
                    ind += 2
                    Array.ConstrainedCopy(BitConverter.GetBytes(mRemote.Timeout2), 0, data, ind, 2)
                    ind += 2
                    Array.ConstrainedCopy(BitConverter.GetBytes(mRemote.Timeout3), 0, data, ind, 2)
                    ind += 2
                    Array.ConstrainedCopy(BitConverter.GetBytes(mRemote.Timeout4), 0, data, ind, 2)
                    ind += 2

                    ' After the timeouts ind is 64 for either model, so this record is filled
                    ' completely.
                    dataStream.Write(data, 0, 64)

                    '
                    ' Network Info
                    '
                    Array.Clear(data, 0, data.Length)
                    ' Network record: sixteen one-byte fields at offsets 0–15, each taking the low
                    ' byte of its value; bytes 16–63 stay zero.
                    ind = 0

                    '[NETWORK_INFO] = size = 12
                    'Socket_Type =    Disable
                    'Num_Socket =       0
                    'Conflict_Flag =   0
                    'Link_Flag =       0
                    'Socket_Number1 =   255
                    'Socket_Number2 =   255
                    'Socket_Number3 =   255
                    'Socket_Number4 =   255
                    'Socket_Control1 =   0
                    'Socket_Control2 =   0
                    'Socket_Control3 =   0
                    'Socket_Control4 =   0
                    ' Network Type.
                    Array.ConstrainedCopy(BitConverter.GetBytes(mNetwork.Socket_Type), 0, data, ind, 1)
                    ind += 1

                    ' Number Socket.
                    Array.ConstrainedCopy(BitConverter.GetBytes(mNetwork.Number_Socket), 0, data, ind, 1)
                    ind += 1

                    ' Conflict Flag
                    Array.ConstrainedCopy(BitConverter.GetBytes(mNetwork.Conflict_Flag), 0, data, ind, 1)
                    ind += 1

                    ' Link Flag
                    Array.ConstrainedCopy(BitConverter.GetBytes(mNetwork.Link_Flag), 0, data, ind, 1)
                    ind += 1

                    ' Socket Number1
                    Array.ConstrainedCopy(BitConverter.GetBytes(mNetwork.Socket_Number1), 0, data, ind, 1)
                    ind += 1

                    ' Socket Number2
                    Array.ConstrainedCopy(BitConverter.GetBytes(mNetwork.Socket_Number2), 0, data, ind, 1)
                    ind += 1

                    ' Socket Number3
                    Array.ConstrainedCopy(BitConverter.GetBytes(mNetwork.Socket_Number3), 0, data, ind, 1)
                    ind += 1

                    ' Socket Number4
                    Array.ConstrainedCopy(BitConverter.GetBytes(mNetwork.Socket_Number4), 0, data, ind, 1)
                    ind += 1

                    ' Socket Control1
                    Array.ConstrainedCopy(BitConverter.GetBytes(mNetwork.Socket_Control1), 0, data, ind, 1)
                    ind += 1

                    ' Socket Control2
                    Array.ConstrainedCopy(BitConverter.GetBytes(mNetwork.Socket_Control2), 0, data, ind, 1)
                    ind += 1

                    ' Socket Control3
                    Array.ConstrainedCopy(BitConverter.GetBytes(mNetwork.Socket_Control3), 0, data, ind, 1)
                    ind += 1

                    ' Socket Control4
                    Array.ConstrainedCopy(BitConverter.GetBytes(mNetwork.Socket_Control4), 0, data, ind, 1)
                    ind += 1

                    ' Socket State1
                    Array.ConstrainedCopy(BitConverter.GetBytes(mNetwork.Socket_State1), 0, data, ind, 1)
                    ' The four socket states follow the four socket controls, at offsets 12–15,
                    ' and import assigns them back in that order.
                    ind += 1

                    ' Socket State2
                    Array.ConstrainedCopy(BitConverter.GetBytes(mNetwork.Socket_State2), 0, data, ind, 1)
                    ind += 1

                    ' Socket State3
                    Array.ConstrainedCopy(BitConverter.GetBytes(mNetwork.Socket_State3), 0, data, ind, 1)
                    ind += 1

                    ' Socket State4
                    Array.ConstrainedCopy(BitConverter.GetBytes(mNetwork.Socket_State4), 0, data, ind, 1)
                    ind += 1

                    ' Import reads these sixteen bytes straight back into the same members in the
                    ' same order.
                    dataStream.Write(data, 0, 64)

                    '
                    ' Serial Info
                    '
                    Array.Clear(data, 0, data.Length)
                    ' Serial record: six one-byte settings at 0–5, then receive timeout, max pack
                    ' and force transmit as two bytes each at 6–11, then six one-byte delimiter
                    ' and timeout settings at 12–17; 18 bytes are used.
                    ind = 0

                    '[SERIAL_PORT] = size = 22
                    'Baud_Rate =                9.600
                    'Data_Bit =                 8
                    'Parity =                   None
                    'Stop_Bit =                 1
                    'Flow_Ctrl =                None
                    'Serial_Type =              RS-232
                    'Recv_Tmo =                 0
                    'Max_Pack =         0
                    'Force_Transmit =       0
                    'Delimiter1 =          0
                    'Delimiter2 =          0
                    'Delimiter_Ctrl =     0
                    'Strip_Delimiter1 = 0
                    'Strip_Delimiter2 = 0
                    'Char_Timeout = 0

                    ' Baud Rate
                    Array.ConstrainedCopy(BitConverter.GetBytes(mSerial.Baud_Rate), 0, data, ind, 1)
                    ' Stored in one byte, so a value above 255 keeps only its low byte.
                    ind += 1

                    ' Data Bit
                    Array.ConstrainedCopy(BitConverter.GetBytes(mSerial.Data_Bit), 0, data, ind, 1)
                    ind += 1

                    ' Parity
                    Array.ConstrainedCopy(BitConverter.GetBytes(mSerial.Parity), 0, data, ind, 1)
                    ind += 1

                    ' Stop Bit
                    Array.ConstrainedCopy(BitConverter.GetBytes(mSerial.Stop_Bit), 0, data, ind, 1)
                    ind += 1

                    ' Flow Control
                    Array.ConstrainedCopy(BitConverter.GetBytes(mSerial.Flow_Ctrl), 0, data, ind, 1)
                    ind += 1

                    ' Serial Type
                    Array.ConstrainedCopy(BitConverter.GetBytes(mSerial.Serial_Type), 0, data, ind, 1)
                    ind += 1

                    ' Receive Timeout
                    Array.ConstrainedCopy(BitConverter.GetBytes(mSerial.Recv_Tmo), 0, data, ind, 2)
                    ' The three two-byte fields are read back with BitConverter.ToUInt16 in the
                    ' same machine byte order.
                    ind += 2

                    ' Max Pack
                    Array.ConstrainedCopy(BitConverter.GetBytes(mSerial.Max_Pack), 0, data, ind, 2)
                    ind += 2

                    ' Force Transmit
                    Array.ConstrainedCopy(BitConverter.GetBytes(mSerial.Force_Transmit), 0, data, ind, 2)
                    ind += 2

                    ' Delimiter1
                    Array.ConstrainedCopy(BitConverter.GetBytes(mSerial.Delimiter1), 0, data, ind, 1)
                    ind += 1

                    ' Delimiter2
                    Array.ConstrainedCopy(BitConverter.GetBytes(mSerial.Delimiter2), 0, data, ind, 1)
                    ind += 1

                    ' Delimiter Control
                    Array.ConstrainedCopy(BitConverter.GetBytes(mSerial.Delimiter_Ctrl), 0, data, ind, 1)
                    ind += 1

                    ' Strip Delimiter1
                    Array.ConstrainedCopy(BitConverter.GetBytes(mSerial.Strip_Delimiter1), 0, data, ind, 1)
                    ind += 1

                    ' Strip Delimiter2
                    Array.ConstrainedCopy(BitConverter.GetBytes(mSerial.Strip_Delimiter2), 0, data, ind, 1)
                    ind += 1

                    ' Char Timeout
                    Array.ConstrainedCopy(BitConverter.GetBytes(mSerial.Char_Timeout), 0, data, ind, 1)
                    ind += 1

                    ' Written as a full 64-byte record even though only 18 bytes are set.
                    dataStream.Write(data, 0, 64)

                    '
                    ' Modem Info
                    '
                    Array.Clear(data, 0, data.Length)
                    ' Modem record: access point 0–31, user name 32–47, password 48–63, each as
                    ' ASCII with zero padding. A value longer than its slot runs into the next
                    ' one, and a password longer than 16 characters would pass byte 63 and throw.
                    ind = 0

                    '[MODEM_INFO] =
                    'Acc_Point
                    'UserName
                    'Password
                    strTmp = mModem.Access_Point
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, ind)
                    ind += 32

                    strTmp = mModem.User_Name
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, ind)
                    ind += 16

                    strTmp = mModem.Password
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, ind)
                    ind += 16

                    dataStream.Write(data, 0, 64)

                    '
                    ' Script Info.
                    '
                    Array.Clear(data, 0, data.Length)
                    ' Script record: path 0–31 and script file name 32–63, both as zero-padded
                    ' ASCII.
                    ind = 0

                    '[SCRIPT_FILE] =
                    'Path_File
                    '    Script_File = 
                    strTmp = mScript.Path_File
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, ind)
                    ind += 32

                    strTmp = mScript.Script_File
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, ind)
                    ind += 32

                    dataStream.Write(data, 0, 64)

                    '
                    ' Group Info.
                    '
                    Array.Clear(data, 0, data.Length)
                    ' Group record: name 0–15, password 16–31 and table name 32–63, all as
                    ' zero-padded ASCII.
                    ind = 0

                    '[GROUP_INFO] = size = 64
                    'Group_Name = 
                    'Group_Passwd = 
                    'Table_Info = 
                    strTmp = mGroup.Group_Name
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, ind)
                    ind += 16

                    strTmp = mGroup.Group_Password
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, ind)
                    ind += 16

                    strTmp = mGroup.Table_Name
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, ind)
                    ind += 32

                    dataStream.Write(data, 0, 64)

                    '
                    ' Database Info.
                    '
                    Array.Clear(data, 0, data.Length)
                    ' Database record: device name 0–31 and telephone number 32–63.
                    ind = 0

                    '[DATABASE_INFO] = size = 64
                    'Device_Name =
                    'Tel_Number =
                    strTmp = mDbase.Device_Name
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, ind)
                    ind += 32

                    strTmp = mDbase.Tel_Number
                    System.Text.Encoding.ASCII.GetBytes(strTmp, 0, strTmp.Length, data, ind)
                    ind += 32

                    dataStream.Write(data, 0, 64)

                    '
                    ' Dataport.
                    '
                    Array.Clear(data, 0, data.Length)
                    ' Dataport record: port number and keep-alive as two bytes each at 0–3, socket
                    ' type at 4 and cut control at 5. This tenth record brings the file to 640
                    ' bytes, which is the minimum import accepts.
                    ind = 0

                    '[DATAPORT_INFO] = size = 0
                    'Port_Number =         0
                    'Keep_Alive =             0
                    'Socket_Type =         0
                    'Cut_Ctrl =             0

                    ' Port Number
                    Array.ConstrainedCopy(BitConverter.GetBytes(mDport.Port_Number), 0, data, ind, 2)
                    ind += 2

                    ' Keep Alive
                    Array.ConstrainedCopy(BitConverter.GetBytes(mDport.Keep_Alive), 0, data, ind, 2)
                    ind += 2

                    ' Socket Type
                    Array.ConstrainedCopy(BitConverter.GetBytes(mDport.Socket_Type), 0, data, ind, 1)
                    ind += 1

                    Array.ConstrainedCopy(BitConverter.GetBytes(mDport.Cut_Ctrl), 0, data, ind, 1)
                    ind += 1

                    dataStream.Write(data, 0, 64)

                    Array.Clear(data, 0, data.Length)
                    ind = 0
                    ' The stream is closed before the success message, so the file is released
                    ' while the box is on screen.
                    dataStream.Close()
                    MessageBox.Show("Export config file complete", mSystem.Model_Name)
                End If
            Catch ex As Exception
                ' The stream may already be open when a conversion or write throws; it is closed
                ' here, and the records written so far stay in the file.
                If IsNothing(dataStream) Then
                Else
                    dataStream.Close()
                End If
                MessageBox.Show("Error: " & ex.Message, mSystem.Model_Name)
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End Sub

    ''' <summary>
    ''' Reads a file in the layout Export_Config_File writes. It rejects files under 640 bytes and
    ''' decodes the ten 64-byte records into the same section objects at the same offsets. It calls
    ''' GetFromNonBindingData only after every record has decoded, so a failure part-way leaves the
    ''' earlier sections changed but never reaches that call.
    ''' </summary>
    Private Sub Import_Config_File()
        Me.Cursor = Cursors.WaitCursor
        Dim dataStream As FileStream = Nothing
        ' Model_Name on this object is overwritten from the file before the remote record is
        ' decoded, so the remote layout follows the file, not the model shown before import.
        mSystem = BscSystemInfo.DataSource
        Try
            opnRec.Filter = "Config Files ( *.cfg )|*.cfg"
            If opnRec.ShowDialog() = Windows.Forms.DialogResult.OK Then

                Dim data(63) As Byte
                ' Opened with read access only; the file itself is never changed.
                dataStream = File.Open(opnRec.FileName, FileMode.Open, IO.FileAccess.Read)
                ' Ten records of 64 bytes make 640, so a shorter file is rejected before any
                ' section object changes; a longer file is accepted and bytes past 640 are never
                ' read.
                If dataStream.Length < 640 Then
                    ' Caught below and shown as "Error: " plus this message, like any other
                    ' failure.
                    Throw New EndOfStreamException("Config file is shorter than expected")
                End If

                '
                ' FIRMWARE_INFO.
                '
                dataStream.Read(data, 0, 64)
                ' ind is the offset inside the current 64-byte record and follows the export
                ' offsets exactly.
                Dim ind As Integer = 0
                Dim strTmp As String = Nothing
                '
                ' System
                '
                ' Model Name
                strTmp = System.Text.Encoding.ASCII.GetString(data, ind, 12)
                ' The field's zero padding is dropped, or the model checks below match neither model.
                mSystem.Model_Name = strTmp.TrimEnd(ControlChars.NullChar)
                ind += 12

                ' FW Version
                strTmp = System.Text.Encoding.ASCII.GetString(data, ind, 8)
                ' Unlike the model name, this and the other text fields keep any NUL padding from
                ' their slots; for example, V1.0.1 comes back followed by two NUL characters.
                mSystem.FW_Version = strTmp
                ind += 8

                ' HW Version
                strTmp = System.Text.Encoding.ASCII.GetString(data, ind, 6)
                mSystem.HW_Version = strTmp
                ind += 6

                ' Serial Number
                strTmp = System.Text.Encoding.ASCII.GetString(data, ind, 8)
                mSystem.Serial_Number = strTmp
                ind += 8

                ' MAC Address.
                strTmp = String.Format("{0:X2}-{1:X2}-{2:X2}-{3:X2}-{4:X2}-{5:X2}", data(ind + 0), data(ind + 1), data(ind + 2), data(ind + 3), data(ind + 4), data(ind + 5))
                ' The MAC bytes come back as upper-case hex pairs joined by hyphens, so bytes 00
                ' 1A 2B 3C 4D 5E become 00-1A-2B-3C-4D-5E.
                mSystem.MAC_Address = strTmp
                ' Advancing by 8 rather than 6 steps over the two bytes export writes at offsets
                ' 40–41.
                ind += 8

                ' Model Module
                strTmp = System.Text.Encoding.ASCII.GetString(data, ind, 12)
                ' Offset 42 holds the text export writes there, "RC34" and zero padding, so
                ' Module_Name receives those four characters plus eight NULs, not the model name
                ' read from offset 0.
                mSystem.Module_Name = strTmp
                ' 22 mirrors the export step and leaves ind at 64, although only 12 of those bytes
                ' are read.
                ind += 22

                ' The 640-byte check above is what ensures this read and the later ones find 64
                ' bytes each.
                dataStream.Read(data, 0, 64)

                '
                ' Local info
                '
                ind = 0

                ' Host name.
                strTmp = System.Text.Encoding.ASCII.GetString(data, ind, 16)
                mLocal.Hostname = strTmp
                ind += 16

                ' Local IP
                strTmp = String.Format("{0}.{1}.{2}.{3}", data(ind + 0), data(ind + 1), data(ind + 2), data(ind + 3))
                ' Each address is rebuilt as dotted decimal from four bytes in stored order, so C0
                ' A8 01 64 gives 192.168.1.100.
                mLocal.Local_IP = strTmp
                ind += 4

                ' Gateway.
                strTmp = String.Format("{0}.{1}.{2}.{3}", data(ind + 0), data(ind + 1), data(ind + 2), data(ind + 3))
                mLocal.Gateway = strTmp
                ind += 4

                ' Netmask
                strTmp = String.Format("{0}.{1}.{2}.{3}", data(ind + 0), data(ind + 1), data(ind + 2), data(ind + 3))
                mLocal.Netmask = strTmp
                ind += 4

                ' Primary DNS.
                strTmp = String.Format("{0}.{1}.{2}.{3}", data(ind + 0), data(ind + 1), data(ind + 2), data(ind + 3))
                mLocal.Primary_DNS = strTmp
                ind += 4

                ' Secondary DNS.
                strTmp = String.Format("{0}.{1}.{2}.{3}", data(ind + 0), data(ind + 1), data(ind + 2), data(ind + 3))
                mLocal.Secondary_DNS = strTmp
                ind += 4

                ' Mon Local IP
                strTmp = String.Format("{0}.{1}.{2}.{3}", data(ind + 0), data(ind + 1), data(ind + 2), data(ind + 3))
                mLocal.Mon_Local_IP = strTmp
                ind += 4

                ' Mon Gateway.
                strTmp = String.Format("{0}.{1}.{2}.{3}", data(ind + 0), data(ind + 1), data(ind + 2), data(ind + 3))
                mLocal.Mon_Gateway = strTmp
                ind += 4

                ' Mon Netmask
                strTmp = String.Format("{0}.{1}.{2}.{3}", data(ind + 0), data(ind + 1), data(ind + 2), data(ind + 3))
                mLocal.Mon_Netmask = strTmp
                ind += 4

                ' Primary DNS.
                strTmp = String.Format("{0}.{1}.{2}.{3}", data(ind + 0), data(ind + 1), data(ind + 2), data(ind + 3))
                mLocal.Mon_Pri_DNS = strTmp
                ind += 4

                ' Secondary DNS.
                strTmp = String.Format("{0}.{1}.{2}.{3}", data(ind + 0), data(ind + 1), data(ind + 2), data(ind + 3))
                mLocal.Mon_Sec_DNS = strTmp
                ind += 4

                ' Control
                mLocal.Ctrl_DHCP = data(ind) : ind += 1
                ' The two control bytes at offsets 56 and 57 are assigned as raw bytes, matching
                ' the single low byte export wrote for each.
                mLocal.Ctrl_DNS = data(ind) : ind += 1

                dataStream.Read(data, 0, 64)

                '
                ' Remote Info
                '
                ind = 0

                '[REMOTE_INFO] =
                '    Hostname =    RC34-00000000
                '    Remote_IP =     172.0.0.1
                '    Remote_Port =     52426
                '    Timeout              =     0

                strTmp = System.Text.Encoding.ASCII.GetString(data, ind, 32)
                ' The 32-byte hostname keeps its NUL padding, so RC34-00000000 comes back followed
                ' by 19 NULs.
                mRemote.Hostname = strTmp
                ind += 32

                ' Remote IP
                If mSystem.Model_Name = "RC33" Then
                    ' The model name from the file, trimmed above, picks the layout; for RC33 the
                    ' 16-byte area holds four binary addresses.
                    strTmp = String.Format("{0}.{1}.{2}.{3}", data(ind + 0), data(ind + 1), data(ind + 2), data(ind + 3))
                    mRemote.Remote_IP1 = strTmp
                    ind += 4
                    strTmp = String.Format("{0}.{1}.{2}.{3}", data(ind + 0), data(ind + 1), data(ind + 2), data(ind + 3))
                    mRemote.Remote_IP2 = strTmp
                    ind += 4
                    strTmp = String.Format("{0}.{1}.{2}.{3}", data(ind + 0), data(ind + 1), data(ind + 2), data(ind + 3))
                    mRemote.Remote_IP3 = strTmp
                    ind += 4
                    strTmp = String.Format("{0}.{1}.{2}.{3}", data(ind + 0), data(ind + 1), data(ind + 2), data(ind + 3))
                    mRemote.Remote_IP4 = strTmp
                    ind += 4
                ElseIf mSystem.Model_Name = "RC34" Then
                    strTmp = System.Text.Encoding.ASCII.GetString(data, ind, 16)
                    mRemote.Remote_IP = strTmp
                    ind += 16
                End If

                ' Ports start at offset 48 for either model, or at 32 when the stored name matches
                ' neither; ToUInt16 uses machine byte order, as export did.
                mRemote.Remote_Port1 = BitConverter.ToUInt16(data, ind) : ind += 2
                mRemote.Remote_Port2 = BitConverter.ToUInt16(data, ind) : ind += 2
                mRemote.Remote_Port3 = BitConverter.ToUInt16(data, ind) : ind += 2
                mRemote.Remote_Port4 = BitConverter.ToUInt16(data, ind) : ind += 2

                ' Timeouts follow at 56–63, or at 40–47 in the shifted case, so ind ends at 64 or
                ' 48.
                mRemote.Timeout1 = BitConverter.ToUInt16(data, ind) : ind += 2
                mRemote.Timeout2 = BitConverter.ToUInt16(data, ind) : ind += 2
                mRemote.Timeout3 = BitConverter.ToUInt16(data, ind) : ind += 2
                mRemote.Timeout4 = BitConverter.ToUInt16(data, ind) : ind += 2

                dataStream.Read(data, 0, 64)

                '
                ' Network info
                '
                ind = 0

                '[NETWORK_INFO] = size = 12
                'Socket_Type =    Disable
                'Num_Socket =       0
                'Conflict_Flag =   0
                'Link_Flag =       0
                'Socket_Number1 =   255
                'Socket_Number2 =   255
                'Socket_Number3 =   255
                'Socket_Number4 =   255
                'Socket_Control1 =   0
                'Socket_Control2 =   0
                'Socket_Control3 =   0
                'Socket_Control4 =   0
                mNetwork.Socket_Type = data(ind) : ind += 1
                ' Network fields are raw single bytes at offsets 0–15 of the fourth record, in the
                ' order export wrote them.
                mNetwork.Number_Socket = data(ind) : ind += 1
                mNetwork.Conflict_Flag = data(ind) : ind += 1
                mNetwork.Link_Flag = data(ind) : ind += 1
                mNetwork.Socket_Number1 = data(ind) : ind += 1
                mNetwork.Socket_Number2 = data(ind) : ind += 1
                mNetwork.Socket_Number3 = data(ind) : ind += 1
                mNetwork.Socket_Number4 = data(ind) : ind += 1

                mNetwork.Socket_Control1 = data(ind) : ind += 1
                mNetwork.Socket_Control2 = data(ind) : ind += 1
                mNetwork.Socket_Control3 = data(ind) : ind += 1
                mNetwork.Socket_Control4 = data(ind) : ind += 1

                mNetwork.Socket_State1 = data(ind) : ind += 1
                mNetwork.Socket_State2 = data(ind) : ind += 1
                mNetwork.Socket_State3 = data(ind) : ind += 1
                mNetwork.Socket_State4 = data(ind) : ind += 1

                dataStream.Read(data, 0, 64)

                '
                ' Serial Info
                '
                ind = 0

                '[SERIAL_PORT] = size = 22
                'Baud_Rate =                9.600
                'Data_Bit =                 8
                'Parity =                   None
                'Stop_Bit =                 1
                'Flow_Ctrl =                None
                'Serial_Type =              RS-232
                'Recv_Tmo =                 0
                'Max_Pack =         0
                'Force_Transmit =       0
                'Delimiter1 =          0
                'Delimiter2 =          0
                'Delimiter_Ctrl =     0
                'Strip_Delimiter1 = 0
                'Strip_Delimiter2 = 0
                'Char_Timeout = 0
                mSerial.Baud_Rate = data(ind) : ind += 1
                ' Serial fields follow the export layout: bytes 0–5, three UInt16 values at 6–11,
                ' then bytes 12–17.
                mSerial.Data_Bit = data(ind) : ind += 1
                mSerial.Parity = data(ind) : ind += 1
                mSerial.Stop_Bit = data(ind) : ind += 1
                mSerial.Flow_Ctrl = data(ind) : ind += 1
                mSerial.Serial_Type = data(ind) : ind += 1
                ' Each two-byte value is assembled from ind and ind + 1 by ToUInt16, so ind must
                ' step by 2 here, not 1.
                mSerial.Recv_Tmo = BitConverter.ToUInt16(data, ind) : ind += 2
                mSerial.Max_Pack = BitConverter.ToUInt16(data, ind) : ind += 2
                mSerial.Force_Transmit = BitConverter.ToUInt16(data, ind) : ind += 2
                mSerial.Delimiter1 = data(ind) : ind += 1
                mSerial.Delimiter2 = data(ind) : ind += 1
                mSerial.Delimiter_Ctrl = data(ind) : ind += 1
                mSerial.Strip_Delimiter1 = data(ind) : ind += 1
                mSerial.Strip_Delimiter2 = data(ind) : ind += 1
                mSerial.Char_Timeout = data(ind) : ind += 1

                dataStream.Read(data, 0, 64)

                '
                ' Modem Info
                '
                ind = 0

                '[MODEM_INFO] =
                '   Acc_Point = 
                '   UserName  =  
                '   Password  = 
                strTmp = System.Text.Encoding.ASCII.GetString(data, ind, 32)
                ' The modem text keeps its NUL padding, so an empty access point comes back as 32
                ' NUL characters, not an empty string.
                mModem.Access_Point = strTmp
                ind += 32
                strTmp = System.Text.Encoding.ASCII.GetString(data, ind, 16)
                mModem.User_Name = strTmp
                ind += 16
                strTmp = System.Text.Encoding.ASCII.GetString(data, ind, 16)
                mModem.Password = strTmp
                ind += 16

                dataStream.Read(data, 0, 64)

                '
                ' Script Info
                '
                ind = 0

                '[SCRIPT_FILE]
                '   Path_File     = /mnt/data/data_path/script
                '   Script_File  = script.lua
                strTmp = System.Text.Encoding.ASCII.GetString(data, ind, 32)
                ' Path and file name each come from a 32-byte slot with padding kept.
                mScript.Path_File = strTmp
                ind += 32
                strTmp = System.Text.Encoding.ASCII.GetString(data, ind, 32)
                mScript.Script_File = strTmp
                ind += 32

                dataStream.Read(data, 0, 64)

                '
                ' Group Info
                '
                ind = 0

                '[GROUP_INFO] = size = 64
                '   Group_Name  =
                '   Group_Passwd  = 
                '   Table_Info  = 
                strTmp = System.Text.Encoding.ASCII.GetString(data, ind, 16)
                ' Group name and password come from 16-byte slots and the table name from a
                ' 32-byte slot.
                mGroup.Group_Name = strTmp
                ind += 16
                strTmp = System.Text.Encoding.ASCII.GetString(data, ind, 16)
                mGroup.Group_Password = strTmp
                ind += 16
                strTmp = System.Text.Encoding.ASCII.GetString(data, ind, 32)
                mGroup.Table_Name = strTmp
                ind += 32

                dataStream.Read(data, 0, 64)

                '
                ' Database Info
                '
                ind = 0

                '[DATABASE_INFO] = size = 64
                '   Device_Name  =
                '   Telephone_Number  =
                strTmp = System.Text.Encoding.ASCII.GetString(data, ind, 32)
                ' Device name and telephone number each come from a 32-byte slot.
                mDbase.Device_Name = strTmp
                ind += 32
                strTmp = System.Text.Encoding.ASCII.GetString(data, ind, 32)
                mDbase.Tel_Number = strTmp
                ind += 32

                dataStream.Read(data, 0, 64)

                '
                ' Dataport
                '
                ind = 0

                '[DATAPORT_INFO] = size = 16
                'Port_Number =         0
                'Keep_Alive =       0
                'Socket_Type =         0
                'Cut_Ctrl =         0

                mDport.Port_Number = BitConverter.ToUInt16(data, ind) : ind += 2
                ' Keep-alive comes from offsets 2–3, socket type from 4 and cut control from 5;
                ' bytes 6–63 are ignored.
                mDport.Keep_Alive = BitConverter.ToUInt16(data, ind) : ind += 2
                mDport.Socket_Type = data(ind) : ind += 1
                mDport.Cut_Ctrl = data(ind) : ind += 1

                ' Closed before GetFromNonBindingData, so the file is already released if that
                ' call throws.
                dataStream.Close()

                ' Reached only after all ten records have decoded; if any earlier step throws,
                ' this call is skipped and the section objects keep whatever was assigned so far.
                GetFromNonBindingData()
                MessageBox.Show("Import config file complete", mSystem.Model_Name)
            End If
        Catch ex As Exception
            If IsNothing(dataStream) Then
            Else
                dataStream.Close()
            End If
            ' The title uses mSystem.Model_Name, which already holds the name from the file if the
            ' failure came after the first record.
            MessageBox.Show("Error: " & ex.Message, mSystem.Model_Name)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub


        Private Sub mnExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnExport.Click
            ' Menu entry point; the dialog, error and cursor handling all live in
            ' Export_Config_File.
            Export_Config_File()
        End Sub

        Private Sub mnImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnImport.Click
            ' Menu entry point; the length check, error handling and cursor reset all live in
            ' Import_Config_File.
            Import_Config_File()
        End Sub

        ''' <summary>
        ''' Acts only when the current model is RC33. Index 0 shows both port pairs, 1 shows only
        ''' the remote port and 2 only the local port; for any other index or model the visibility
        ''' set earlier stays as it is.
        ''' </summary>
        Private Sub cbxSocket_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxSocket.SelectedIndexChanged
            '
            'RC33
            '
            If mSystem.Model_Name = "RC33" Then
                If cbxSocket.SelectedIndex = 0 Then
                    'ComPort
                    lbRemPort.Visible = True
                    nudRemPort.Visible = True
                    lbLocPort.Visible = True
                    nudLocPort.Visible = True
                ElseIf cbxSocket.SelectedIndex = 1 Then
                    'UDP_Client
                    lbRemPort.Visible = True
                    nudRemPort.Visible = True
                    lbLocPort.Visible = False
                    nudLocPort.Visible = False
                ElseIf cbxSocket.SelectedIndex = 2 Then
                    'UDP_Server()
                    lbRemPort.Visible = False
                    nudRemPort.Visible = False
                    lbLocPort.Visible = True
                    nudLocPort.Visible = True
                End If
            End If
        End Sub


        Private Sub UpdateAdvancedMode(ByVal b As Byte)
            ' Any non-zero byte checks the box; only 0 clears it.
            If b > 0 Then
                chkAdvanced.Checked = True
            Else
                chkAdvanced.Checked = False
            End If
        End Sub

        Private Sub UpdateSimStatus(ByVal s As Byte)
            Dim str As String = ""
            ' Only 0 shows Failed; every other value, for example 1 or 255, shows Ok.
            If s = 0 Then
                str = "Failed"
            Else
                str = "Ok"
            End If
            lblSIM.Text = str
        End Sub

        ''' <summary>
        ''' Maps a 0–31 level linearly onto 0–100 and shows one decimal place: each step is 100/31 ≈
        ''' 3.2258, so 15 shows 48.4 and 31 shows 100.0. Nothing clamps the input, so 32 shows
        ''' 103.2.
        ''' </summary>
        Private Sub UpdateSignal(ByVal xSignalLevel As Byte)
            '0~31 bits  -> X --> 0~100% convert
            'X=  31*bits --> 31~ 0 / 0~ 31 --> 0~100*bits
            Dim si As Single = 0
            Const PctX1 As Integer = 0
            Const PctX2 As Integer = 31
            Const PctY1 As Integer = 0
            Const PctY2 As Integer = 100
            ' The VB / operator divides in floating point, so 100/31 is not truncated to 3; the
            ' Double result is narrowed to Single on assignment.
            si = (PctY2 - PctY1) / (PctX2 - PctX1) * (xSignalLevel - PctX1) + PctY1

            lblSignal.Text = si.ToString("0.0")
        End Sub

        ''' <summary>
        ''' Reads the idle spinner, caps the value at 1440 and returns it widened to UInt32.
        ''' </summary>
        Private Function GetDataIdle() As UInt32
            Dim nd As UInt16 = 0

            ' Convert.ToUInt16 rounds a Decimal to the nearest integer with ties to even (2.5
            ' gives 2, 3.5 gives 4), and throws OverflowException for negative values or values
            ' above 65535.
            nd = Convert.ToUInt16(nudIdle.Value)
            ' Values of 1440 and above are capped, so 2000 returns 1440.
            If nd >= 1440 Then
                nd = 1440
            End If
            Return nd
        End Function

        Private Sub UpdateDataIdle(ByVal v As UInt32)
            ' The incoming value is capped at 1440 first; the NumericUpDown still throws
            ' ArgumentOutOfRangeException if the capped value lies outside its Minimum–Maximum
            ' range.
            If v >= 1440 Then
                v = 1440
            End If
            nudIdle.Value = v
        End Sub

    End Class
