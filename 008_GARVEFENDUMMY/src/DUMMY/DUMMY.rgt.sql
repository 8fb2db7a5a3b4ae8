-- DUMMY.rgt: the register template of the DUMMY model, only the 64-byte SystemInfo block at
-- address 0 that every module holds, read and written whole.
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

INSERT INTO page_info VALUES ('SystemInfo', NULL, 1);
INSERT INTO Reg_AddrMap (Page_Name, Reg_Name, Reg_HexAddr, Reg_FromAddr, Reg_ToAddr, Reg_ByteLength,
  Reg_DataType, Reg_Accessible, Reg_Value) VALUES
  ('SystemInfo', 'Model_Name', '0000', 0, 11, 12, 'CHAR', 'R', '44554D4D5900000000000000'),
  ('SystemInfo', 'FW_Version', '000C', 12, 19, 8, 'CHAR', 'R', '302E30302E303000'),
  ('SystemInfo', 'HW_Version', '0014', 20, 25, 6, 'CHAR', 'R', '000000000000'),
  ('SystemInfo', 'Serial_Number', '001A', 26, 33, 8, 'CHAR', 'R', '0000000000000000'),
  ('SystemInfo', 'MAC_Address', '0022', 34, 39, 6, 'MAC', 'R', '000000000000'),
  ('SystemInfo', 'Check_Sum', '0028', 40, 41, 2, 'UINT16', 'R', '0000'),
  ('SystemInfo', 'Module_Name', '002A', 42, 63, 22, 'CHAR', 'RW',
   '00000000000000000000000000000000000000000000');
INSERT INTO Reg_Prog VALUES
  ('ReadConfig', 1, 'RREG', 0, 64, '', 'Read system info'),
  ('WriteConfig', 1, 'WREG', 42, 22, '', 'Write module name');
