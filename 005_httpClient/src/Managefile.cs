using System;
using System.Windows.Forms;
using System.IO;
using System.Configuration;

namespace httpClient
{
/********************************************************
 * Open binary file or configuration file for simulation.
 ********************************************************/
	class Managefile
	{
		private InitialCfg mSettings = new InitialCfg();
		private string savePath = "C:";
		/***************************************
		 * Read the default save path from the
		 * Initial file.
		 **************************************/
		public Managefile() {
				// Throws if the settings file is missing, so constructing this class needs the XML
				// file present.
				mSettings.readInitialFile(); // read initial path from Initial file
				// An empty SavePath keeps the "C:" default.
				if(mSettings.SavePath != string.Empty) {
					savePath = mSettings.SavePath;
				}
		}
	  /// <summary>
	  /// Only drops a managed reference; no unmanaged resources are held.
	  /// </summary>
	  ~Managefile() {
			if(mSettings != null) {
				mSettings = null;
			}
		}
		/****************************************
		 * Open a binary file.
		 ***************************************/
		public string openFile(){
			string fileName = null;
			OpenFileDialog fDlg = new OpenFileDialog();
			fDlg.Title = "Open binary file";
			fDlg.Filter = "binary files (*.bin)|*.bin";
			// Always starts at C:, not at the saved path.
			fDlg.InitialDirectory = "C:";
			fDlg.Title = "Select a binary file";
			// Returns null when the dialog is cancelled.
			if(fDlg.ShowDialog() == DialogResult.OK) {
				fileName = fDlg.FileName;
			}else {
				fileName = null;
			}
			return fileName;
		}
		/**************************************
		 * Save file to specify folder which is read from Initial file.
		 * If new name is selected, its folder will be saved to Initial file.
		 **************************************/
		public string saveFile() {
			SaveFileDialog sDlg = new SaveFileDialog();
			sDlg.Filter = "Configuration files (*.cfg)|*.cfg";
			sDlg.Title = "Save configuration file";
			sDlg.InitialDirectory = savePath;
			sDlg.Title = "Select a configuration file";
			sDlg.ShowDialog();
			// The dialog result is not checked; an empty FileName is what signals a cancel.
			if(sDlg.FileName != string.Empty) {
				mSettings.SavePath = Path.GetDirectoryName(sDlg.FileName);
				mSettings.writeInitialFile();
				mSettings = null;
			}
			return sDlg.FileName;
		}
		// Use by HTTP GET command
		public string saveFile(string fname) {
			SaveFileDialog sDlg = new SaveFileDialog();
			string tmpFName = fname.ToUpper();
			string title="Save File";
			int inx = 0;
			// Matched with Contains on the upper-cased name, so "a.cfg.bin" picks the config
			// filter. FilterIndex is 1-based: 1 cfg, 2 bin, 3 all.
			if(tmpFName.Contains(".CFG")) {
				inx = 1; 
				title = "Save config file";
			}else if(tmpFName.Contains(".BIN")) {
				inx = 2;
				title = "Save firmware file";
			}else {
				inx = 3;
				title = "Save File";
			}
			sDlg.Filter = "Configuration files (*.cfg)|*.cfg|Firmware files (*.bin)|*.bin|All file (*.*)|*.*";
			sDlg.Title = title;
			sDlg.FileName = fname;
			sDlg.FilterIndex = inx;
			sDlg.InitialDirectory = savePath;
			DialogResult dlgResult = sDlg.ShowDialog();
			// Any result other than Cancel counts as a save; on Cancel an empty string is
			// returned.
			if(dlgResult != DialogResult.Cancel) {
				fname = sDlg.FileName;
				mSettings.SavePath = Path.GetDirectoryName(sDlg.FileName);
				mSettings.writeInitialFile();
				mSettings = null;
			}else {
				fname = string.Empty;
			}
			return fname;
		}
	}
}
