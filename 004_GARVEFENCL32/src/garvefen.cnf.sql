-- The CL32 model (plug-in GARVEFENCL32, class GARVEFEN.CL32.CL32). Its firmware 1.00.xx modules
-- are found as CL32-1.00.XX.
CREATE TABLE IF NOT EXISTS HW_Model (Model_ID TEXT PRIMARY KEY, Model_Name TEXT, Model_Version TEXT,
  Assambly_Name TEXT, Class_name TEXT, Description TEXT);
INSERT OR REPLACE INTO HW_Model VALUES
  ('CL32-1.00.XX', 'CL32', '1.00.XX', 'GARVEFENCL32', 'GARVEFEN.CL32.CL32', 'CL32 data logger');
