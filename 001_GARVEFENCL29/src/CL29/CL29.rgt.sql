-- CL29.rgt: the register template of the CL29 data logger. Pages and columns are those the bc*
-- classes of the plug-in read; a register's address is its offset in the .cfg layout that
-- Export_Config_File writes (system 0, network 64, digital 384, analog 512 = 0x200 + ch * 0x40,
-- calibration 768, record 896, upload 960, AI calibration and NTP 1024, tags 1120). Analog_Wr is
-- the analog block again at 0x8200 + ch * 0x40, the address range with bit 15 set that the
-- plug-in writes analog settings to (btnSetType); the module reads and writes the same channel
-- block there. Reg_Prog holds the register programs the forms and the explorer run.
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

-- A page with Page_typeof holds one row per register, its columns being the fields of that type.
INSERT INTO page_info VALUES
  ('SystemInfo', NULL, 1), ('Network_Info', NULL, 2), ('Record_ITV', 'Record_ITV', 3),
  ('Record_Ctrl', NULL, 4), ('Upload_ITV', 'Upload_ITV', 5), ('Upload_Ctrl', NULL, 6),
  ('Digital_Info', 'Digital_Info', 7), ('Analog_Info', 'Analog_Info', 8), ('Analog_Wr', 'Analog_Wr', 9),
  ('Cal_Info', 'Cal_Info', 10), ('AICal_Info', NULL, 11), ('TagInfo', 'TagInfo', 12);

-- Defined types: Reg_FromAddr is the field's offset inside its register. The fields of a type
-- follow each other without gaps, since a register is written as its fields joined in order.
CREATE TEMP TABLE f (t TEXT, n TEXT, o INT, l INT, d TEXT);
INSERT INTO f VALUES
  ('Record_ITV', 'Start_Minute', 0, 1, 'UINT8'), ('Record_ITV', 'Start_Hour', 1, 1, 'UINT8'),
  ('Record_ITV', 'Stop_Minute', 2, 1, 'UINT8'), ('Record_ITV', 'Stop_Hour', 3, 1, 'UINT8'),
  ('Record_ITV', 'Interval', 4, 2, 'UINT16'), ('Record_ITV', 'Average', 6, 2, 'UINT16'),
  ('Digital_Info', 'Name', 0, 16, 'CHAR'), ('Digital_Info', 'Unit', 16, 12, 'CHAR'),
  ('Digital_Info', 'Point', 28, 1, 'UINT8'), ('Digital_Info', 'Type', 29, 1, 'UINT8'),
  ('Digital_Info', 'Control', 30, 1, 'UINT8'), ('Digital_Info', 'Reserved1', 31, 1, 'UINT8'),
  ('Digital_Info', 'Multiply', 32, 4, 'FLOAT'), ('Digital_Info', 'Message_On', 36, 12, 'CHAR'),
  ('Digital_Info', 'Message_Off', 48, 12, 'CHAR'), ('Digital_Info', 'Reserved2', 60, 1, 'UINT8'),
  ('Analog_Info', 'Name', 0, 16, 'CHAR'), ('Analog_Info', 'Unit', 16, 12, 'CHAR'),
  ('Analog_Info', 'Point', 28, 1, 'UINT8'), ('Analog_Info', 'Type', 29, 1, 'UINT8'),
  ('Analog_Info', 'Control', 30, 1, 'UINT8'), ('Analog_Info', 'Reserved', 31, 1, 'CHAR'),
  ('Analog_Info', 'Maximum_Input', 32, 4, 'FLOAT'), ('Analog_Info', 'Minimum_Input', 36, 4, 'FLOAT'),
  ('Analog_Info', 'Maximum_Output', 40, 4, 'FLOAT'), ('Analog_Info', 'Minimum_Output', 44, 4, 'FLOAT'),
  ('Analog_Info', 'Resister_Terminator', 48, 4, 'FLOAT'), ('Analog_Info', 'Span_Compensate', 52, 4, 'FLOAT'),
  ('Analog_Info', 'Zero_Compensate', 56, 4, 'FLOAT'), ('Analog_Info', 'Bias_Compensate', 60, 4, 'FLOAT'),
  ('Cal_Info', 'Zero_0_100_mV', 0, 4, 'FLOAT'), ('Cal_Info', 'Zero_0_500_mV', 4, 4, 'FLOAT'),
  ('Cal_Info', 'Zero_0_1_Volt', 8, 4, 'FLOAT'), ('Cal_Info', 'Zero_0_2_Volt', 12, 4, 'FLOAT'),
  ('Cal_Info', 'Span_0_100_mV', 16, 4, 'FLOAT'), ('Cal_Info', 'Span_0_500_mV', 20, 4, 'FLOAT'),
  ('Cal_Info', 'Span_0_1_Volt', 24, 4, 'FLOAT'), ('Cal_Info', 'Span_0_2_Volt', 28, 4, 'FLOAT'),
  ('TagInfo', 'value', 0, 4, 'UINT32'), ('TagInfo', 'name', 4, 16, 'CHAR'),
  ('TagInfo', 'ctrl', 20, 1, 'UINT8'), ('TagInfo', 'data_type', 21, 1, 'UINT8');
