-- RegData.tpl: the empty register-data file that Save As copies for a new config file.
DROP TABLE IF EXISTS Reg_Data;
CREATE TABLE Reg_Data (Page_Name TEXT NOT NULL, Reg_Name TEXT NOT NULL, Reg_Value TEXT,
  PRIMARY KEY (Page_Name, Reg_Name));
