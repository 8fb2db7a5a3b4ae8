-- The ML2000 model (plug-in GARVEFENML2000, class GARVEFEN.ML2000.ML2000). Its firmware 1.00.xx
-- modules are found as ML2000-1.00.XX.
CREATE TABLE IF NOT EXISTS HW_Model (Model_ID TEXT PRIMARY KEY, Model_Name TEXT, Model_Version TEXT,
  Assambly_Name TEXT, Class_name TEXT, Description TEXT);
INSERT OR REPLACE INTO HW_Model VALUES
  ('ML2000-1.00.XX', 'ML2000', '1.00.XX', 'GARVEFENML2000', 'GARVEFEN.ML2000.ML2000', 'ML2000 data logger');
-- The bc* classes read every one-byte register (points, types, modes, sums, status) as Short
-- (DirectCast), so the one-byte type must map to System.Int16.
CREATE TABLE IF NOT EXISTS RegDataType_map (Reg_Datatype TEXT PRIMARY KEY, maptotype TEXT, MapTypeLength INT);
INSERT OR REPLACE INTO RegDataType_map VALUES ('UINT8', 'System.Int16', 0);