INSERT INTO f SELECT 'Upload_ITV', n, o, l, d FROM f WHERE t = 'Record_ITV';
INSERT INTO f SELECT 'Analog_Wr', n, o, l, d FROM f WHERE t = 'Analog_Info';
INSERT INTO Reg_DefinedType (Page_Name, Reg_Name, Reg_HexAddr, Reg_FromAddr, Reg_ToAddr, Reg_ByteLength,
  Reg_DataType, Reg_Accessible, Reg_Value)
  SELECT t, n, printf('%04X', o), o, o + l - 1, l, d, 'RW', '' FROM f;

-- Registers of the pages without a type: one register a column.
CREATE TEMP TABLE r (p TEXT, n TEXT, a INT, l INT, d TEXT, acc TEXT, v TEXT);
INSERT INTO r VALUES
  ('SystemInfo', 'Model_Name', 0, 12, 'CHAR', 'R', '434C3239' || hex(zeroblob(8))),
  ('SystemInfo', 'FW_Version', 12, 8, 'CHAR', 'R', '312E30302E303000'),
  ('SystemInfo', 'HW_Version', 20, 6, 'CHAR', 'R', '312E30000000'),
  ('SystemInfo', 'Serial_Number', 26, 8, 'CHAR', 'R', '3030303030303030'),
  ('SystemInfo', 'MAC_Address', 34, 6, 'MAC', 'R', hex(zeroblob(6))),
  ('SystemInfo', 'Check_Sum', 40, 2, 'UINT16', 'R', '0000'),
  ('SystemInfo', 'Module_Name', 42, 22, 'CHAR', 'RW', hex(zeroblob(22))),
  ('Network_Info', 'Access_Point_Name', 64, 32, 'CHAR', 'RW', hex(zeroblob(32))),
  ('Network_Info', 'User_Name', 96, 16, 'CHAR', 'RW', hex(zeroblob(16))),
  ('Network_Info', 'Password', 112, 16, 'CHAR', 'RW', hex(zeroblob(16))),
  ('Network_Info', 'Local_IP', 128, 4, 'IPV4', 'RW', 'C0A80001'),
  ('Network_Info', 'Defaut_Gateway', 132, 4, 'IPV4', 'RW', 'C0A80002'),
  ('Network_Info', 'Net_Mask', 136, 4, 'IPV4', 'RW', 'FFFFFF00'),
  ('Network_Info', 'Primary_DNS', 140, 4, 'IPV4', 'RW', 'C0A80003'),
  ('Network_Info', 'Secondary_DNS', 144, 4, 'IPV4', 'RW', 'C0A80004'),
  ('Network_Info', 'Remote_IP', 148, 4, 'IPV4', 'RW', 'C0A80005'),
  ('Network_Info', 'Remote_Host', 152, 32, 'CHAR', 'RW', hex(zeroblob(32))),
  ('Network_Info', 'Remote_Port', 184, 2, 'UINT16', 'RW', '5000'),
  ('Network_Info', 'Path', 192, 32, 'CHAR', 'RW', hex(zeroblob(32))),
  ('Network_Info', 'Script', 224, 32, 'CHAR', 'RW', hex(zeroblob(32))),
  ('Network_Info', 'Group_Name', 256, 32, 'CHAR', 'RW', hex(zeroblob(32))),
  ('Network_Info', 'Group_Key', 288, 16, 'CHAR', 'RW', hex(zeroblob(16))),
  ('Network_Info', 'Table_Name', 320, 32, 'CHAR', 'RW', hex(zeroblob(32))),
  ('Network_Info', 'Device_Name', 352, 32, 'CHAR', 'RW', hex(zeroblob(32))),
  ('Record_Ctrl', 'Record_Mode', 944, 1, 'UINT8', 'RW', '00'),
  ('Record_Ctrl', 'Record_Day_Week', 945, 1, 'UINT8', 'RW', '7F'),
  ('Record_Ctrl', 'Record_Total', 946, 1, 'UINT8', 'RW', '01'),
  ('Record_Ctrl', 'Record_Reserved1', 947, 1, 'UINT8', 'RW', '00'),
  ('Record_Ctrl', 'Record_Hour_Day', 948, 4, 'UINT32', 'RW', '00000000'),
  ('Upload_Ctrl', 'Upload_Mode', 1008, 1, 'UINT8', 'RW', '00'),
  ('Upload_Ctrl', 'Upload_Day_Week', 1009, 1, 'UINT8', 'RW', '7F'),
  ('Upload_Ctrl', 'Upload_Total', 1010, 1, 'UINT8', 'RW', '01'),
  ('Upload_Ctrl', 'Upload_Reserved1', 1011, 1, 'UINT8', 'RW', '00'),
  ('Upload_Ctrl', 'Upload_Hour_Day', 1012, 4, 'UINT32', 'RW', '00000000'),
  ('AICal_Info', 'Zero1_1', 1024, 4, 'FLOAT', 'R', '00000000'),
  ('AICal_Info', 'Zero1_2', 1028, 4, 'FLOAT', 'R', '00000000'),
  ('AICal_Info', 'Zero1_3', 1032, 4, 'FLOAT', 'R', '00000000'),
  ('AICal_Info', 'Zero1_4', 1036, 4, 'FLOAT', 'R', '00000000'),
  ('AICal_Info', 'Span1_1', 1040, 4, 'FLOAT', 'R', '0000803F'),
  ('AICal_Info', 'Span1_2', 1044, 4, 'FLOAT', 'R', '0000803F'),
  ('AICal_Info', 'Span1_3', 1048, 4, 'FLOAT', 'R', '0000803F'),
  ('AICal_Info', 'Span1_4', 1052, 4, 'FLOAT', 'R', '0000803F'),
  ('AICal_Info', 'NTP_Server', 1056, 32, 'CHAR', 'RW', hex(zeroblob(32)));

