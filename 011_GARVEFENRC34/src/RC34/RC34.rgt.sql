-- RC34.rgt: the register template of the RC34 remote controller. Ten flat pages, one 64-byte block
-- each, in the order and at the offsets that MainForm's Export_Config_File writes them; the
-- registers that the export leaves out sit in the free bytes of their page's block. CHAR defaults
-- are given as text and stored as hex, padded with zeroes; the other defaults are given as hex.
DROP TABLE IF EXISTS page_info;
DROP TABLE IF EXISTS Reg_AddrMap;
DROP TABLE IF EXISTS Reg_DefinedType;
DROP TABLE IF EXISTS Reg_Prog;
DROP TABLE IF EXISTS Reg_EnumValue;
CREATE TABLE page_info (page_name TEXT PRIMARY KEY, Page_typeof TEXT, page_no INT);
CREATE TABLE Reg_AddrMap (Page_Name TEXT NOT NULL, Reg_Name TEXT NOT NULL, Reg_HexAddr TEXT,
  Reg_FromAddr INT, Reg_ToAddr INT, Reg_ByteLength SMALLINT, Reg_DataType TEXT, Reg_Accessible TEXT,
  Reg_EnumName TEXT, Reg_Min DOUBLE, Reg_Max DOUBLE, Reg_Remark TEXT, Reg_Value TEXT,
  PRIMARY KEY (Page_Name, Reg_Name));
CREATE TABLE Reg_DefinedType AS SELECT * FROM Reg_AddrMap WHERE 0;
CREATE TABLE Reg_Prog (PID TEXT NOT NULL, SeqNo SMALLINT, CmdName TEXT NOT NULL, StartAddr INT NOT NULL,
  ByteLength SMALLINT, WriteValue TEXT, Remark TEXT, PRIMARY KEY (PID, CmdName, StartAddr));
CREATE TABLE Reg_EnumValue (PropName TEXT NOT NULL, ValueName TEXT NOT NULL, PropValue INT,
  PRIMARY KEY (PropName, ValueName));

INSERT INTO page_info VALUES
  ('SystemInfo', NULL, 1), ('Local_Info', NULL, 2), ('Remote_Info', NULL, 3), ('Network_Info', NULL, 4),
  ('Serial_Info', NULL, 5), ('Modem_Info', NULL, 6), ('Script_Info', NULL, 7), ('Group_Info', NULL, 8),
  ('Database_Info', NULL, 9), ('Dataport_Info', NULL, 10);

INSERT INTO Reg_AddrMap (Page_Name, Reg_Name, Reg_HexAddr, Reg_FromAddr, Reg_ToAddr, Reg_ByteLength,
  Reg_DataType, Reg_Accessible, Reg_Value)
SELECT column1, column2, printf('%04X', column3), column3, column3 + column4 - 1, column4, column5, column6,
  CASE column5 WHEN 'CHAR' THEN substr(hex(column7) || hex(zeroblob(column4)), 1, column4 * 2) ELSE column7 END
