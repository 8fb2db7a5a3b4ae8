-- The CL30 model (plug-in GARVEFENCL30, class GARVEFEN.CL30.CL30). Its firmware 1.00.xx modules
-- are found as CL30-1.00.XX.
CREATE TABLE IF NOT EXISTS HW_Model (Model_ID TEXT PRIMARY KEY, Model_Name TEXT, Model_Version TEXT,
  Assambly_Name TEXT, Class_name TEXT, Description TEXT);
INSERT OR REPLACE INTO HW_Model VALUES
  ('CL30-1.00.XX', 'CL30', '1.00.XX', 'GARVEFENCL30', 'GARVEFEN.CL30.CL30', 'CL30 data logger');
-- The bc* classes read every one-byte register (points, types, modes, status) as Short
-- (DirectCast), so the one-byte type must map to System.Int16.
CREATE TABLE IF NOT EXISTS RegDataType_map (Reg_Datatype TEXT PRIMARY KEY, maptotype TEXT, MapTypeLength INT);
INSERT OR REPLACE INTO RegDataType_map VALUES ('UINT8', 'System.Int16', 0);
