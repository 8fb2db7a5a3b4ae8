-- garvefen.cnf: the models the explorer knows (each plug-in adds its own HW_Model rows) and the
-- .NET type that each register data type maps to in the page tables.
CREATE TABLE IF NOT EXISTS HW_Model (Model_ID TEXT PRIMARY KEY, Model_Name TEXT, Model_Version TEXT,
  Assambly_Name TEXT, Class_name TEXT, Description TEXT);
CREATE TABLE IF NOT EXISTS RegDataType_map (Reg_Datatype TEXT PRIMARY KEY, maptotype TEXT, MapTypeLength INT);
INSERT OR REPLACE INTO RegDataType_map VALUES
  ('CHAR', 'System.String', 0),
  ('UINT8', 'System.Int16', 0),
  ('UINT16', 'System.UInt16', 0),
  ('UINT32', 'System.UInt32', 0),
  ('INT32', 'System.Int32', 0),
  ('FLOAT', 'System.Single', 0),
  ('IPV4', 'System.String', 15),
  ('MAC', 'System.String', 17),
  ('TIME', 'System.DateTime', 0);