FROM (VALUES
  ('SystemInfo', 'Model_Name', 0, 12, 'CHAR', 'R', 'RC34'),
  ('SystemInfo', 'FW_Version', 12, 8, 'CHAR', 'R', '1.00.00'),
  ('SystemInfo', 'HW_Version', 20, 6, 'CHAR', 'R', '1.0'),
  ('SystemInfo', 'Serial_Number', 26, 8, 'CHAR', 'R', '00000000'),
  ('SystemInfo', 'MAC_Address', 34, 6, 'MAC', 'R', '000000000000'),
  ('SystemInfo', 'Check_Sum', 40, 2, 'UINT16', 'R', '0000'),
  ('SystemInfo', 'Module_Name', 42, 22, 'CHAR', 'R', 'RC34'),
  ('Local_Info', 'Hostname', 64, 16, 'CHAR', 'RW', 'RC34-00000000'),
  ('Local_Info', 'Local_IP', 80, 4, 'IPV4', 'RW', '00000000'),
  ('Local_Info', 'Gateway', 84, 4, 'IPV4', 'RW', '00000000'),
  ('Local_Info', 'Netmask', 88, 4, 'IPV4', 'RW', '00000000'),
  ('Local_Info', 'Primary_DNS', 92, 4, 'IPV4', 'RW', '00000000'),
  ('Local_Info', 'Secondary_DNS', 96, 4, 'IPV4', 'RW', '00000000'),
  ('Local_Info', 'Mon_Local_IP', 100, 4, 'IPV4', 'R', '00000000'),
  ('Local_Info', 'Mon_Gateway', 104, 4, 'IPV4', 'R', '00000000'),
  ('Local_Info', 'Mon_Netmask', 108, 4, 'IPV4', 'R', '00000000'),
  ('Local_Info', 'Mon_Pri_DNS', 112, 4, 'IPV4', 'R', '00000000'),
  ('Local_Info', 'Mon_Sec_DNS', 116, 4, 'IPV4', 'R', '00000000'),
  ('Local_Info', 'Ctrl_DHCP', 120, 1, 'UINT8', 'RW', '01'),
  ('Local_Info', 'Ctrl_DNS', 121, 1, 'UINT8', 'RW', '00'),
  ('Local_Info', 'Local_Port', 122, 2, 'UINT16', 'RW', '0000'),
  ('Local_Info', 'Lan_Link', 124, 1, 'UINT8', 'R', '00'),
  ('Local_Info', 'Modem_Status', 125, 1, 'UINT8', 'R', '00'),
  ('Remote_Info', 'Hostname', 128, 32, 'CHAR', 'RW', 'server.example'),
  ('Remote_Info', 'Remote_IP', 160, 16, 'CHAR', 'RW', ''),
  ('Remote_Info', 'Remote_Port1', 176, 2, 'UINT16', 'RW', 'CACC'),
  ('Remote_Info', 'Remote_Port2', 178, 2, 'UINT16', 'RW', '0000'),
  ('Remote_Info', 'Remote_Port3', 180, 2, 'UINT16', 'RW', '0000'),
  ('Remote_Info', 'Remote_Port4', 182, 2, 'UINT16', 'RW', '0000'),
  ('Remote_Info', 'Timeout1', 184, 2, 'UINT16', 'RW', '0000'),
  ('Remote_Info', 'Timeout2', 186, 2, 'UINT16', 'RW', '0000'),
  ('Remote_Info', 'Timeout3', 188, 2, 'UINT16', 'RW', '0000'),
  ('Remote_Info', 'Timeout4', 190, 2, 'UINT16', 'RW', '0000'),
  ('Network_Info', 'Socket_Type', 192, 1, 'UINT8', 'RW', '00'),
  ('Network_Info', 'Number_Socket', 193, 1, 'UINT8', 'R', '00'),
  ('Network_Info', 'Conflict_Flag', 194, 1, 'UINT8', 'R', '00'),
  ('Network_Info', 'Link_Flag', 195, 1, 'UINT8', 'R', '00'),
  ('Network_Info', 'Signal_Level', 208, 1, 'UINT8', 'R', '00'),
  ('Network_Info', 'Modem_State', 209, 1, 'UINT8', 'R', '00'),
  ('Network_Info', 'Data_State', 210, 1, 'UINT8', 'R', '00'),
  ('Network_Info', 'Redirect_Ctrl', 211, 1, 'UINT8', 'R', '00'),
  ('Network_Info', 'Reg_Status', 212, 1, 'UINT8', 'R', '00'),
  ('Network_Info', 'Net_Operator', 216, 16, 'CHAR', 'R', ''),
  ('Network_Info', 'Net_Mode', 232, 12, 'CHAR', 'R', ''),
  ('Network_Info', 'Net_System_Mode', 244, 12, 'CHAR', 'R', ''),
  ('Serial_Info', 'Baud_Rate', 256, 1, 'UINT8', 'RW', '01'),
  ('Serial_Info', 'Data_Bit', 257, 1, 'UINT8', 'RW', '01'),
  ('Serial_Info', 'Parity', 258, 1, 'UINT8', 'RW', '00'),
  ('Serial_Info', 'Stop_Bit', 259, 1, 'UINT8', 'RW', '00'),
  ('Serial_Info', 'Flow_Ctrl', 260, 1, 'UINT8', 'RW', '00'),
  ('Serial_Info', 'Serial_Type', 261, 1, 'UINT8', 'RW', '00'),
  ('Serial_Info', 'Recv_Tmo', 262, 2, 'UINT16', 'RW', '0000'),
  ('Serial_Info', 'Max_Pack', 264, 2, 'UINT16', 'RW', '0000'),
  ('Serial_Info', 'Force_Transmit', 266, 2, 'UINT16', 'RW', '0000'),
  ('Serial_Info', 'Delimiter1', 268, 1, 'UINT8', 'RW', '0D'),
  ('Serial_Info', 'Delimiter2', 269, 1, 'UINT8', 'RW', '0A'),
  ('Serial_Info', 'Delimiter_Ctrl', 270, 1, 'UINT8', 'RW', '00'),
  ('Serial_Info', 'Strip_Delimiter1', 271, 1, 'UINT8', 'RW', '00'),
  ('Serial_Info', 'Strip_Delimiter2', 272, 1, 'UINT8', 'RW', '00'),
  ('Serial_Info', 'Char_Timeout', 273, 1, 'UINT8', 'RW', '00'),
  ('Modem_Info', 'Access_Point', 320, 32, 'CHAR', 'RW', 'internet'),
  ('Modem_Info', 'User_Name', 352, 16, 'CHAR', 'RW', ''),
  ('Modem_Info', 'Password', 368, 16, 'CHAR', 'RW', ''),
  ('Script_Info', 'Path_File', 384, 32, 'CHAR', 'RW', '/mnt/data/data_path/script'),
  ('Script_Info', 'Script_File', 416, 32, 'CHAR', 'RW', 'script.lua'),
  ('Group_Info', 'Group_Name', 448, 16, 'CHAR', 'RW', ''),
  ('Group_Info', 'Group_Password', 464, 16, 'CHAR', 'RW', ''),
  ('Group_Info', 'Table_Name', 480, 32, 'CHAR', 'RW', ''),
  ('Database_Info', 'Device_Name', 512, 32, 'CHAR', 'RW', 'RC34'),
  ('Database_Info', 'Tel_Number', 544, 32, 'CHAR', 'RW', ''),
  ('Dataport_Info', 'Port_Number', 576, 2, 'UINT16', 'RW', '0000'),
  ('Dataport_Info', 'Keep_Alive', 578, 2, 'UINT16', 'RW', '0000'),
  ('Dataport_Info', 'Socket_Type', 580, 1, 'UINT8', 'RW', '00'),
  ('Dataport_Info', 'Cut_Ctrl', 581, 1, 'UINT8', 'RW', '00'),
  ('Dataport_Info', 'resv', 582, 1, 'UINT8', 'RW', '00'),
  ('Dataport_Info', 'Idle_Cnt', 583, 4, 'UINT32', 'RW', '00000000'),
  ('Dataport_Info', 'Local_IP', 587, 4, 'IPV4', 'R', '00000000'),
  ('Dataport_Info', 'SIM_Status', 591, 1, 'UINT8', 'R', '00'));

