-- RC33.rgt: the register template of the RC33, which the RC34 plug-in serves too. It is the RC34
-- template (read from RC34/RC34.rgt.sql beside it; sqlite3 runs in the project folder) with the
-- RC33's remote page: four binary remote addresses where the RC34 keeps one address as text, as
-- MainForm's export and import lay them out, and the address in use after the ten blocks.
.read RC34/RC34.rgt.sql
UPDATE Reg_AddrMap SET Reg_Value = replace(Reg_Value, hex('RC34'), hex('RC33'))
  WHERE Reg_Name IN ('Model_Name', 'Module_Name', 'Hostname', 'Device_Name');
UPDATE Reg_AddrMap SET Reg_HexAddr = '0280', Reg_FromAddr = 640, Reg_ToAddr = 655, Reg_Accessible = 'R'
  WHERE Page_Name = 'Remote_Info' AND Reg_Name = 'Remote_IP';
INSERT INTO Reg_AddrMap (Page_Name, Reg_Name, Reg_HexAddr, Reg_FromAddr, Reg_ToAddr, Reg_ByteLength,
  Reg_DataType, Reg_Accessible, Reg_Value)
WITH RECURSIVE n(k) AS (SELECT 1 UNION ALL SELECT k + 1 FROM n WHERE k < 4)
SELECT 'Remote_Info', 'Remote_IP' || k, printf('%04X', 156 + 4 * k), 156 + 4 * k, 159 + 4 * k, 4, 'IPV4', 'RW',
  '00000000' FROM n;
INSERT INTO Reg_Prog VALUES
  ('ReadConfig', 11, 'RREG', 640, 16, '', 'Read remote address'),
  ('ReadRemote', 2, 'RREG', 640, 16, '', 'Read remote address');