-- Registers of the typed pages: Record_ITV1-6 and TagInfo1-4 repeat with their stride, the
-- channel blocks per channel. Values: 00:00 to 00:00 every 60 s averaged once, multiply 1, a
-- 4-20 mA input scaled 0-100, calibration span 1, all four tags recorded and the two totalizers
-- as Double (data type 2): the record size the plug-in assumes before it has asked the module.
WITH RECURSIVE k(i) AS (SELECT 0 UNION ALL SELECT i + 1 FROM k WHERE i < 5)
INSERT INTO r SELECT 'Record_ITV', 'Record_ITV' || (i + 1), 896 + 8 * i, 8, 'Record_ITV', 'RW',
  '000000003C000100' FROM k
UNION ALL SELECT 'Digital_Info', 'Digital_Info' || (i + 1), 384 + 64 * i, 61, 'Digital_Info', 'RW',
  hex(zeroblob(32)) || '0000803F' || hex(zeroblob(25)) FROM k WHERE i < 2
UNION ALL SELECT 'Analog_Info', 'Analog_Info' || (i + 1), 512 + 64 * i, 64, 'Analog_Info', 'RW',
  hex(zeroblob(28)) || '023C0100' || '0000A041' || '00008040' || '0000C842' || '00000000'
  || hex(zeroblob(4)) || '0000803F' || hex(zeroblob(8)) FROM k WHERE i < 4
UNION ALL SELECT 'Analog_Wr', 'Analog_Wr' || (i + 1), 33280 + 64 * i, 64, 'Analog_Wr', 'RW',
  hex(zeroblob(28)) || '023C0100' || '0000A041' || '00008040' || '0000C842' || '00000000'
  || hex(zeroblob(4)) || '0000803F' || hex(zeroblob(8)) FROM k WHERE i < 4