-- The four sockets' numbers, controls and states of the Network_Info page.
INSERT INTO Reg_AddrMap (Page_Name, Reg_Name, Reg_HexAddr, Reg_FromAddr, Reg_ToAddr, Reg_ByteLength,
  Reg_DataType, Reg_Accessible, Reg_Value)
WITH RECURSIVE n(k) AS (SELECT 1 UNION ALL SELECT k + 1 FROM n WHERE k < 4)
SELECT 'Network_Info', f.name || k, printf('%04X', f.base + k - 1), f.base + k - 1, f.base + k - 1, 1,
  'UINT8', 'R', f.value
FROM n, (SELECT 'Socket_Number' AS name, 196 AS base, 'FF' AS value
         UNION ALL SELECT 'Socket_Control', 200, '00' UNION ALL SELECT 'Socket_State', 204, '00') AS f;

-- ReadConfig reads every page; WriteConfig writes the settings (the status registers stay out);
-- the Network tab's Refresh reads the status parts; the Modem window writes the modem page.
INSERT INTO Reg_Prog VALUES
  ('ReadConfig', 1, 'RREG', 0, 64, '', 'Read system info'),
  ('ReadConfig', 2, 'RREG', 64, 64, '', 'Read LAN settings'),
  ('ReadConfig', 3, 'RREG', 128, 64, '', 'Read remote settings'),
  ('ReadConfig', 4, 'RREG', 192, 64, '', 'Read network state'),
  ('ReadConfig', 5, 'RREG', 256, 64, '', 'Read serial settings'),
  ('ReadConfig', 6, 'RREG', 320, 64, '', 'Read modem settings'),
  ('ReadConfig', 7, 'RREG', 384, 64, '', 'Read script settings'),
  ('ReadConfig', 8, 'RREG', 448, 64, '', 'Read group settings'),
  ('ReadConfig', 9, 'RREG', 512, 64, '', 'Read database settings'),
  ('ReadConfig', 10, 'RREG', 576, 64, '', 'Read data port settings'),
  ('WriteConfig', 1, 'WREG', 64, 36, '', 'Write LAN addresses'),
  ('WriteConfig', 2, 'WREG', 120, 4, '', 'Write LAN controls'),
  ('WriteConfig', 3, 'WREG', 128, 64, '', 'Write remote settings'),
  ('WriteConfig', 4, 'WREG', 192, 1, '', 'Write socket type'),
  ('WriteConfig', 5, 'WREG', 256, 18, '', 'Write serial settings'),
  ('WriteConfig', 6, 'WREG', 320, 64, '', 'Write modem settings'),
  ('WriteConfig', 7, 'WREG', 384, 64, '', 'Write script settings'),
  ('WriteConfig', 8, 'WREG', 448, 64, '', 'Write group settings'),
  ('WriteConfig', 9, 'WREG', 512, 64, '', 'Write database settings'),
  ('WriteConfig', 10, 'WREG', 576, 11, '', 'Write data port settings'),
  ('ReadModem', 1, 'RREG', 124, 2, '', 'Read modem status'),
  ('ReadRemote', 1, 'RREG', 128, 64, '', 'Read remote settings'),
  ('ReadSignal', 1, 'RREG', 208, 5, '', 'Read signal'),
  ('ReadNetwork', 1, 'RREG', 192, 64, '', 'Read network state'),
  ('ReadDataPort', 1, 'RREG', 576, 16, '', 'Read data port state'),
  ('WriteModem', 1, 'WREG', 320, 64, '', 'Write modem settings');
