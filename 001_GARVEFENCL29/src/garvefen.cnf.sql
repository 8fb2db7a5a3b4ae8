-- The CL29 model (plug-in GARVEFENCL29, class GARVEFEN.CL29.CL29). Its firmware 1.00.xx modules
-- are found as CL29-1.00.XX.
CREATE TABLE IF NOT EXISTS HW_Model (Model_ID TEXT PRIMARY KEY, Model_Name TEXT, Model_Version TEXT,
  Assambly_Name TEXT, Class_name TEXT, Description TEXT);
INSERT OR REPLACE INTO HW_Model VALUES
  ('CL29-1.00.XX', 'CL29', '1.00.XX', 'GARVEFENCL29', 'GARVEFEN.CL29.CL29', 'CL29 data logger');
