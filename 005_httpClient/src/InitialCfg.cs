/*
 * Holds client settings kept in an XML file named httpClientConfig.xml, located in the folder of
 * the running assembly. The constructor fixes that file path. readInitialFile streams through the
 * XML and copies the text of each recognised element into the matching property. writeInitialFile
 * reloads the file as a document, overwrites only FirmwarePath, ConfigPath and SavePath, and saves
 * it back. The properties hold their defaults until readInitialFile has run, and errors from
 * opening, loading or saving the file reach the caller.
 */
using System;
using System.IO;
using System.Reflection;
using System.Xml;
using System.Windows.Forms;

namespace httpClient
{
/***********************************************************
* Client initial file : httpClientConfig.xml
* Read and update initial client information.
***********************************************************/
	public class InitialCfg
	{
		/// <summary>
		/// "C:" stays in effect when the file has no matching element.
		/// </summary>
		private string mFirmwarePath = "C:";
		private string mConfigPath = "C:";
		private string mSettingsFilePath = String.Empty;
		/// <summary>
		/// Joined to the assembly folder in the constructor to form mSettingsFilePath, the single
		/// file that both read and write use.
		/// </summary>
		private const string mConfigFileName = "httpClientConfig.xml";
		private string mHost = String.Empty;
		private string mPort = String.Empty;
		private string mPath = String.Empty;
		private string mExe = String.Empty;
		private string mAssembly = String.Empty;
		private string mSavePath = String.Empty;
		
		/// <summary>
		/// These names are matched exactly and case-sensitively against the reader's node name in
		/// readInitialFile.
		/// </summary>
		private const string eleFirmware = "FirmwarePath";
		private const string eleConfig = "ConfigPath";
		private const string eleHost = "Host";
		private const string elePort = "Port";
		private const string elePath = "Path";
		private const string eleExeName = "ExeName";
		private const string eleAssembly = "AssemblyFile";
		private const string eleSavePath = "SavePath";
		/***********************************************
         * Constructor
         * Locate the initial file in the current client folder.
         ***********************************************/
		public InitialCfg() {
			// Get exe name(app:appName)
			String exePath = System.Reflection.Assembly.GetExecutingAssembly().Location;
			// Get path name from app path
			String initPath = System.IO.Path.GetDirectoryName(exePath);
			// With the assembly at D:\app\httpClient.exe, this gives D:\app\httpClientConfig.xml;
			// the backslash separator is written in directly.
			mSettingsFilePath = initPath + "\\" + mConfigFileName;
		}
		/******************************************
         * Firmware path
         ******************************************/
		public string FirmwarePath {
			get { return mFirmwarePath; }
			set { mFirmwarePath = value; }
		}
		/*********************************************
         * Configuration path
         ********************************************/
		public string ConfigFilePath {
			get { return mConfigPath; }
			set { mConfigPath = value; }
		}
		/************************
         * Host name
         ************************/
		public string Host {
			get { return mHost; }
			set { mHost = value; }
		}
		/**************************
         * Port number
         ***************************/
		public string Port {
			get { return mPort; }
			set { mPort = value; }
		}
		/***************************
         * Path of file that will download over HTTP.
         ***************************/
		public string Path {
			get { return mPath;  }
			set { mPath = value;  }
		}
		/**************************
         * Executable files.
         **************************/
		public String Exe {
			get { return mExe; }
			set { mExe = value; }
		}
		/**************************
         * Assembly files.
         **************************/
		public String Assembly {
			get { return mAssembly; }
			set { mAssembly = value; }
		}
		/**************************
         * Path of configuration to be saved.
         **************************/
		public String SavePath {
			get { return mSavePath; }
			set { mSavePath = value; }
		}
		/******************************************************
         * Read client initial file : httpClientConfig.xml
         *******************************************************/
		public void readInitialFile() {
			// Read XML
			FileStream fIni = null;
			try {
				// FileMode.Open requires the file to exist already, so a missing settings file
				// raises an exception here.
				fIni = new FileStream(mSettingsFilePath, FileMode.Open);
			}catch(Exception e) {
				throw e;
			}
			XmlReaderSettings settings;
			try {
				settings = new XmlReaderSettings();
			}catch(Exception e) {
				throw e;
			}
			// Document conformance requires the input to be a single well-formed document with one
			// root element.
			settings.ConformanceLevel = ConformanceLevel.Document;
			XmlReader xmlReader = XmlReader.Create(fIni, settings);
			// The switch acts only on nodes whose name is one of the element names; other nodes,
			// including the root, are passed over.
			while(xmlReader.Read()) {
				switch(xmlReader.Name) {
					// Firmware path
					case eleFirmware:
						// Steps into the element, reads its text and consumes the end tag, leaving
						// the reader past the element before the loop reads again.
						xmlReader.ReadStartElement(eleFirmware);
						FirmwarePath = xmlReader.ReadContentAsString();
						xmlReader.ReadEndElement();
						break;
					// Config path
					case eleConfig:
						xmlReader.ReadStartElement(eleConfig);
						ConfigFilePath = xmlReader.ReadContentAsString();
						xmlReader.ReadEndElement();
						break;
					//Host
					case eleHost:
						xmlReader.ReadStartElement(eleHost);
						Host = xmlReader.ReadContentAsString();
						xmlReader.ReadEndElement();
						break;
					// Path
					case elePath:
						xmlReader.ReadStartElement(elePath);
						Path = xmlReader.ReadContentAsString();
						xmlReader.ReadEndElement();
						break;
					// Port
					case elePort:
						xmlReader.ReadStartElement(elePort);
						Port = xmlReader.ReadContentAsString();
						xmlReader.ReadEndElement();
						break;
					// ExeName
					case eleExeName:
						xmlReader.ReadStartElement(eleExeName);
						Exe = xmlReader.ReadContentAsString();
						xmlReader.ReadEndElement();
						break;
					// AssemblyFile
					case eleAssembly:
						xmlReader.ReadStartElement(eleAssembly);
						Assembly = xmlReader.ReadContentAsString();
						xmlReader.ReadEndElement();
						break;
					// Save path
					case eleSavePath:
						xmlReader.ReadStartElement(eleSavePath);
						SavePath = xmlReader.ReadContentAsString();
						xmlReader.ReadEndElement();
						break;
				}
			}
			// Releases the file handle, so a later writeInitialFile can open and save the same
			// file.
			fIni.Close();
			fIni = null;
		}
		/*****************************************
         * Save new path to Initial file
         *****************************************/
		public Boolean writeInitialFile() {
			XmlDocument doc = new XmlDocument();
			// With no resolver, external resources such as DTDs are not fetched while loading.
			doc.XmlResolver = null;
			try {
				doc.Load(mSettingsFilePath);
			}catch(Exception e) {
				throw e;
			}
			XmlNode node = null;

			// Takes the first element with this name anywhere in the document. A missing element
			// is skipped, so the save adds no new elements, and Host, Port, Path, ExeName and
			// AssemblyFile keep their values from the file.
			node = doc.SelectSingleNode("//FirmwarePath");
			if(node != null) node.InnerText = FirmwarePath;
			node = doc.SelectSingleNode("//ConfigPath");
			if(node != null) node.InnerText = ConfigFilePath;
			node = doc.SelectSingleNode("//SavePath");
			if(node != null) node.InnerText = SavePath;
			try {
				doc.Save(mSettingsFilePath);
			}catch(Exception e) {
				throw e;
			}
			// Failure is reported by exception, never by false.
			return true;
		}
	}
}
