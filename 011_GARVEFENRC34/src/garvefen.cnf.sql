-- The models of the RC34 plug-in: the RC34 remote controller and the RC33, whose utility is the
-- same window (MainForm tells them apart by the module's own model name).
CREATE TABLE IF NOT EXISTS HW_Model (Model_ID TEXT PRIMARY KEY, Model_Name TEXT, Model_Version TEXT,
  Assambly_Name TEXT, Class_name TEXT, Description TEXT);
INSERT OR REPLACE INTO HW_Model VALUES
  ('RC33-1.00.XX', 'RC33', '1.00.XX', 'GARVEFENRC34', 'GARVEFEN.RC34.RC34', 'Remote controller RC33'),
  ('RC34-1.00.XX', 'RC34', '1.00.XX', 'GARVEFENRC34', 'GARVEFEN.RC34.RC34', 'Remote controller RC34');
