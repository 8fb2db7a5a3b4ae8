/*
 * Builds the main window's controls (six tabs, menus, toolbar, status strip, timers, dialogs,
 * binding sources), suspending layout until every child is attached.
 */
using Microsoft.VisualBasic;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Diagnostics;
using System.Windows.Forms;
using System.IO;

namespace GARVEFEN.RC34
{
    public partial class MainForm : System.Windows.Forms.Form
    {
        #region "Windows Form Designer generated code "

        /// <summary>
        /// The debugger steps over this method; group boxes grpFixIp, grpFixDns and gpbDlm start
        /// disabled.
        /// </summary>
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            tabMain = new System.Windows.Forms.TabControl();
            tbLan = new System.Windows.Forms.TabPage();
            GroupBox1 = new System.Windows.Forms.GroupBox();
            grpFixDns = new System.Windows.Forms.GroupBox();
            Label26 = new System.Windows.Forms.Label();
            Label25 = new System.Windows.Forms.Label();
            Label24 = new System.Windows.Forms.Label();
            Label23 = new System.Windows.Forms.Label();
            Label22 = new System.Windows.Forms.Label();
            Label21 = new System.Windows.Forms.Label();
            txtSecDns4 = new System.Windows.Forms.TextBox();
            txtSecDns3 = new System.Windows.Forms.TextBox();
            txtSecDns2 = new System.Windows.Forms.TextBox();
            txtPriDns4 = new System.Windows.Forms.TextBox();
            txtPriDns3 = new System.Windows.Forms.TextBox();
            txtPriDns2 = new System.Windows.Forms.TextBox();
            txtSecDns1 = new System.Windows.Forms.TextBox();
            txtPriDns1 = new System.Windows.Forms.TextBox();
            Label11 = new System.Windows.Forms.Label();
            Label10 = new System.Windows.Forms.Label();
            chkFixDns = new System.Windows.Forms.CheckBox();
            grpFixIp = new System.Windows.Forms.GroupBox();
            Label20 = new System.Windows.Forms.Label();
            Label19 = new System.Windows.Forms.Label();
            Label18 = new System.Windows.Forms.Label();
            txtGW4 = new System.Windows.Forms.TextBox();
            txtGW3 = new System.Windows.Forms.TextBox();
            txtGW2 = new System.Windows.Forms.TextBox();
            Label17 = new System.Windows.Forms.Label();
            Label16 = new System.Windows.Forms.Label();
            txtNetMask4 = new System.Windows.Forms.TextBox();
            txtNetMask3 = new System.Windows.Forms.TextBox();
            txtNetMask2 = new System.Windows.Forms.TextBox();
            Label15 = new System.Windows.Forms.Label();
            Label14 = new System.Windows.Forms.Label();
            Label13 = new System.Windows.Forms.Label();
            Label12 = new System.Windows.Forms.Label();
            txtLocIP4 = new System.Windows.Forms.TextBox();
            txtLocIP3 = new System.Windows.Forms.TextBox();
            txtLocIP2 = new System.Windows.Forms.TextBox();
            txtGW1 = new System.Windows.Forms.TextBox();
            txtNetMask1 = new System.Windows.Forms.TextBox();
            txtLocIP1 = new System.Windows.Forms.TextBox();
            Label7 = new System.Windows.Forms.Label();
            Label8 = new System.Windows.Forms.Label();
            Label9 = new System.Windows.Forms.Label();
            chkFixIp = new System.Windows.Forms.CheckBox();
            grpMonLan = new System.Windows.Forms.GroupBox();
            txtMonMac = new System.Windows.Forms.TextBox();
            Label6 = new System.Windows.Forms.Label();
            Label5 = new System.Windows.Forms.Label();
            txtMonDns2 = new System.Windows.Forms.TextBox();
            txtMonDns1 = new System.Windows.Forms.TextBox();
            Label4 = new System.Windows.Forms.Label();
            txtMonGW = new System.Windows.Forms.TextBox();
            txtMonNetMask = new System.Windows.Forms.TextBox();
            Label3 = new System.Windows.Forms.Label();
            Label2 = new System.Windows.Forms.Label();
            Label1 = new System.Windows.Forms.Label();
            txtMonIP = new System.Windows.Forms.TextBox();
            tbSerial = new System.Windows.Forms.TabPage();
            GroupBox3 = new System.Windows.Forms.GroupBox();
            Label41 = new System.Windows.Forms.Label();
            chkCharTmo = new System.Windows.Forms.CheckBox();
            gpbDlm = new System.Windows.Forms.GroupBox();
            chkStrip2 = new System.Windows.Forms.CheckBox();
            chkStrip1 = new System.Windows.Forms.CheckBox();
            lbDelRange2 = new System.Windows.Forms.Label();
            Label27 = new System.Windows.Forms.Label();
            Label46 = new System.Windows.Forms.Label();
            nudDlmHex2 = new System.Windows.Forms.NumericUpDown();
            Label47 = new System.Windows.Forms.Label();
            nudDlmHex1 = new System.Windows.Forms.NumericUpDown();
            labelDlm2 = new System.Windows.Forms.Label();
            radDlm12 = new System.Windows.Forms.RadioButton();
            radDlm1 = new System.Windows.Forms.RadioButton();
            chkDelimit = new System.Windows.Forms.CheckBox();
            chkTmr = new System.Windows.Forms.CheckBox();
            chkPacket = new System.Windows.Forms.CheckBox();
            Label50 = new System.Windows.Forms.Label();
            Label49 = new System.Windows.Forms.Label();
            nudForc = new System.Windows.Forms.NumericUpDown();
            Label72 = new System.Windows.Forms.Label();
            Label74 = new System.Windows.Forms.Label();
            Label73 = new System.Windows.Forms.Label();
            nudPakLen = new System.Windows.Forms.NumericUpDown();
            GroupBox2 = new System.Windows.Forms.GroupBox();
            CheckBox1 = new System.Windows.Forms.CheckBox();
            Label36 = new System.Windows.Forms.Label();
            cmbSIf = new System.Windows.Forms.ComboBox();
            cmbBaudRate = new System.Windows.Forms.ComboBox();
            Label37 = new System.Windows.Forms.Label();
            cmbDataBit = new System.Windows.Forms.ComboBox();
            Label38 = new System.Windows.Forms.Label();
            cmbParity = new System.Windows.Forms.ComboBox();
            cmbFlow = new System.Windows.Forms.ComboBox();
            cmbStopBit = new System.Windows.Forms.ComboBox();
            Label39 = new System.Windows.Forms.Label();
            Label40 = new System.Windows.Forms.Label();
            Label44 = new System.Windows.Forms.Label();
            tbNetwork = new System.Windows.Forms.TabPage();
            GroupBox5 = new System.Windows.Forms.GroupBox();
            txtDataPort = new System.Windows.Forms.TextBox();
            Label35 = new System.Windows.Forms.Label();
            lbDatSt = new System.Windows.Forms.Label();
            txtDataType = new System.Windows.Forms.TextBox();
            Label28 = new System.Windows.Forms.Label();
            Label29 = new System.Windows.Forms.Label();
            GroupBox4 = new System.Windows.Forms.GroupBox();
            Label58 = new System.Windows.Forms.Label();
            Label59 = new System.Windows.Forms.Label();
            txtHostName = new System.Windows.Forms.TextBox();
            nudCtrlPort = new System.Windows.Forms.NumericUpDown();
            tbData = new System.Windows.Forms.TabPage();
            txtSockType = new System.Windows.Forms.TextBox();
            cbxSocket = new System.Windows.Forms.ComboBox();
            txtDevice1 = new System.Windows.Forms.TextBox();
            lbDevice = new System.Windows.Forms.Label();
            grpClient = new System.Windows.Forms.GroupBox();
            nudLocPort = new System.Windows.Forms.NumericUpDown();
            lbLocPort = new System.Windows.Forms.Label();
            lbRemPort = new System.Windows.Forms.Label();
            lbHost = new System.Windows.Forms.Label();
            txtHostName1 = new System.Windows.Forms.TextBox();
            nudRemPort = new System.Windows.Forms.NumericUpDown();
            lbSockType = new System.Windows.Forms.Label();
            tbMonitor = new System.Windows.Forms.TabPage();
            txtSerial = new System.Windows.Forms.TextBox();
            Label34 = new System.Windows.Forms.Label();
            txtVersion = new System.Windows.Forms.TextBox();
            Label33 = new System.Windows.Forms.Label();
            grpLog = new System.Windows.Forms.GroupBox();
            txtStat = new System.Windows.Forms.TextBox();
            btnClrLog = new System.Windows.Forms.Button();
            btnRdLog = new System.Windows.Forms.Button();
            CalibrateTab = new System.Windows.Forms.TabPage();
            btnWrSerial = new System.Windows.Forms.Button();
            btnWrMacAddr = new System.Windows.Forms.Button();
            txtWrSerial = new System.Windows.Forms.TextBox();
            txtWrMacAddr = new System.Windows.Forms.TextBox();
            Label32 = new System.Windows.Forms.Label();
            Label31 = new System.Windows.Forms.Label();
            MenuStrip1 = new System.Windows.Forms.MenuStrip();
            mnMainFile = new System.Windows.Forms.ToolStripMenuItem();
            mnRead = new System.Windows.Forms.ToolStripMenuItem();
            mnWrite = new System.Windows.Forms.ToolStripMenuItem();
            mnReboot = new System.Windows.Forms.ToolStripMenuItem();
            ToolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            mnImport = new System.Windows.Forms.ToolStripMenuItem();
            mnExport = new System.Windows.Forms.ToolStripMenuItem();
            ToolToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            mnRTC = new System.Windows.Forms.ToolStripMenuItem();
            mnModem = new System.Windows.Forms.ToolStripMenuItem();
            HelpToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            mnHelp = new System.Windows.Forms.ToolStripMenuItem();
            mnAbout = new System.Windows.Forms.ToolStripMenuItem();
            ToolStrip1 = new System.Windows.Forms.ToolStrip();
            tsBtnRead = new System.Windows.Forms.ToolStripButton();
            tsBtnWrite = new System.Windows.Forms.ToolStripButton();
            tsBtnReboot = new System.Windows.Forms.ToolStripButton();
            ToolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            tsBtnRTC = new System.Windows.Forms.ToolStripButton();
            StatusStrip1 = new System.Windows.Forms.StatusStrip();
            tsStatus = new System.Windows.Forms.ToolStripStatusLabel();
            ProgressBar = new System.Windows.Forms.ProgressBar();
            tmrStatus = new System.Windows.Forms.Timer(components);
            tmrReboot = new System.Windows.Forms.Timer(components);
            svRec = new System.Windows.Forms.SaveFileDialog();
            opnRec = new System.Windows.Forms.OpenFileDialog();
            txtDevice = new System.Windows.Forms.TextBox();
            Label30 = new System.Windows.Forms.Label();
            BscSystemInfo = new System.Windows.Forms.BindingSource(components);
            BscLocalInfo = new System.Windows.Forms.BindingSource(components);
            BscRemoteInfo = new System.Windows.Forms.BindingSource(components);
            BscNetworkInfo = new System.Windows.Forms.BindingSource(components);
            BscSerialInfo = new System.Windows.Forms.BindingSource(components);
            BscModemInfo = new System.Windows.Forms.BindingSource(components);
            BscScriptInfo = new System.Windows.Forms.BindingSource(components);
            BscGroupInfo = new System.Windows.Forms.BindingSource(components);
            BscDatabaseInfo = new System.Windows.Forms.BindingSource(components);
            BscDataportInfo = new System.Windows.Forms.BindingSource(components);
            GroupBox6 = new System.Windows.Forms.GroupBox();
            Label42 = new System.Windows.Forms.Label();
            txtRemIP = new System.Windows.Forms.TextBox();
            Label43 = new System.Windows.Forms.Label();
            txtConSt = new System.Windows.Forms.TextBox();
            btnRefresh = new System.Windows.Forms.Button();
            tabMain.SuspendLayout();
            tbLan.SuspendLayout();
            GroupBox1.SuspendLayout();
            grpFixDns.SuspendLayout();
            grpFixIp.SuspendLayout();
            grpMonLan.SuspendLayout();
            tbSerial.SuspendLayout();
            GroupBox3.SuspendLayout();
            gpbDlm.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)nudDlmHex2).BeginInit();
            ((System.ComponentModel.ISupportInitialize)nudDlmHex1).BeginInit();
            ((System.ComponentModel.ISupportInitialize)nudForc).BeginInit();
            ((System.ComponentModel.ISupportInitialize)nudPakLen).BeginInit();
            GroupBox2.SuspendLayout();
            tbNetwork.SuspendLayout();
            GroupBox5.SuspendLayout();
            GroupBox4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)nudCtrlPort).BeginInit();
            tbData.SuspendLayout();
            grpClient.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)nudLocPort).BeginInit();
            ((System.ComponentModel.ISupportInitialize)nudRemPort).BeginInit();
            tbMonitor.SuspendLayout();
            grpLog.SuspendLayout();
            CalibrateTab.SuspendLayout();
            MenuStrip1.SuspendLayout();
            ToolStrip1.SuspendLayout();
            StatusStrip1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)BscSystemInfo).BeginInit();
            ((System.ComponentModel.ISupportInitialize)BscLocalInfo).BeginInit();
            ((System.ComponentModel.ISupportInitialize)BscRemoteInfo).BeginInit();
            ((System.ComponentModel.ISupportInitialize)BscNetworkInfo).BeginInit();
            ((System.ComponentModel.ISupportInitialize)BscSerialInfo).BeginInit();
            ((System.ComponentModel.ISupportInitialize)BscModemInfo).BeginInit();
            ((System.ComponentModel.ISupportInitialize)BscScriptInfo).BeginInit();
            ((System.ComponentModel.ISupportInitialize)BscGroupInfo).BeginInit();
            ((System.ComponentModel.ISupportInitialize)BscDatabaseInfo).BeginInit();
            ((System.ComponentModel.ISupportInitialize)BscDataportInfo).BeginInit();
            GroupBox6.SuspendLayout();
            SuspendLayout();
            // 
            // tabMain
            // 
            tabMain.Controls.Add(tbLan);
            tabMain.Controls.Add(tbSerial);
            tabMain.Controls.Add(tbNetwork);
            tabMain.Controls.Add(tbData);
            tabMain.Controls.Add(tbMonitor);
            tabMain.Controls.Add(CalibrateTab);
            tabMain.Location = new Point(0, 55);
            tabMain.Name = "tabMain";
            tabMain.SelectedIndex = 0;
            tabMain.Size = new Size(389, 495);
            tabMain.TabIndex = 0;
            // 
            // tbLan
            // 
            tbLan.Controls.Add(GroupBox1);
            tbLan.Controls.Add(grpMonLan);
            tbLan.Location = new Point(4, 22);
            tbLan.Name = "tbLan";
            tbLan.Padding = new Padding(3);
            tbLan.Size = new Size(381, 469);
            tbLan.TabIndex = 0;
            tbLan.Text = "LAN";
            tbLan.UseVisualStyleBackColor = true;
            // 
            // GroupBox1
            // 
            GroupBox1.Controls.Add(grpFixDns);
            GroupBox1.Controls.Add(chkFixDns);
            GroupBox1.Controls.Add(grpFixIp);
            GroupBox1.Controls.Add(chkFixIp);
            GroupBox1.Location = new Point(21, 199);
            GroupBox1.Name = "GroupBox1";
            GroupBox1.Size = new Size(342, 264);
            GroupBox1.TabIndex = 3;
            GroupBox1.TabStop = false;
            GroupBox1.Text = "IP Setting";
            // 
            // grpFixDns
            // 
            grpFixDns.Controls.Add(Label26);
            grpFixDns.Controls.Add(Label25);
            grpFixDns.Controls.Add(Label24);
            grpFixDns.Controls.Add(Label23);
            grpFixDns.Controls.Add(Label22);
            grpFixDns.Controls.Add(Label21);
            grpFixDns.Controls.Add(txtSecDns4);
            grpFixDns.Controls.Add(txtSecDns3);
            grpFixDns.Controls.Add(txtSecDns2);
            grpFixDns.Controls.Add(txtPriDns4);
            grpFixDns.Controls.Add(txtPriDns3);
            grpFixDns.Controls.Add(txtPriDns2);
            grpFixDns.Controls.Add(txtSecDns1);
            grpFixDns.Controls.Add(txtPriDns1);
            grpFixDns.Controls.Add(Label11);
            grpFixDns.Controls.Add(Label10);
            grpFixDns.Enabled = false;
            grpFixDns.Location = new Point(41, 181);
            grpFixDns.Name = "grpFixDns";
            grpFixDns.Size = new Size(281, 73);
            grpFixDns.TabIndex = 3;
            grpFixDns.TabStop = false;
            grpFixDns.Text = "DNS";
            // 
            // Label26
            // 
            Label26.AutoSize = true;
            Label26.Font = new Font("Microsoft Sans Serif", 9.75f, FontStyle.Regular, GraphicsUnit.Point, Conversions.ToByte(222));
            Label26.Location = new Point(232, 40);
            Label26.Name = "Label26";
            Label26.Size = new Size(11, 16);
            Label26.TabIndex = 22;
            Label26.Text = ".";
            // 
            // Label25
            // 
            Label25.AutoSize = true;
            Label25.Font = new Font("Microsoft Sans Serif", 9.75f, FontStyle.Regular, GraphicsUnit.Point, Conversions.ToByte(222));
            Label25.Location = new Point(193, 40);
            Label25.Name = "Label25";
            Label25.Size = new Size(11, 16);
            Label25.TabIndex = 21;
            Label25.Text = ".";
            // 
            // Label24
            // 
            Label24.AutoSize = true;
            Label24.Font = new Font("Microsoft Sans Serif", 9.75f, FontStyle.Regular, GraphicsUnit.Point, Conversions.ToByte(222));
            Label24.Location = new Point(155, 40);
            Label24.Name = "Label24";
            Label24.Size = new Size(11, 16);
            Label24.TabIndex = 6;
            Label24.Text = ".";
            // 
            // Label23
            // 
            Label23.AutoSize = true;
            Label23.Font = new Font("Microsoft Sans Serif", 9.75f, FontStyle.Regular, GraphicsUnit.Point, Conversions.ToByte(222));
            Label23.Location = new Point(232, 15);
            Label23.Name = "Label23";
            Label23.Size = new Size(11, 16);
            Label23.TabIndex = 20;
            Label23.Text = ".";
            // 
            // Label22
            // 
            Label22.AutoSize = true;
            Label22.Font = new Font("Microsoft Sans Serif", 9.75f, FontStyle.Regular, GraphicsUnit.Point, Conversions.ToByte(222));
            Label22.Location = new Point(193, 15);
            Label22.Name = "Label22";
            Label22.Size = new Size(11, 16);
            Label22.TabIndex = 19;
            Label22.Text = ".";
            // 
            // Label21
            // 
            Label21.AutoSize = true;
            Label21.Font = new Font("Microsoft Sans Serif", 9.75f, FontStyle.Regular, GraphicsUnit.Point, Conversions.ToByte(222));
            Label21.Location = new Point(155, 15);
            Label21.Name = "Label21";
            Label21.Size = new Size(11, 16);
            Label21.TabIndex = 18;
            Label21.Text = ".";
            // 
            // txtSecDns4
            // 
            txtSecDns4.Location = new Point(244, 38);
            txtSecDns4.Name = "txtSecDns4";
            txtSecDns4.Size = new Size(26, 20);
            txtSecDns4.TabIndex = 28;
            txtSecDns4.TextAlign = HorizontalAlignment.Center;
            // 
            // txtSecDns3
            // 
            txtSecDns3.Location = new Point(204, 38);
            txtSecDns3.Name = "txtSecDns3";
            txtSecDns3.Size = new Size(26, 20);
            txtSecDns3.TabIndex = 27;
            txtSecDns3.TextAlign = HorizontalAlignment.Center;
            // 
            // txtSecDns2
            // 
            txtSecDns2.Location = new Point(166, 38);
            txtSecDns2.Name = "txtSecDns2";
            txtSecDns2.Size = new Size(26, 20);
            txtSecDns2.TabIndex = 26;
            txtSecDns2.TextAlign = HorizontalAlignment.Center;
            // 
            // txtPriDns4
            // 
            txtPriDns4.Location = new Point(244, 13);
            txtPriDns4.Name = "txtPriDns4";
            txtPriDns4.Size = new Size(26, 20);
            txtPriDns4.TabIndex = 24;
            txtPriDns4.TextAlign = HorizontalAlignment.Center;
            // 
            // txtPriDns3
            // 
            txtPriDns3.Location = new Point(204, 13);
            txtPriDns3.Name = "txtPriDns3";
            txtPriDns3.Size = new Size(26, 20);
            txtPriDns3.TabIndex = 23;
            txtPriDns3.TextAlign = HorizontalAlignment.Center;
            // 
            // txtPriDns2
            // 
            txtPriDns2.Location = new Point(166, 13);
            txtPriDns2.Name = "txtPriDns2";
            txtPriDns2.Size = new Size(26, 20);
            txtPriDns2.TabIndex = 22;
            txtPriDns2.TextAlign = HorizontalAlignment.Center;
            // 
            // txtSecDns1
            // 
            txtSecDns1.Location = new Point(129, 38);
            txtSecDns1.Name = "txtSecDns1";
            txtSecDns1.Size = new Size(26, 20);
            txtSecDns1.TabIndex = 25;
            txtSecDns1.TextAlign = HorizontalAlignment.Center;
            // 
            // txtPriDns1
            // 
            txtPriDns1.Location = new Point(129, 13);
            txtPriDns1.Name = "txtPriDns1";
            txtPriDns1.Size = new Size(26, 20);
            txtPriDns1.TabIndex = 21;
            txtPriDns1.TextAlign = HorizontalAlignment.Center;
            // 
            // Label11
            // 
            Label11.AutoSize = true;
            Label11.Location = new Point(32, 41);
            Label11.Name = "Label11";
            Label11.Size = new Size(84, 13);
            Label11.TabIndex = 6;
            Label11.Text = "Secondary DNS";
            // 
            // Label10
            // 
            Label10.AutoSize = true;
            Label10.Location = new Point(32, 16);
            Label10.Name = "Label10";
            Label10.Size = new Size(67, 13);
            Label10.TabIndex = 5;
            Label10.Text = "Primary DNS";
            // 
            // chkFixDns
            // 
            chkFixDns.AutoSize = true;
            chkFixDns.Location = new Point(43, 158);
            chkFixDns.Name = "chkFixDns";
            chkFixDns.Size = new Size(213, 17);
            chkFixDns.TabIndex = 2;
            chkFixDns.Text = "Fix DNS (If not, obtain IP automatically.)";
            chkFixDns.UseVisualStyleBackColor = true;
            // 
            // grpFixIp
            // 
            grpFixIp.Controls.Add(Label20);
            grpFixIp.Controls.Add(Label19);
            grpFixIp.Controls.Add(Label18);
            grpFixIp.Controls.Add(txtGW4);
            grpFixIp.Controls.Add(txtGW3);
            grpFixIp.Controls.Add(txtGW2);
            grpFixIp.Controls.Add(Label17);
            grpFixIp.Controls.Add(Label16);
            grpFixIp.Controls.Add(txtNetMask4);
            grpFixIp.Controls.Add(txtNetMask3);
            grpFixIp.Controls.Add(txtNetMask2);
            grpFixIp.Controls.Add(Label15);
            grpFixIp.Controls.Add(Label14);
            grpFixIp.Controls.Add(Label13);
            grpFixIp.Controls.Add(Label12);
            grpFixIp.Controls.Add(txtLocIP4);
            grpFixIp.Controls.Add(txtLocIP3);
            grpFixIp.Controls.Add(txtLocIP2);
            grpFixIp.Controls.Add(txtGW1);
            grpFixIp.Controls.Add(txtNetMask1);
            grpFixIp.Controls.Add(txtLocIP1);
            grpFixIp.Controls.Add(Label7);
            grpFixIp.Controls.Add(Label8);
            grpFixIp.Controls.Add(Label9);
            grpFixIp.Enabled = false;
            grpFixIp.Location = new Point(41, 44);
            grpFixIp.Name = "grpFixIp";
            grpFixIp.Size = new Size(281, 108);
            grpFixIp.TabIndex = 1;
            grpFixIp.TabStop = false;
            grpFixIp.Text = "IP Address";
            // 
            // Label20
            // 
            Label20.AutoSize = true;
            Label20.Font = new Font("Microsoft Sans Serif", 9.75f, FontStyle.Regular, GraphicsUnit.Point, Conversions.ToByte(222));
            Label20.Location = new Point(232, 76);
            Label20.Name = "Label20";
            Label20.Size = new Size(11, 16);
            Label20.TabIndex = 28;
            Label20.Text = ".";
            // 
            // Label19
            // 
            Label19.AutoSize = true;
            Label19.Font = new Font("Microsoft Sans Serif", 9.75f, FontStyle.Regular, GraphicsUnit.Point, Conversions.ToByte(222));
            Label19.Location = new Point(193, 76);
            Label19.Name = "Label19";
            Label19.Size = new Size(11, 16);
            Label19.TabIndex = 27;
            Label19.Text = ".";
            // 
            // Label18
            // 
            Label18.AutoSize = true;
            Label18.Font = new Font("Microsoft Sans Serif", 9.75f, FontStyle.Regular, GraphicsUnit.Point, Conversions.ToByte(222));
            Label18.Location = new Point(155, 76);
            Label18.Name = "Label18";
            Label18.Size = new Size(11, 16);
            Label18.TabIndex = 26;
            Label18.Text = ".";
            // 
            // txtGW4
            // 
            txtGW4.Location = new Point(244, 74);
            txtGW4.Name = "txtGW4";
            txtGW4.Size = new Size(26, 20);
            txtGW4.TabIndex = 20;
            txtGW4.TextAlign = HorizontalAlignment.Center;
            // 
            // txtGW3
            // 
            txtGW3.Location = new Point(204, 74);
            txtGW3.Name = "txtGW3";
            txtGW3.Size = new Size(26, 20);
            txtGW3.TabIndex = 19;
            txtGW3.TextAlign = HorizontalAlignment.Center;
            // 
            // txtGW2
            // 
            txtGW2.Location = new Point(166, 74);
            txtGW2.Name = "txtGW2";
            txtGW2.Size = new Size(26, 20);
            txtGW2.TabIndex = 18;
            txtGW2.TextAlign = HorizontalAlignment.Center;
            // 
            // Label17
            // 
            Label17.AutoSize = true;
            Label17.Font = new Font("Microsoft Sans Serif", 9.75f, FontStyle.Regular, GraphicsUnit.Point, Conversions.ToByte(222));
            Label17.Location = new Point(232, 50);
            Label17.Name = "Label17";
            Label17.Size = new Size(11, 16);
            Label17.TabIndex = 22;
            Label17.Text = ".";
            // 
            // Label16
            // 
            Label16.AutoSize = true;
            Label16.Font = new Font("Microsoft Sans Serif", 9.75f, FontStyle.Regular, GraphicsUnit.Point, Conversions.ToByte(222));
            Label16.Location = new Point(193, 50);
            Label16.Name = "Label16";
            Label16.Size = new Size(11, 16);
            Label16.TabIndex = 21;
            Label16.Text = ".";
            // 
            // txtNetMask4
            // 
            txtNetMask4.Location = new Point(244, 48);
            txtNetMask4.MaxLength = 3;
            txtNetMask4.Name = "txtNetMask4";
            txtNetMask4.Size = new Size(26, 20);
            txtNetMask4.TabIndex = 16;
            txtNetMask4.TextAlign = HorizontalAlignment.Center;
            // 
            // txtNetMask3
            // 
            txtNetMask3.Location = new Point(204, 48);
            txtNetMask3.MaxLength = 3;
            txtNetMask3.Name = "txtNetMask3";
            txtNetMask3.Size = new Size(26, 20);
            txtNetMask3.TabIndex = 15;
            txtNetMask3.TextAlign = HorizontalAlignment.Center;
            // 
            // txtNetMask2
            // 
            txtNetMask2.Location = new Point(166, 48);
            txtNetMask2.MaxLength = 3;
            txtNetMask2.Name = "txtNetMask2";
            txtNetMask2.Size = new Size(26, 20);
            txtNetMask2.TabIndex = 14;
            txtNetMask2.TextAlign = HorizontalAlignment.Center;
            // 
            // Label15
            // 
            Label15.AutoSize = true;
            Label15.Font = new Font("Microsoft Sans Serif", 9.75f, FontStyle.Regular, GraphicsUnit.Point, Conversions.ToByte(222));
            Label15.Location = new Point(155, 50);
            Label15.Name = "Label15";
            Label15.Size = new Size(11, 16);
            Label15.TabIndex = 17;
            Label15.Text = ".";
            // 
            // Label14
            // 
            Label14.AutoSize = true;
            Label14.Font = new Font("Microsoft Sans Serif", 9.75f, FontStyle.Regular, GraphicsUnit.Point, Conversions.ToByte(222));
            Label14.Location = new Point(231, 24);
            Label14.Name = "Label14";
            Label14.Size = new Size(11, 16);
            Label14.TabIndex = 16;
            Label14.Text = ".";
            // 
            // Label13
            // 
            Label13.AutoSize = true;
            Label13.Font = new Font("Microsoft Sans Serif", 9.75f, FontStyle.Regular, GraphicsUnit.Point, Conversions.ToByte(222));
            Label13.Location = new Point(193, 24);
            Label13.Name = "Label13";
            Label13.Size = new Size(11, 16);
            Label13.TabIndex = 15;
            Label13.Text = ".";
            // 
            // Label12
            // 
            Label12.AutoSize = true;
            Label12.Font = new Font("Microsoft Sans Serif", 9.75f, FontStyle.Regular, GraphicsUnit.Point, Conversions.ToByte(222));
            Label12.Location = new Point(155, 24);
            Label12.Name = "Label12";
            Label12.Size = new Size(11, 16);
            Label12.TabIndex = 5;
            Label12.Text = ".";
            // 
            // txtLocIP4
            // 
            txtLocIP4.Location = new Point(244, 22);
            txtLocIP4.MaxLength = 3;
            txtLocIP4.Name = "txtLocIP4";
            txtLocIP4.Size = new Size(26, 20);
            txtLocIP4.TabIndex = 12;
            txtLocIP4.TextAlign = HorizontalAlignment.Center;
            // 
            // txtLocIP3
            // 
            txtLocIP3.Location = new Point(204, 22);
            txtLocIP3.MaxLength = 3;
            txtLocIP3.Name = "txtLocIP3";
            txtLocIP3.Size = new Size(26, 20);
            txtLocIP3.TabIndex = 11;
            txtLocIP3.TextAlign = HorizontalAlignment.Center;
            // 
            // txtLocIP2
            // 
            txtLocIP2.Location = new Point(166, 22);
            txtLocIP2.MaxLength = 3;
            txtLocIP2.Name = "txtLocIP2";
            txtLocIP2.Size = new Size(26, 20);
            txtLocIP2.TabIndex = 10;
            txtLocIP2.TextAlign = HorizontalAlignment.Center;
            // 
            // txtGW1
            // 
            txtGW1.Location = new Point(129, 74);
            txtGW1.Name = "txtGW1";
            txtGW1.Size = new Size(26, 20);
            txtGW1.TabIndex = 17;
            txtGW1.TextAlign = HorizontalAlignment.Center;
            // 
            // txtNetMask1
            // 
            txtNetMask1.Location = new Point(129, 48);
            txtNetMask1.Name = "txtNetMask1";
            txtNetMask1.Size = new Size(26, 20);
            txtNetMask1.TabIndex = 13;
            txtNetMask1.TextAlign = HorizontalAlignment.Center;
            // 
            // txtLocIP1
            // 
            txtLocIP1.Location = new Point(129, 22);
            txtLocIP1.MaxLength = 3;
            txtLocIP1.Name = "txtLocIP1";
            txtLocIP1.Size = new Size(26, 20);
            txtLocIP1.TabIndex = 9;
            txtLocIP1.TextAlign = HorizontalAlignment.Center;
            // 
            // Label7
            // 
            Label7.AutoSize = true;
            Label7.Location = new Point(32, 77);
            Label7.Name = "Label7";
            Label7.Size = new Size(86, 13);
            Label7.TabIndex = 6;
            Label7.Text = "Default Gateway";
            // 
            // Label8
            // 
            Label8.AutoSize = true;
            Label8.Location = new Point(32, 51);
            Label8.Name = "Label8";
            Label8.Size = new Size(70, 13);
            Label8.TabIndex = 5;
            Label8.Text = "Subnet Mask";
            // 
            // Label9
            // 
            Label9.AutoSize = true;
            Label9.Location = new Point(32, 25);
            Label9.Name = "Label9";
            Label9.Size = new Size(58, 13);
            Label9.TabIndex = 4;
            Label9.Text = "IP Address";
            // 
            // chkFixIp
            // 
            chkFixIp.AutoSize = true;
            chkFixIp.Location = new Point(41, 20);
            chkFixIp.Name = "chkFixIp";
            chkFixIp.Size = new Size(241, 17);
            chkFixIp.TabIndex = 0;
            chkFixIp.Text = "Fix IP Address (If not, obtain IP automatically.)";
            chkFixIp.UseVisualStyleBackColor = true;
            // 
            // grpMonLan
            // 
            grpMonLan.Controls.Add(txtMonMac);
            grpMonLan.Controls.Add(Label6);
            grpMonLan.Controls.Add(Label5);
            grpMonLan.Controls.Add(txtMonDns2);
            grpMonLan.Controls.Add(txtMonDns1);
            grpMonLan.Controls.Add(Label4);
            grpMonLan.Controls.Add(txtMonGW);
            grpMonLan.Controls.Add(txtMonNetMask);
            grpMonLan.Controls.Add(Label3);
            grpMonLan.Controls.Add(Label2);
            grpMonLan.Controls.Add(Label1);
            grpMonLan.Controls.Add(txtMonIP);
            grpMonLan.Location = new Point(20, 6);
            grpMonLan.Name = "grpMonLan";
            grpMonLan.Size = new Size(343, 186);
            grpMonLan.TabIndex = 2;
            grpMonLan.TabStop = false;
            grpMonLan.Text = "Connection Status";
            // 
            // txtMonMac
            // 
            txtMonMac.Location = new Point(171, 24);
            txtMonMac.Name = "txtMonMac";
            txtMonMac.ReadOnly = true;
            txtMonMac.Size = new Size(130, 20);
            txtMonMac.TabIndex = 11;
            // 
            // Label6
            // 
            Label6.AutoSize = true;
            Label6.Location = new Point(39, 27);
            Label6.Name = "Label6";
            Label6.Size = new Size(71, 13);
            Label6.TabIndex = 10;
            Label6.Text = "MAC Address";
            // 
            // Label5
            // 
            Label5.AutoSize = true;
            Label5.Location = new Point(39, 157);
            Label5.Name = "Label5";
            Label5.Size = new Size(84, 13);
            Label5.TabIndex = 9;
            Label5.Text = "Secondary DNS";
            // 
            // txtMonDns2
            // 
            txtMonDns2.Location = new Point(171, 154);
            txtMonDns2.Name = "txtMonDns2";
            txtMonDns2.ReadOnly = true;
            txtMonDns2.Size = new Size(130, 20);
            txtMonDns2.TabIndex = 8;
            // 
            // txtMonDns1
            // 
            txtMonDns1.Location = new Point(171, 128);
            txtMonDns1.Name = "txtMonDns1";
            txtMonDns1.ReadOnly = true;
            txtMonDns1.Size = new Size(130, 20);
            txtMonDns1.TabIndex = 7;
            // 
            // Label4
            // 
            Label4.AutoSize = true;
            Label4.Location = new Point(39, 131);
            Label4.Name = "Label4";
            Label4.Size = new Size(67, 13);
            Label4.TabIndex = 6;
            Label4.Text = "Primary DNS";
            // 
            // txtMonGW
            // 
            txtMonGW.Location = new Point(171, 102);
            txtMonGW.Name = "txtMonGW";
            txtMonGW.ReadOnly = true;
            txtMonGW.Size = new Size(130, 20);
            txtMonGW.TabIndex = 5;
            // 
            // txtMonNetMask
            // 
            txtMonNetMask.Location = new Point(171, 76);
            txtMonNetMask.Name = "txtMonNetMask";
            txtMonNetMask.ReadOnly = true;
            txtMonNetMask.Size = new Size(130, 20);
            txtMonNetMask.TabIndex = 4;
            // 
            // Label3
            // 
            Label3.AutoSize = true;
            Label3.Location = new Point(39, 105);
            Label3.Name = "Label3";
            Label3.Size = new Size(86, 13);
            Label3.TabIndex = 3;
            Label3.Text = "Default Gateway";
            // 
            // Label2
            // 
            Label2.AutoSize = true;
            Label2.Location = new Point(39, 79);
            Label2.Name = "Label2";
            Label2.Size = new Size(70, 13);
            Label2.TabIndex = 2;
            Label2.Text = "Subnet Mask";
            // 
            // Label1
            // 
            Label1.AutoSize = true;
            Label1.Location = new Point(39, 53);
            Label1.Name = "Label1";
            Label1.Size = new Size(58, 13);
            Label1.TabIndex = 0;
            Label1.Text = "IP Address";
            // 
            // txtMonIP
            // 
            txtMonIP.Location = new Point(171, 50);
            txtMonIP.Name = "txtMonIP";
            txtMonIP.ReadOnly = true;
            txtMonIP.Size = new Size(130, 20);
            txtMonIP.TabIndex = 1;
            // 
            // tbSerial
            // 
            tbSerial.Controls.Add(GroupBox3);
            tbSerial.Controls.Add(GroupBox2);
            tbSerial.Location = new Point(4, 22);
            tbSerial.Name = "tbSerial";
            tbSerial.Padding = new Padding(3);
            tbSerial.Size = new Size(381, 469);
            tbSerial.TabIndex = 1;
            tbSerial.Text = "Serial";
            tbSerial.UseVisualStyleBackColor = true;
            // 
            // GroupBox3
            // 
            GroupBox3.Controls.Add(Label41);
            GroupBox3.Controls.Add(chkCharTmo);
            GroupBox3.Controls.Add(gpbDlm);
            GroupBox3.Controls.Add(chkDelimit);
            GroupBox3.Controls.Add(chkTmr);
            GroupBox3.Controls.Add(chkPacket);
            GroupBox3.Controls.Add(Label50);
            GroupBox3.Controls.Add(Label49);
            GroupBox3.Controls.Add(nudForc);
            GroupBox3.Controls.Add(Label72);
            GroupBox3.Controls.Add(Label74);
            GroupBox3.Controls.Add(Label73);
            GroupBox3.Controls.Add(nudPakLen);
            GroupBox3.Location = new Point(8, 158);
            GroupBox3.Name = "GroupBox3";
            GroupBox3.Size = new Size(358, 290);
            GroupBox3.TabIndex = 231;
            GroupBox3.TabStop = false;
            GroupBox3.Text = "Packet Control";
            // 
            // Label41
            // 
            Label41.AutoSize = true;
            Label41.ForeColor = Color.Black;
            Label41.Location = new Point(78, 23);
            Label41.Name = "Label41";
            Label41.Size = new Size(172, 13);
            Label41.TabIndex = 231;
            Label41.Text = "Character Timeout (3.5 Characters)";
            // 
            // chkCharTmo
            // 
            chkCharTmo.AutoSize = true;
            chkCharTmo.Location = new Point(13, 22);
            chkCharTmo.Name = "chkCharTmo";
            chkCharTmo.Size = new Size(59, 17);
            chkCharTmo.TabIndex = 230;
            chkCharTmo.Text = "Enable";
            chkCharTmo.UseVisualStyleBackColor = true;
            // 
            // gpbDlm
            // 
            gpbDlm.BackColor = Color.Transparent;
            gpbDlm.Controls.Add(chkStrip2);
            gpbDlm.Controls.Add(chkStrip1);
            gpbDlm.Controls.Add(lbDelRange2);
            gpbDlm.Controls.Add(Label27);
            gpbDlm.Controls.Add(Label46);
            gpbDlm.Controls.Add(nudDlmHex2);
            gpbDlm.Controls.Add(Label47);
            gpbDlm.Controls.Add(nudDlmHex1);
            gpbDlm.Controls.Add(labelDlm2);
            gpbDlm.Controls.Add(radDlm12);
            gpbDlm.Controls.Add(radDlm1);
            gpbDlm.Enabled = false;
            gpbDlm.ForeColor = Color.Blue;
            gpbDlm.Location = new Point(13, 139);
            gpbDlm.Name = "gpbDlm";
            gpbDlm.Size = new Size(330, 132);
            gpbDlm.TabIndex = 221;
            gpbDlm.TabStop = false;
            gpbDlm.Text = "Delimiter";
            // 
            // chkStrip2
            // 
            chkStrip2.AutoSize = true;
            chkStrip2.ForeColor = Color.Black;
            chkStrip2.Location = new Point(245, 92);
            chkStrip2.Name = "chkStrip2";
            chkStrip2.Size = new Size(56, 17);
            chkStrip2.TabIndex = 229;
            chkStrip2.Text = "Strip 2";
            chkStrip2.UseVisualStyleBackColor = true;
            chkStrip2.Visible = false;
            // 
            // chkStrip1
            // 
            chkStrip1.AutoSize = true;
            chkStrip1.ForeColor = Color.Black;
            chkStrip1.Location = new Point(245, 64);
            chkStrip1.Name = "chkStrip1";
            chkStrip1.Size = new Size(56, 17);
            chkStrip1.TabIndex = 228;
            chkStrip1.Text = "Strip 1";
            chkStrip1.UseVisualStyleBackColor = true;
            // 
            // lbDelRange2
            // 
            lbDelRange2.AutoSize = true;
            lbDelRange2.ForeColor = Color.Blue;
            lbDelRange2.Location = new Point(183, 94);
            lbDelRange2.Name = "lbDelRange2";
            lbDelRange2.Size = new Size(46, 13);
            lbDelRange2.TabIndex = 206;
            lbDelRange2.Text = "(00 - FF)";
            lbDelRange2.Visible = false;
            // 
            // Label27
            // 
            Label27.AutoSize = true;
            Label27.ForeColor = Color.Blue;
            Label27.Location = new Point(183, 65);
            Label27.Name = "Label27";
            Label27.Size = new Size(46, 13);
            Label27.TabIndex = 205;
            Label27.Text = "(00 - FF)";
            // 
            // Label46
            // 
            Label46.AutoSize = true;
            Label46.ForeColor = Color.Black;
            Label46.Location = new Point(17, 34);
            Label46.Name = "Label46";
            Label46.Size = new Size(69, 13);
            Label46.TabIndex = 88;
            Label46.Text = "Delimiter Use";
            // 
            // nudDlmHex2
            // 
            nudDlmHex2.Hexadecimal = true;
            nudDlmHex2.Location = new Point(122, 92);
            nudDlmHex2.Maximum = new decimal(new int[] { 255, 0, 0, 0 });
            nudDlmHex2.Name = "nudDlmHex2";
            nudDlmHex2.Size = new Size(47, 20);
            nudDlmHex2.TabIndex = 87;
            nudDlmHex2.Visible = false;
            // 
            // Label47
            // 
            Label47.AutoSize = true;
            Label47.ForeColor = Color.Black;
            Label47.Location = new Point(17, 65);
            Label47.Name = "Label47";
            Label47.Size = new Size(84, 13);
            Label47.TabIndex = 84;
            Label47.Text = "Delimiter 1 (Hex)";
            // 
            // nudDlmHex1
            // 
            nudDlmHex1.Hexadecimal = true;
            nudDlmHex1.Location = new Point(122, 61);
            nudDlmHex1.Maximum = new decimal(new int[] { 255, 0, 0, 0 });
            nudDlmHex1.Name = "nudDlmHex1";
            nudDlmHex1.Size = new Size(47, 20);
            nudDlmHex1.TabIndex = 85;
            // 
            // labelDlm2
            // 
            labelDlm2.AutoSize = true;
            labelDlm2.ForeColor = Color.Black;
            labelDlm2.Location = new Point(17, 96);
            labelDlm2.Name = "labelDlm2";
            labelDlm2.Size = new Size(84, 13);
            labelDlm2.TabIndex = 86;
            labelDlm2.Text = "Delimiter 2 (Hex)";
            labelDlm2.Visible = false;
            // 
            // radDlm12
            // 
            radDlm12.AutoSize = true;
            radDlm12.ForeColor = SystemColors.ControlText;
            radDlm12.Location = new Point(212, 32);
            radDlm12.Name = "radDlm12";
            radDlm12.Size = new Size(92, 17);
            radDlm12.TabIndex = 1;
            radDlm12.Text = "Delimiter 1 && 2";
            radDlm12.UseVisualStyleBackColor = true;
            // 
            // radDlm1
            // 
            radDlm1.AutoSize = true;
            radDlm1.Checked = true;
            radDlm1.ForeColor = SystemColors.ControlText;
            radDlm1.Location = new Point(124, 32);
            radDlm1.Name = "radDlm1";
            radDlm1.Size = new Size(74, 17);
            radDlm1.TabIndex = 0;
            radDlm1.TabStop = true;
            radDlm1.Text = "Delimiter 1";
            radDlm1.UseVisualStyleBackColor = true;
            // 
            // chkDelimit
            // 
            chkDelimit.AutoSize = true;
            chkDelimit.Location = new Point(13, 109);
            chkDelimit.Name = "chkDelimit";
            chkDelimit.Size = new Size(59, 17);
            chkDelimit.TabIndex = 229;
            chkDelimit.Text = "Enable";
            chkDelimit.UseVisualStyleBackColor = true;
            // 
            // chkTmr
            // 
            chkTmr.AutoSize = true;
            chkTmr.Location = new Point(13, 52);
            chkTmr.Name = "chkTmr";
            chkTmr.Size = new Size(59, 17);
            chkTmr.TabIndex = 228;
            chkTmr.Text = "Enable";
            chkTmr.UseVisualStyleBackColor = true;
            // 
            // chkPacket
            // 
            chkPacket.AutoSize = true;
            chkPacket.Location = new Point(13, 82);
            chkPacket.Name = "chkPacket";
            chkPacket.Size = new Size(59, 17);
            chkPacket.TabIndex = 227;
            chkPacket.Text = "Enable";
            chkPacket.UseVisualStyleBackColor = true;
            // 
            // Label50
            // 
            Label50.AutoSize = true;
            Label50.ForeColor = Color.Black;
            Label50.Location = new Point(78, 53);
            Label50.Name = "Label50";
            Label50.Size = new Size(77, 13);
            Label50.TabIndex = 219;
            Label50.Text = "Force Transmit";
            // 
            // Label49
            // 
            Label49.AutoSize = true;
            Label49.ForeColor = Color.Black;
            Label49.Location = new Point(78, 83);
            Label49.Name = "Label49";
            Label49.Size = new Size(77, 13);
            Label49.TabIndex = 223;
            Label49.Text = "Packet Length";
            // 
            // nudForc
            // 
            nudForc.Enabled = false;
            nudForc.Location = new Point(178, 51);
            nudForc.Maximum = new decimal(new int[] { 65535, 0, 0, 0 });
            nudForc.Minimum = new decimal(new int[] { 10, 0, 0, 0 });
            nudForc.Name = "nudForc";
            nudForc.Size = new Size(59, 20);
            nudForc.TabIndex = 220;
            nudForc.Value = new decimal(new int[] { 10, 0, 0, 0 });
            // 
            // Label72
            // 
            Label72.AutoSize = true;
            Label72.ForeColor = Color.DarkRed;
            Label72.Location = new Point(251, 53);
            Label72.Name = "Label72";
            Label72.Size = new Size(92, 13);
            Label72.TabIndex = 222;
            Label72.Text = "msec (10 - 65535)";
            // 
            // Label74
            // 
            Label74.AutoSize = true;
            Label74.ForeColor = Color.Black;
            Label74.Location = new Point(78, 110);
            Label74.Name = "Label74";
            Label74.Size = new Size(83, 13);
            Label74.TabIndex = 226;
            Label74.Text = "Delimiter Control";
            // 
            // Label73
            // 
            Label73.AutoSize = true;
            Label73.ForeColor = Color.DarkRed;
            Label73.Location = new Point(251, 83);
            Label73.Name = "Label73";
            Label73.Size = new Size(80, 13);
            Label73.TabIndex = 225;
            Label73.Text = "bytes (1 - 1024)";
            // 
            // nudPakLen
            // 
            nudPakLen.Enabled = false;
            nudPakLen.Location = new Point(178, 81);
            nudPakLen.Maximum = new decimal(new int[] { 1024, 0, 0, 0 });
            nudPakLen.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
            nudPakLen.Name = "nudPakLen";
            nudPakLen.Size = new Size(59, 20);
            nudPakLen.TabIndex = 224;
            nudPakLen.Value = new decimal(new int[] { 1, 0, 0, 0 });
            // 
            // GroupBox2
            // 
            GroupBox2.Controls.Add(CheckBox1);
            GroupBox2.Controls.Add(Label36);
            GroupBox2.Controls.Add(cmbSIf);
            GroupBox2.Controls.Add(cmbBaudRate);
            GroupBox2.Controls.Add(Label37);
            GroupBox2.Controls.Add(cmbDataBit);
            GroupBox2.Controls.Add(Label38);
            GroupBox2.Controls.Add(cmbParity);
            GroupBox2.Controls.Add(cmbFlow);
            GroupBox2.Controls.Add(cmbStopBit);
            GroupBox2.Controls.Add(Label39);
            GroupBox2.Controls.Add(Label40);
            GroupBox2.Controls.Add(Label44);
            GroupBox2.Location = new Point(8, 6);
            GroupBox2.Name = "GroupBox2";
            GroupBox2.Size = new Size(358, 146);
            GroupBox2.TabIndex = 230;
            GroupBox2.TabStop = false;
            GroupBox2.Text = "Serial Setting";
            // 
            // CheckBox1
            // 
            CheckBox1.AutoSize = true;
            CheckBox1.Checked = true;
            CheckBox1.CheckState = CheckState.Checked;
            CheckBox1.Enabled = false;
            CheckBox1.Location = new Point(218, 114);
            CheckBox1.Name = "CheckBox1";
            CheckBox1.Size = new Size(62, 17);
            CheckBox1.TabIndex = 104;
            CheckBox1.Text = "RS-232";
            CheckBox1.UseVisualStyleBackColor = true;
            CheckBox1.Visible = false;
            // 
            // Label36
            // 
            Label36.AutoSize = true;
            Label36.ForeColor = Color.Black;
            Label36.Location = new Point(14, 20);
            Label36.Name = "Label36";
            Label36.Size = new Size(58, 13);
            Label36.TabIndex = 96;
            Label36.Text = "Baud Rate";
            // 
            // cmbSIf
            // 
            cmbSIf.DropDownStyle = ComboBoxStyle.DropDownList;
            cmbSIf.ForeColor = SystemColors.WindowText;
            cmbSIf.FormattingEnabled = true;
            cmbSIf.Items.AddRange(new object[] { "RS-422", "RS-485" });
            cmbSIf.Location = new Point(111, 112);
            cmbSIf.Name = "cmbSIf";
            cmbSIf.Size = new Size(74, 21);
            cmbSIf.TabIndex = 102;
            // 
            // cmbBaudRate
            // 
            cmbBaudRate.DropDownStyle = ComboBoxStyle.DropDownList;
            cmbBaudRate.ForeColor = SystemColors.WindowText;
            cmbBaudRate.FormattingEnabled = true;
            cmbBaudRate.Items.AddRange(new object[] { "4800", "9600", "19200", "38400", "57600", "115200" });
            cmbBaudRate.Location = new Point(111, 17);
            cmbBaudRate.Name = "cmbBaudRate";
            cmbBaudRate.Size = new Size(74, 21);
            cmbBaudRate.TabIndex = 92;
            // 
            // Label37
            // 
            Label37.AutoSize = true;
            Label37.ForeColor = Color.Black;
            Label37.Location = new Point(14, 115);
            Label37.Name = "Label37";
            Label37.Size = new Size(78, 13);
            Label37.TabIndex = 103;
            Label37.Text = "Serial Interface";
            // 
            // cmbDataBit
            // 
            cmbDataBit.DropDownStyle = ComboBoxStyle.DropDownList;
            cmbDataBit.ForeColor = SystemColors.WindowText;
            cmbDataBit.FormattingEnabled = true;
            cmbDataBit.Items.AddRange(new object[] { "7 Bit", "8 Bit" });
            cmbDataBit.Location = new Point(278, 17);
            cmbDataBit.Name = "cmbDataBit";
            cmbDataBit.Size = new Size(59, 21);
            cmbDataBit.TabIndex = 93;
            // 
            // Label38
            // 
            Label38.AutoSize = true;
            Label38.ForeColor = Color.Black;
            Label38.Location = new Point(14, 82);
            Label38.Name = "Label38";
            Label38.Size = new Size(29, 13);
            Label38.TabIndex = 101;
            Label38.Text = "Flow";
            // 
            // cmbParity
            // 
            cmbParity.DropDownStyle = ComboBoxStyle.DropDownList;
            cmbParity.ForeColor = SystemColors.WindowText;
            cmbParity.FormattingEnabled = true;
            cmbParity.Items.AddRange(new object[] { "None", "Odd", "Even" });
            cmbParity.Location = new Point(111, 46);
            cmbParity.Name = "cmbParity";
            cmbParity.Size = new Size(74, 21);
            cmbParity.TabIndex = 94;
            // 
            // cmbFlow
            // 
            cmbFlow.DropDownStyle = ComboBoxStyle.DropDownList;
            cmbFlow.ForeColor = SystemColors.WindowText;
            cmbFlow.FormattingEnabled = true;
            cmbFlow.Items.AddRange(new object[] { "None", "XOnXOff", "Hardware" });
            cmbFlow.Location = new Point(111, 79);
            cmbFlow.Name = "cmbFlow";
            cmbFlow.Size = new Size(74, 21);
            cmbFlow.TabIndex = 100;
            // 
            // cmbStopBit
            // 
            cmbStopBit.DropDownStyle = ComboBoxStyle.DropDownList;
            cmbStopBit.ForeColor = SystemColors.WindowText;
            cmbStopBit.FormattingEnabled = true;
            cmbStopBit.Items.AddRange(new object[] { "1 Bit", "2 Bit" });
            cmbStopBit.Location = new Point(278, 46);
            cmbStopBit.Name = "cmbStopBit";
            cmbStopBit.Size = new Size(59, 21);
            cmbStopBit.TabIndex = 95;
            // 
            // Label39
            // 
            Label39.AutoSize = true;
            Label39.ForeColor = Color.Black;
            Label39.Location = new Point(215, 49);
            Label39.Name = "Label39";
            Label39.Size = new Size(44, 13);
            Label39.TabIndex = 99;
            Label39.Text = "Stop Bit";
            // 
            // Label40
            // 
            Label40.AutoSize = true;
            Label40.ForeColor = Color.Black;
            Label40.Location = new Point(215, 20);
            Label40.Name = "Label40";
            Label40.Size = new Size(50, 13);
            Label40.TabIndex = 97;
            Label40.Text = "Data Bits";
            // 
            // Label44
            // 
            Label44.AutoSize = true;
            Label44.ForeColor = Color.Black;
            Label44.Location = new Point(14, 49);
            Label44.Name = "Label44";
            Label44.Size = new Size(33, 13);
            Label44.TabIndex = 98;
            Label44.Text = "Parity";
            // 
            // tbNetwork
            // 
            tbNetwork.Controls.Add(GroupBox5);
            tbNetwork.Controls.Add(GroupBox4);
            tbNetwork.Location = new Point(4, 22);
            tbNetwork.Name = "tbNetwork";
            tbNetwork.Size = new Size(381, 469);
            tbNetwork.TabIndex = 2;
            tbNetwork.Text = "Network";
            tbNetwork.UseVisualStyleBackColor = true;
            // 
            // GroupBox5
            // 
            GroupBox5.Controls.Add(txtDataPort);
            GroupBox5.Controls.Add(Label35);
            GroupBox5.Controls.Add(lbDatSt);
            GroupBox5.Controls.Add(txtDataType);
            GroupBox5.Controls.Add(Label28);
            GroupBox5.Controls.Add(Label29);
            GroupBox5.Location = new Point(8, 194);
            GroupBox5.Name = "GroupBox5";
            GroupBox5.Size = new Size(363, 129);
            GroupBox5.TabIndex = 111;
            GroupBox5.TabStop = false;
            GroupBox5.Text = "Data Port";
            // 
            // txtDataPort
            // 
            txtDataPort.Location = new Point(122, 58);
            txtDataPort.Name = "txtDataPort";
            txtDataPort.ReadOnly = true;
            txtDataPort.Size = new Size(66, 20);
            txtDataPort.TabIndex = 89;
            // 
            // Label35
            // 
            Label35.AutoSize = true;
            Label35.Location = new Point(188, 55);
            Label35.Name = "Label35";
            Label35.Size = new Size(0, 13);
            Label35.TabIndex = 87;
            // 
            // lbDatSt
            // 
            lbDatSt.AutoSize = true;
            lbDatSt.Location = new Point(26, 94);
            lbDatSt.Name = "lbDatSt";
            lbDatSt.Size = new Size(37, 13);
            lbDatSt.TabIndex = 86;
            lbDatSt.Text = "Status";
            // 
            // txtDataType
            // 
            txtDataType.Location = new Point(122, 23);
            txtDataType.MaxLength = 32;
            txtDataType.Name = "txtDataType";
            txtDataType.ReadOnly = true;
            txtDataType.Size = new Size(163, 20);
            txtDataType.TabIndex = 85;
            // 
            // Label28
            // 
            Label28.AutoSize = true;
            Label28.ForeColor = Color.Blue;
            Label28.Location = new Point(75, 61);
            Label28.Name = "Label28";
            Label28.Size = new Size(26, 13);
            Label28.TabIndex = 82;
            Label28.Text = "Port";
            // 
            // Label29
            // 
            Label29.AutoSize = true;
            Label29.ForeColor = Color.Blue;
            Label29.Location = new Point(23, 26);
            Label29.Name = "Label29";
            Label29.Size = new Size(68, 13);
            Label29.TabIndex = 80;
            Label29.Text = "Socket Type";
            // 
            // GroupBox4
            // 
            GroupBox4.Controls.Add(Label58);
            GroupBox4.Controls.Add(Label59);
            GroupBox4.Controls.Add(txtHostName);
            GroupBox4.Controls.Add(nudCtrlPort);
            GroupBox4.Location = new Point(8, 57);
            GroupBox4.Name = "GroupBox4";
            GroupBox4.Size = new Size(363, 118);
            GroupBox4.TabIndex = 110;
            GroupBox4.TabStop = false;
            GroupBox4.Text = "Control Port";
            // 
            // Label58
            // 
            Label58.AutoSize = true;
            Label58.ForeColor = Color.Blue;
            Label58.Location = new Point(75, 60);
            Label58.Name = "Label58";
            Label58.Size = new Size(26, 13);
            Label58.TabIndex = 82;
            Label58.Text = "Port";
            // 
            // Label59
            // 
            Label59.AutoSize = true;
            Label59.ForeColor = Color.Blue;
            Label59.Location = new Point(23, 26);
            Label59.Name = "Label59";
            Label59.Size = new Size(78, 13);
            Label59.TabIndex = 80;
            Label59.Text = "IP / HostName";
            // 
            // txtHostName
            // 
            txtHostName.Location = new Point(122, 23);
            txtHostName.MaxLength = 32;
            txtHostName.Name = "txtHostName";
            txtHostName.Size = new Size(163, 20);
            txtHostName.TabIndex = 84;
            // 
            // nudCtrlPort
            // 
            nudCtrlPort.Location = new Point(122, 58);
            nudCtrlPort.Maximum = new decimal(new int[] { 65535, 0, 0, 0 });
            nudCtrlPort.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
            nudCtrlPort.Name = "nudCtrlPort";
            nudCtrlPort.Size = new Size(66, 20);
            nudCtrlPort.TabIndex = 83;
            nudCtrlPort.Value = new decimal(new int[] { 1, 0, 0, 0 });
            // 
            // tbData
            // 
            tbData.Controls.Add(GroupBox6);
            tbData.Controls.Add(txtDevice);
            tbData.Controls.Add(Label30);
            tbData.Controls.Add(txtSockType);
            tbData.Controls.Add(cbxSocket);
            tbData.Controls.Add(txtDevice1);
            tbData.Controls.Add(lbDevice);
            tbData.Controls.Add(grpClient);
            tbData.Controls.Add(lbSockType);
            tbData.Location = new Point(4, 22);
            tbData.Name = "tbData";
            tbData.Size = new Size(381, 469);
            tbData.TabIndex = 5;
            tbData.Text = "Network";
            tbData.UseVisualStyleBackColor = true;
            // 
            // txtSockType
            // 
            txtSockType.Location = new Point(130, 58);
            txtSockType.MaxLength = 32;
            txtSockType.Name = "txtSockType";
            txtSockType.ReadOnly = true;
            txtSockType.Size = new Size(163, 20);
            txtSockType.TabIndex = 87;
            txtSockType.Text = "TCP Client Mode";
            // 
            // cbxSocket
            // 
            cbxSocket.FormattingEnabled = true;
            cbxSocket.Items.AddRange(new object[] { "UDP Mode", "TCP Client Mode ", "TCP Server Mode" });
            cbxSocket.Location = new Point(130, 58);
            cbxSocket.Name = "cbxSocket";
            cbxSocket.Size = new Size(121, 21);
            cbxSocket.TabIndex = 85;
            cbxSocket.Visible = false;
            // 
            // txtDevice1
            // 
            txtDevice1.Location = new Point(130, 32);
            txtDevice1.MaxLength = 32;
            txtDevice1.Name = "txtDevice1";
            txtDevice1.Size = new Size(163, 20);
            txtDevice1.TabIndex = 116;
            // 
            // lbDevice
            // 
            lbDevice.AutoSize = true;
            lbDevice.ForeColor = Color.Blue;
            lbDevice.Location = new Point(78, 430);
            lbDevice.Name = "lbDevice";
            lbDevice.Size = new Size(72, 13);
            lbDevice.TabIndex = 113;
            lbDevice.Text = "Device Name";
            lbDevice.Visible = false;
            // 
            // grpClient
            // 
            grpClient.Controls.Add(nudLocPort);
            grpClient.Controls.Add(lbLocPort);
            grpClient.Controls.Add(lbRemPort);
            grpClient.Controls.Add(lbHost);
            grpClient.Controls.Add(txtHostName1);
            grpClient.Controls.Add(nudRemPort);
            grpClient.Location = new Point(8, 106);
            grpClient.Name = "grpClient";
            grpClient.Size = new Size(363, 138);
            grpClient.TabIndex = 114;
            grpClient.TabStop = false;
            grpClient.Text = "Connection";
            // 
            // nudLocPort
            // 
            nudLocPort.Location = new Point(122, 88);
            nudLocPort.Maximum = new decimal(new int[] { 65535, 0, 0, 0 });
            nudLocPort.Name = "nudLocPort";
            nudLocPort.Size = new Size(66, 20);
            nudLocPort.TabIndex = 86;
            nudLocPort.Value = new decimal(new int[] { 1, 0, 0, 0 });
            // 
            // lbLocPort
            // 
            lbLocPort.AutoSize = true;
            lbLocPort.ForeColor = Color.Blue;
            lbLocPort.Location = new Point(45, 90);
            lbLocPort.Name = "lbLocPort";
            lbLocPort.Size = new Size(55, 13);
            lbLocPort.TabIndex = 85;
            lbLocPort.Text = "Local Port";
            // 
            // lbRemPort
            // 
            lbRemPort.AutoSize = true;
            lbRemPort.ForeColor = Color.Blue;
            lbRemPort.Location = new Point(35, 55);
            lbRemPort.Name = "lbRemPort";
            lbRemPort.Size = new Size(66, 13);
            lbRemPort.TabIndex = 82;
            lbRemPort.Text = "Remote Port";
            // 
            // lbHost
            // 
            lbHost.AutoSize = true;
            lbHost.ForeColor = Color.Blue;
            lbHost.Location = new Point(23, 26);
            lbHost.Name = "lbHost";
            lbHost.Size = new Size(78, 13);
            lbHost.TabIndex = 80;
            lbHost.Text = "IP / HostName";
            // 
            // txtHostName1
            // 
            txtHostName1.Location = new Point(122, 23);
            txtHostName1.MaxLength = 32;
            txtHostName1.Name = "txtHostName1";
            txtHostName1.Size = new Size(163, 20);
            txtHostName1.TabIndex = 84;
            // 
            // nudRemPort
            // 
            nudRemPort.Location = new Point(122, 53);
            nudRemPort.Maximum = new decimal(new int[] { 65535, 0, 0, 0 });
            nudRemPort.Name = "nudRemPort";
            nudRemPort.Size = new Size(66, 20);
            nudRemPort.TabIndex = 83;
            nudRemPort.Value = new decimal(new int[] { 1, 0, 0, 0 });
            // 
            // lbSockType
            // 
            lbSockType.AutoSize = true;
            lbSockType.ForeColor = Color.Blue;
            lbSockType.Location = new Point(41, 61);
            lbSockType.Name = "lbSockType";
            lbSockType.Size = new Size(68, 13);
            lbSockType.TabIndex = 80;
            lbSockType.Text = "Socket Type";
            // 
            // tbMonitor
            // 
            tbMonitor.Controls.Add(txtSerial);
            tbMonitor.Controls.Add(Label34);
            tbMonitor.Controls.Add(txtVersion);
            tbMonitor.Controls.Add(Label33);
            tbMonitor.Controls.Add(grpLog);
            tbMonitor.Location = new Point(4, 22);
            tbMonitor.Name = "tbMonitor";
            tbMonitor.Size = new Size(381, 469);
            tbMonitor.TabIndex = 3;
            tbMonitor.Text = "Monitor";
            tbMonitor.UseVisualStyleBackColor = true;
            // 
            // txtSerial
            // 
            txtSerial.Location = new Point(95, 52);
            txtSerial.Name = "txtSerial";
            txtSerial.ReadOnly = true;
            txtSerial.Size = new Size(100, 20);
            txtSerial.TabIndex = 12;
            // 
            // Label34
            // 
            Label34.AutoSize = true;
            Label34.Location = new Point(14, 55);
            Label34.Name = "Label34";
            Label34.Size = new Size(73, 13);
            Label34.TabIndex = 11;
            Label34.Text = "Serial Number";
            // 
            // txtVersion
            // 
            txtVersion.Location = new Point(95, 17);
            txtVersion.Name = "txtVersion";
            txtVersion.ReadOnly = true;
            txtVersion.Size = new Size(100, 20);
            txtVersion.TabIndex = 10;
            // 
            // Label33
            // 
            Label33.AutoSize = true;
            Label33.Location = new Point(45, 20);
            Label33.Name = "Label33";
            Label33.Size = new Size(42, 13);
            Label33.TabIndex = 9;
            Label33.Text = "Version";
            // 
            // grpLog
            // 
            grpLog.Controls.Add(txtStat);
            grpLog.Controls.Add(btnClrLog);
            grpLog.Controls.Add(btnRdLog);
            grpLog.Location = new Point(8, 121);
            grpLog.Name = "grpLog";
            grpLog.Size = new Size(358, 315);
            grpLog.TabIndex = 8;
            grpLog.TabStop = false;
            grpLog.Text = "Log State";
            // 
            // txtStat
            // 
            txtStat.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            txtStat.Location = new Point(6, 68);
            txtStat.Multiline = true;
            txtStat.Name = "txtStat";
            txtStat.ReadOnly = true;
            txtStat.ScrollBars = ScrollBars.Vertical;
            txtStat.Size = new Size(346, 241);
            txtStat.TabIndex = 6;
            txtStat.TabStop = false;
            // 
            // btnClrLog
            // 
            btnClrLog.Location = new Point(287, 30);
            btnClrLog.Name = "btnClrLog";
            btnClrLog.Size = new Size(65, 23);
            btnClrLog.TabIndex = 7;
            btnClrLog.Text = "Clear All";
            btnClrLog.UseVisualStyleBackColor = true;
            // 
            // btnRdLog
            // 
            btnRdLog.Location = new Point(216, 30);
            btnRdLog.Name = "btnRdLog";
            btnRdLog.Size = new Size(65, 23);
            btnRdLog.TabIndex = 0;
            btnRdLog.Text = "Load";
            btnRdLog.UseVisualStyleBackColor = true;
            // 
            // CalibrateTab
            // 
            CalibrateTab.Controls.Add(btnWrSerial);
            CalibrateTab.Controls.Add(btnWrMacAddr);
            CalibrateTab.Controls.Add(txtWrSerial);
            CalibrateTab.Controls.Add(txtWrMacAddr);
            CalibrateTab.Controls.Add(Label32);
            CalibrateTab.Controls.Add(Label31);
            CalibrateTab.Location = new Point(4, 22);
            CalibrateTab.Name = "CalibrateTab";
            CalibrateTab.Size = new Size(381, 469);
            CalibrateTab.TabIndex = 4;
            CalibrateTab.Text = "Calibrate";
            CalibrateTab.UseVisualStyleBackColor = true;
            // 
            // btnWrSerial
            // 
            btnWrSerial.Location = new Point(257, 62);
            btnWrSerial.Name = "btnWrSerial";
            btnWrSerial.Size = new Size(75, 23);
            btnWrSerial.TabIndex = 5;
            btnWrSerial.Text = "Write";
            btnWrSerial.UseVisualStyleBackColor = true;
            // 
            // btnWrMacAddr
            // 
            btnWrMacAddr.Location = new Point(257, 32);
            btnWrMacAddr.Name = "btnWrMacAddr";
            btnWrMacAddr.Size = new Size(75, 23);
            btnWrMacAddr.TabIndex = 4;
            btnWrMacAddr.Text = "Write";
            btnWrMacAddr.UseVisualStyleBackColor = true;
            // 
            // txtWrSerial
            // 
            txtWrSerial.Location = new Point(116, 64);
            txtWrSerial.Name = "txtWrSerial";
            txtWrSerial.Size = new Size(112, 20);
            txtWrSerial.TabIndex = 3;
            // 
            // txtWrMacAddr
            // 
            txtWrMacAddr.Location = new Point(116, 32);
            txtWrMacAddr.Name = "txtWrMacAddr";
            txtWrMacAddr.Size = new Size(112, 20);
            txtWrMacAddr.TabIndex = 2;
            // 
            // Label32
            // 
            Label32.AutoSize = true;
            Label32.Location = new Point(27, 67);
            Label32.Name = "Label32";
            Label32.Size = new Size(73, 13);
            Label32.TabIndex = 1;
            Label32.Text = "Serial Number";
            // 
            // Label31
            // 
            Label31.AutoSize = true;
            Label31.Location = new Point(27, 32);
            Label31.Name = "Label31";
            Label31.Size = new Size(69, 13);
            Label31.TabIndex = 0;
            Label31.Text = "Mac Address";
            // 
            // MenuStrip1
            // 
            MenuStrip1.Items.AddRange(new ToolStripItem[] { mnMainFile, ToolToolStripMenuItem, HelpToolStripMenuItem });
            MenuStrip1.Location = new Point(0, 0);
            MenuStrip1.Name = "MenuStrip1";
            MenuStrip1.Size = new Size(389, 29);
            MenuStrip1.TabIndex = 1;
            MenuStrip1.Text = "MenuStrip1";
            // 
            // mnMainFile
            // 
            mnMainFile.DropDownItems.AddRange(new ToolStripItem[] { mnRead, mnWrite, mnReboot, ToolStripSeparator2, mnImport, mnExport });
            mnMainFile.Name = "mnMainFile";
            mnMainFile.Size = new Size(46, 25);
            mnMainFile.Text = "File";
            // 
            // mnRead
            // 
            mnRead.Image = My.Resources.Resources.address_book;
            mnRead.Name = "mnRead";
            mnRead.Size = new Size(130, 26);
            mnRead.Text = "Read";
            // 
            // mnWrite
            // 
            mnWrite.Image = My.Resources.Resources.pen_blue_01;
            mnWrite.Name = "mnWrite";
            mnWrite.Size = new Size(130, 26);
            mnWrite.Text = "Write";
            // 
            // mnReboot
            // 
            mnReboot.Image = My.Resources.Resources.refresh;
            mnReboot.Name = "mnReboot";
            mnReboot.Size = new Size(130, 26);
            mnReboot.Text = "Reboot";
            // 
            // ToolStripSeparator2
            // 
            ToolStripSeparator2.Name = "ToolStripSeparator2";
            ToolStripSeparator2.Size = new Size(127, 6);
            ToolStripSeparator2.Visible = false;
            // 
            // mnImport
            // 
            mnImport.Name = "mnImport";
            mnImport.Size = new Size(130, 26);
            mnImport.Text = "Import";
            mnImport.Visible = false;
            // 
            // mnExport
            // 
            mnExport.Name = "mnExport";
            mnExport.Size = new Size(130, 26);
            mnExport.Text = "Export";
            mnExport.Visible = false;
            // 
            // ToolToolStripMenuItem
            // 
            ToolToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[] { mnRTC, mnModem });
            ToolToolStripMenuItem.Name = "ToolToolStripMenuItem";
            ToolToolStripMenuItem.Size = new Size(59, 25);
            ToolToolStripMenuItem.Text = "Tools";
            // 
            // mnRTC
            // 
            mnRTC.Image = My.Resources.Resources.clock;
            mnRTC.Name = "mnRTC";
            mnRTC.Size = new Size(134, 26);
            mnRTC.Text = "RTC";
            mnRTC.Visible = false;
            // 
            // mnModem
            // 
            mnModem.Image = My.Resources.Resources.wireless_modem_icon;
            mnModem.Name = "mnModem";
            mnModem.Size = new Size(134, 26);
            mnModem.Text = "Modem";
            // 
            // HelpToolStripMenuItem
            // 
            HelpToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[] { mnHelp, mnAbout });
            HelpToolStripMenuItem.Name = "HelpToolStripMenuItem";
            HelpToolStripMenuItem.Size = new Size(54, 25);
            HelpToolStripMenuItem.Text = "Help";
            // 
            // mnHelp
            // 
            mnHelp.Image = My.Resources.Resources.help_blue;
            mnHelp.Name = "mnHelp";
            mnHelp.Size = new Size(150, 26);
            mnHelp.Text = "View Help";
            // 
            // mnAbout
            // 
            mnAbout.Image = My.Resources.Resources.get_info;
            mnAbout.Name = "mnAbout";
            mnAbout.Size = new Size(150, 26);
            mnAbout.Text = "About";
            // 
            // ToolStrip1
            // 
            ToolStrip1.Items.AddRange(new ToolStripItem[] { tsBtnRead, tsBtnWrite, tsBtnReboot, ToolStripSeparator1, tsBtnRTC });
            ToolStrip1.Location = new Point(0, 29);
            ToolStrip1.Name = "ToolStrip1";
            ToolStrip1.Size = new Size(389, 28);
            ToolStrip1.TabIndex = 2;
            ToolStrip1.Text = "ToolStrip1";
            // 
            // tsBtnRead
            // 
            tsBtnRead.Image = My.Resources.Resources.address_book;
            tsBtnRead.ImageTransparentColor = Color.Magenta;
            tsBtnRead.Name = "tsBtnRead";
            tsBtnRead.Size = new Size(65, 25);
            tsBtnRead.Text = "Read";
            // 
            // tsBtnWrite
            // 
            tsBtnWrite.Image = My.Resources.Resources.pen_blue_01;
            tsBtnWrite.ImageTransparentColor = Color.Magenta;
            tsBtnWrite.Name = "tsBtnWrite";
            tsBtnWrite.Size = new Size(68, 25);
            tsBtnWrite.Text = "Write";
            // 
            // tsBtnReboot
            // 
            tsBtnReboot.Image = My.Resources.Resources.refresh;
            tsBtnReboot.ImageTransparentColor = Color.Magenta;
            tsBtnReboot.Name = "tsBtnReboot";
            tsBtnReboot.Size = new Size(80, 25);
            tsBtnReboot.Text = "Reboot";
            // 
            // ToolStripSeparator1
            // 
            ToolStripSeparator1.Name = "ToolStripSeparator1";
            ToolStripSeparator1.Size = new Size(6, 28);
            // 
            // tsBtnRTC
            // 
            tsBtnRTC.Image = My.Resources.Resources.clock;
            tsBtnRTC.ImageTransparentColor = Color.Magenta;
            tsBtnRTC.Name = "tsBtnRTC";
            tsBtnRTC.Size = new Size(58, 25);
            tsBtnRTC.Text = "RTC";
            tsBtnRTC.Visible = false;
            // 
            // StatusStrip1
            // 
            StatusStrip1.Items.AddRange(new ToolStripItem[] { tsStatus });
            StatusStrip1.Location = new Point(0, 549);
            StatusStrip1.Name = "StatusStrip1";
            StatusStrip1.Size = new Size(389, 26);
            StatusStrip1.TabIndex = 3;
            StatusStrip1.Text = "StatusStrip1";
            // 
            // tsStatus
            // 
            tsStatus.Name = "tsStatus";
            tsStatus.Size = new Size(45, 21);
            tsStatus.Text = "xxxxx";
            // 
            // ProgressBar
            // 
            ProgressBar.Location = new Point(232, 553);
            ProgressBar.Name = "ProgressBar";
            ProgressBar.Size = new Size(138, 23);
            ProgressBar.TabIndex = 4;
            ProgressBar.Visible = false;
            // 
            // tmrStatus
            // 
            tmrStatus.Interval = 3000;
            // 
            // txtDevice
            // 
            txtDevice.Location = new Point(156, 427);
            txtDevice.MaxLength = 32;
            txtDevice.Name = "txtDevice";
            txtDevice.Size = new Size(74, 20);
            txtDevice.TabIndex = 118;
            txtDevice.Visible = false;
            // 
            // Label30
            // 
            Label30.AutoSize = true;
            Label30.ForeColor = Color.Blue;
            Label30.Location = new Point(36, 35);
            Label30.Name = "Label30";
            Label30.Size = new Size(72, 13);
            Label30.TabIndex = 117;
            Label30.Text = "Device Name";
            // 
            // BscSystemInfo
            // 
            BscSystemInfo.DataSource = typeof(bcSystemInfo);
            // 
            // BscLocalInfo
            // 
            BscLocalInfo.DataSource = typeof(bcLocalInfo);
            // 
            // BscRemoteInfo
            // 
            BscRemoteInfo.DataSource = typeof(bcRemoteInfo);
            // 
            // BscNetworkInfo
            // 
            BscNetworkInfo.DataSource = typeof(bcNetworkInfo);
            // 
            // BscSerialInfo
            // 
            BscSerialInfo.DataSource = typeof(bcSerialInfo);
            // 
            // BscModemInfo
            // 
            BscModemInfo.DataSource = typeof(bcModemInfo);
            // 
            // BscScriptInfo
            // 
            BscScriptInfo.DataSource = typeof(bcScriptInfo);
            // 
            // BscGroupInfo
            // 
            BscGroupInfo.DataSource = typeof(bcGroupInfo);
            // 
            // BscDatabaseInfo
            // 
            BscDatabaseInfo.DataSource = typeof(bcDatabaseInfo);
            // 
            // BscDataportInfo
            // 
            BscDataportInfo.DataSource = typeof(bcDataportInfo);
            // 
            // GroupBox6
            // 
            GroupBox6.Controls.Add(btnRefresh);
            GroupBox6.Controls.Add(txtConSt);
            GroupBox6.Controls.Add(Label43);
            GroupBox6.Controls.Add(txtRemIP);
            GroupBox6.Controls.Add(Label42);
            GroupBox6.Location = new Point(9, 261);
            GroupBox6.Name = "GroupBox6";
            GroupBox6.Size = new Size(362, 135);
            GroupBox6.TabIndex = 119;
            GroupBox6.TabStop = false;
            GroupBox6.Text = "Status";
            // 
            // Label42
            // 
            Label42.AutoSize = true;
            Label42.ForeColor = Color.Blue;
            Label42.Location = new Point(42, 31);
            Label42.Name = "Label42";
            Label42.Size = new Size(57, 13);
            Label42.TabIndex = 83;
            Label42.Text = "Remote IP";
            // 
            // txtRemIP
            // 
            txtRemIP.Location = new Point(121, 28);
            txtRemIP.MaxLength = 32;
            txtRemIP.Name = "txtRemIP";
            txtRemIP.ReadOnly = true;
            txtRemIP.Size = new Size(163, 20);
            txtRemIP.TabIndex = 85;
            // 
            // Label43
            // 
            Label43.AutoSize = true;
            Label43.ForeColor = Color.Blue;
            Label43.Location = new Point(38, 64);
            Label43.Name = "Label43";
            Label43.Size = new Size(61, 13);
            Label43.TabIndex = 86;
            Label43.Text = "Connection";
            // 
            // txtConSt
            // 
            txtConSt.Location = new Point(121, 61);
            txtConSt.MaxLength = 32;
            txtConSt.Name = "txtConSt";
            txtConSt.ReadOnly = true;
            txtConSt.Size = new Size(163, 20);
            txtConSt.TabIndex = 87;
            // 
            // btnRefresh
            // 
            btnRefresh.Location = new Point(146, 97);
            btnRefresh.Name = "btnRefresh";
            btnRefresh.Size = new Size(75, 23);
            btnRefresh.TabIndex = 88;
            btnRefresh.Text = "Refresh";
            btnRefresh.UseVisualStyleBackColor = true;
            // 
            // MainForm
            // 
            AutoScaleDimensions = new SizeF(6.0f, 13.0f);
            AutoScaleMode = AutoScaleMode.Font;
            ClientSize = new Size(389, 575);
            Controls.Add(ProgressBar);
            Controls.Add(StatusStrip1);
            Controls.Add(ToolStrip1);
            Controls.Add(tabMain);
            Controls.Add(MenuStrip1);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MainMenuStrip = MenuStrip1;
            MaximizeBox = false;
            MinimizeBox = false;
            Name = "MainForm";
            StartPosition = FormStartPosition.CenterScreen;
            Text = "RC34 Utility";
            tabMain.ResumeLayout(false);
            tbLan.ResumeLayout(false);
            GroupBox1.ResumeLayout(false);
            GroupBox1.PerformLayout();
            grpFixDns.ResumeLayout(false);
            grpFixDns.PerformLayout();
            grpFixIp.ResumeLayout(false);
            grpFixIp.PerformLayout();
            grpMonLan.ResumeLayout(false);
            grpMonLan.PerformLayout();
            tbSerial.ResumeLayout(false);
            GroupBox3.ResumeLayout(false);
            GroupBox3.PerformLayout();
            gpbDlm.ResumeLayout(false);
            gpbDlm.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)nudDlmHex2).EndInit();
            ((System.ComponentModel.ISupportInitialize)nudDlmHex1).EndInit();
            ((System.ComponentModel.ISupportInitialize)nudForc).EndInit();
            ((System.ComponentModel.ISupportInitialize)nudPakLen).EndInit();
            GroupBox2.ResumeLayout(false);
            GroupBox2.PerformLayout();
            tbNetwork.ResumeLayout(false);
            GroupBox5.ResumeLayout(false);
            GroupBox5.PerformLayout();
            GroupBox4.ResumeLayout(false);
            GroupBox4.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)nudCtrlPort).EndInit();
            tbData.ResumeLayout(false);
            tbData.PerformLayout();
            grpClient.ResumeLayout(false);
            grpClient.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)nudLocPort).EndInit();
            ((System.ComponentModel.ISupportInitialize)nudRemPort).EndInit();
            tbMonitor.ResumeLayout(false);
            tbMonitor.PerformLayout();
            grpLog.ResumeLayout(false);
            grpLog.PerformLayout();
            CalibrateTab.ResumeLayout(false);
            CalibrateTab.PerformLayout();
            MenuStrip1.ResumeLayout(false);
            MenuStrip1.PerformLayout();
            ToolStrip1.ResumeLayout(false);
            ToolStrip1.PerformLayout();
            StatusStrip1.ResumeLayout(false);
            StatusStrip1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)BscSystemInfo).EndInit();
            ((System.ComponentModel.ISupportInitialize)BscLocalInfo).EndInit();
            ((System.ComponentModel.ISupportInitialize)BscRemoteInfo).EndInit();
            ((System.ComponentModel.ISupportInitialize)BscNetworkInfo).EndInit();
            ((System.ComponentModel.ISupportInitialize)BscSerialInfo).EndInit();
            ((System.ComponentModel.ISupportInitialize)BscModemInfo).EndInit();
            ((System.ComponentModel.ISupportInitialize)BscScriptInfo).EndInit();
            ((System.ComponentModel.ISupportInitialize)BscGroupInfo).EndInit();
            ((System.ComponentModel.ISupportInitialize)BscDatabaseInfo).EndInit();
            ((System.ComponentModel.ISupportInitialize)BscDataportInfo).EndInit();
            GroupBox6.ResumeLayout(false);
            GroupBox6.PerformLayout();
            ResumeLayout(false);
            PerformLayout();
        }

        #endregion
    }
}
