-- The DUMMY model: the explorer's scans fall back to it for a module whose model is unknown.
CREATE TABLE IF NOT EXISTS HW_Model (Model_ID TEXT PRIMARY KEY, Model_Name TEXT, Model_Version TEXT,
  Assambly_Name TEXT, Class_name TEXT, Description TEXT);
INSERT OR REPLACE INTO HW_Model VALUES
  ('DUMMY-0.00.XX', 'DUMMY', '0.00.XX', 'GARVEFENDUMMY', 'GARVEFEN.DUMMY.DUMMY', 'Unknown module');