UNION ALL SELECT 'Cal_Info', 'Cal_Info' || (i + 1), 768 + 32 * i, 32, 'Cal_Info', 'R',
  hex(zeroblob(16)) || '0000803F0000803F0000803F0000803F' FROM k WHERE i < 4
UNION ALL SELECT 'Upload_ITV', 'Upload_ITV' || (i + 1), 960 + 8 * i, 8, 'Upload_ITV', 'RW',
  '00000000100E0100' FROM k WHERE i < 1
UNION ALL SELECT 'TagInfo', 'TagInfo' || (i + 1), 1120 + 32 * i, 22, 'TagInfo', 'RW',
  hex(zeroblob(20)) || '01' || CASE WHEN i < 2 THEN '02' ELSE '00' END FROM k WHERE i < 4;

INSERT INTO Reg_AddrMap (Page_Name, Reg_Name, Reg_HexAddr, Reg_FromAddr, Reg_ToAddr, Reg_ByteLength,
  Reg_DataType, Reg_Accessible, Reg_Value)
  SELECT p, n, printf('%04X', a), a, a + l - 1, l, d, acc, v FROM r;

-- Register programs. Writes go register by register where the registers leave gaps, because a
-- write sends the registers that start in its range joined together.
INSERT INTO Reg_Prog VALUES
  ('ReadSystem', 1, 'RREG', 0, 64, '', 'Read system info'),
  ('ReadNetwork', 1, 'RREG', 64, 320, '', 'Read network info'),
  ('ReadDigital', 1, 'RREG', 384, 128, '', 'Read digital inputs'),
  ('ReadAnalog', 1, 'RREG', 512, 256, '', 'Read analog inputs'),
  ('ReadCalibrate', 1, 'RREG', 768, 128, '', 'Read calibration'),
  ('ReadCalibrate', 2, 'RREG', 1024, 64, '', 'Read AI calibration'),
  ('ReadCalendar', 1, 'RREG', 896, 128, '', 'Read record and upload schedule'),
  ('ReadTag', 1, 'RREG', 1120, 128, '', 'Read tags'),
  ('ReadAIComp', 1, 'RREG', 33280, 256, '', 'Read AI compensation'),
  ('WriteNetwork', 1, 'WREG', 64, 122, '', 'Write modem and server'),
  ('WriteNetwork', 2, 'WREG', 192, 112, '', 'Write path and group'),
  ('WriteNetwork', 3, 'WREG', 320, 64, '', 'Write table and device'),
  ('WriteNetwork', 4, 'WREG', 1056, 32, '', 'Write NTP server'),
  ('WriteDigital', 1, 'WREG', 384, 61, '', 'Write digital input 1'),
  ('WriteDigital', 2, 'WREG', 448, 61, '', 'Write digital input 2'),
  ('WriteAnalog', 1, 'WREG', 512, 256, '', 'Write analog inputs'),
  ('WriteCalendar', 1, 'WREG', 896, 56, '', 'Write record schedule'),
  ('WriteCalendar', 2, 'WREG', 960, 8, '', 'Write upload interval'),
  ('WriteCalendar', 3, 'WREG', 1008, 8, '', 'Write upload schedule'),
  ('WriteTag', 1, 'WREG', 1120, 22, '', 'Write tag 1'),
  ('WriteTag', 2, 'WREG', 1152, 22, '', 'Write tag 2'),
  ('WriteTag', 3, 'WREG', 1184, 22, '', 'Write tag 3'),
  ('WriteTag', 4, 'WREG', 1216, 22, '', 'Write tag 4'),
  ('WriteAIComp', 1, 'WREG', 33280, 256, '', 'Write AI compensation');
-- The explorer's Read/Write Config: every read; every write of the settings (not AI compensation,
-- which mirrors the analog block).
INSERT INTO Reg_Prog SELECT 'ReadConfig', ROW_NUMBER() OVER (ORDER BY StartAddr), CmdName, StartAddr,
  ByteLength, WriteValue, Remark FROM Reg_Prog WHERE CmdName = 'RREG';
INSERT INTO Reg_Prog SELECT 'WriteConfig', ROW_NUMBER() OVER (ORDER BY StartAddr), CmdName, StartAddr,
  ByteLength, WriteValue, Remark FROM Reg_Prog WHERE CmdName = 'WREG' AND PID <> 'WriteAIComp';
