namespace httpClient
{
 partial class frmClient
 {
  /// <summary>
  /// Required designer variable.
  /// </summary>
  private System.ComponentModel.IContainer components = null;

  /// <summary>
  /// Clean up any resources being used.
  /// </summary>
  /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
  protected override void Dispose(bool disposing)
  {
   if (disposing && (components != null))
   {
    components.Dispose();
   }
   base.Dispose(disposing);
  }

  #region Windows Form Designer generated code

  /// <summary>
  /// Required method for Designer support - do not modify
  /// the contents of this method with the code editor.
  /// </summary>
  private void InitializeComponent()
  {
      this.components = new System.ComponentModel.Container();
      System.Windows.Forms.TreeNode treeNode1 = new System.Windows.Forms.TreeNode("Description: V1.0.0A", 1, 1);
      System.Windows.Forms.TreeNode treeNode2 = new System.Windows.Forms.TreeNode("Attach", 5, 5);
      System.Windows.Forms.TreeNode treeNode3 = new System.Windows.Forms.TreeNode("Upgrade:10.256", 4, 4, new System.Windows.Forms.TreeNode[] {
            treeNode2});
      System.Windows.Forms.TreeNode treeNode4 = new System.Windows.Forms.TreeNode("Attach", 4, 4);
      System.Windows.Forms.TreeNode treeNode5 = new System.Windows.Forms.TreeNode("Upgrade:Pending", 3, 3, new System.Windows.Forms.TreeNode[] {
            treeNode4});
      System.Windows.Forms.TreeNode treeNode6 = new System.Windows.Forms.TreeNode("Inbox", 2, 2, new System.Windows.Forms.TreeNode[] {
            treeNode3,
            treeNode5});
      System.Windows.Forms.TreeNode treeNode7 = new System.Windows.Forms.TreeNode("Attach", 6, 6);
      System.Windows.Forms.TreeNode treeNode8 = new System.Windows.Forms.TreeNode("Upgrade:Sent at 10.201", 4, 4, new System.Windows.Forms.TreeNode[] {
            treeNode7});
      System.Windows.Forms.TreeNode treeNode9 = new System.Windows.Forms.TreeNode("Attach", 6, 6);
      System.Windows.Forms.TreeNode treeNode10 = new System.Windows.Forms.TreeNode("Title_2:Pending", 4, 4, new System.Windows.Forms.TreeNode[] {
            treeNode9});
      System.Windows.Forms.TreeNode treeNode11 = new System.Windows.Forms.TreeNode("Attach", 6, 6);
      System.Windows.Forms.TreeNode treeNode12 = new System.Windows.Forms.TreeNode("Title_3:Pending", 4, 4, new System.Windows.Forms.TreeNode[] {
            treeNode11});
      System.Windows.Forms.TreeNode treeNode13 = new System.Windows.Forms.TreeNode("Outbox", 2, 2, new System.Windows.Forms.TreeNode[] {
            treeNode8,
            treeNode10,
            treeNode12});
      System.Windows.Forms.TreeNode treeNode14 = new System.Windows.Forms.TreeNode("SiteA(CL27_0000)", new System.Windows.Forms.TreeNode[] {
            treeNode1,
            treeNode6,
            treeNode13});
      System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmClient));
      this.toolStrip1 = new System.Windows.Forms.ToolStrip();
      this.tspLabelMenu = new System.Windows.Forms.ToolStripLabel();
      this.toolStripSeparator6 = new System.Windows.Forms.ToolStripSeparator();
      this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
      this.toolStripSeparator3 = new System.Windows.Forms.ToolStripSeparator();
      this.toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
      this.toolStripSeparator5 = new System.Windows.Forms.ToolStripSeparator();
      this.toolStripSeparator9 = new System.Windows.Forms.ToolStripSeparator();
      this.toolStrip2 = new System.Windows.Forms.ToolStrip();
      this.tsmProgress = new System.Windows.Forms.ToolStripProgressBar();
      this.tsmLabelStatus = new System.Windows.Forms.ToolStripLabel();
      this.panel1 = new System.Windows.Forms.Panel();
      this.groupBox1 = new System.Windows.Forms.GroupBox();
      this.groupBox2 = new System.Windows.Forms.GroupBox();
      this.txtdevName = new System.Windows.Forms.TextBox();
      this.label1 = new System.Windows.Forms.Label();
      this.label2 = new System.Windows.Forms.Label();
      this.txtSerial = new System.Windows.Forms.TextBox();
      this.btnRefresh = new System.Windows.Forms.Button();
      this.trvDevInfo = new System.Windows.Forms.TreeView();
      this.imgList = new System.Windows.Forms.ImageList(this.components);
      this.tmrProcess = new System.Windows.Forms.Timer(this.components);
      this.ctmInboxMsg = new System.Windows.Forms.ContextMenuStrip(this.components);
      this.ctmUpDown = new System.Windows.Forms.ContextMenuStrip(this.components);
      this.ctmMsgTitle = new System.Windows.Forms.ContextMenuStrip(this.components);
      this.ctmUp = new System.Windows.Forms.ContextMenuStrip(this.components);
      this.ctmDown = new System.Windows.Forms.ContextMenuStrip(this.components);
      this.ctmOutboxMsg = new System.Windows.Forms.ContextMenuStrip(this.components);
      this.sendCmdTsmUpload = new System.Windows.Forms.ToolStripMenuItem();
      this.toolStripSeparator4 = new System.Windows.Forms.ToolStripSeparator();
      this.toolStripSeparator7 = new System.Windows.Forms.ToolStripSeparator();
      this.toolStripSeparator8 = new System.Windows.Forms.ToolStripSeparator();
      this.toolStripSeparator10 = new System.Windows.Forms.ToolStripSeparator();
      this.toolStripSeparator11 = new System.Windows.Forms.ToolStripSeparator();
      this.toolStripSeparator12 = new System.Windows.Forms.ToolStripSeparator();
      this.toolStripSeparator13 = new System.Windows.Forms.ToolStripSeparator();
      this.toolStripSeparator14 = new System.Windows.Forms.ToolStripSeparator();
      this.tspBtnCreate = new System.Windows.Forms.ToolStripButton();
      this.tspBtnClose = new System.Windows.Forms.ToolStripButton();
      this.tspBtnSndCommand = new System.Windows.Forms.ToolStripButton();
      this.tspBtnDelete = new System.Windows.Forms.ToolStripButton();
      this.tspBtnSetting = new System.Windows.Forms.ToolStripButton();
      this.tspBtnAbout = new System.Windows.Forms.ToolStripButton();
      this.deleteAllTsmInboxMsg = new System.Windows.Forms.ToolStripMenuItem();
      this.cancelTsmInboxMsg = new System.Windows.Forms.ToolStripMenuItem();
      this.uploadTsmUpDown = new System.Windows.Forms.ToolStripMenuItem();
      this.downloadTsmUpDown = new System.Windows.Forms.ToolStripMenuItem();
      this.cancelTsmUpDown = new System.Windows.Forms.ToolStripMenuItem();
      this.deleteTsmTitleMsg = new System.Windows.Forms.ToolStripMenuItem();
      this.cancelTsmTitleMsg = new System.Windows.Forms.ToolStripMenuItem();
      this.uploadTsmUpload = new System.Windows.Forms.ToolStripMenuItem();
      this.cancelTsmUpload = new System.Windows.Forms.ToolStripMenuItem();
      this.downloadTsmDownload = new System.Windows.Forms.ToolStripMenuItem();
      this.cancelTsmDownload = new System.Windows.Forms.ToolStripMenuItem();
      this.uploadTsmOutboxMsg = new System.Windows.Forms.ToolStripMenuItem();
      this.deleteAllTsmOutboxMsg = new System.Windows.Forms.ToolStripMenuItem();
      this.cancelTsmOutboxMsg = new System.Windows.Forms.ToolStripMenuItem();
      this.toolStrip1.SuspendLayout();
      this.toolStrip2.SuspendLayout();
      this.panel1.SuspendLayout();
      this.groupBox1.SuspendLayout();
      this.groupBox2.SuspendLayout();
      this.ctmInboxMsg.SuspendLayout();
      this.ctmUpDown.SuspendLayout();
      this.ctmMsgTitle.SuspendLayout();
      this.ctmUp.SuspendLayout();
      this.ctmDown.SuspendLayout();
      this.ctmOutboxMsg.SuspendLayout();
      this.SuspendLayout();
      // 
      // toolStrip1
      // 
      this.toolStrip1.AutoSize = false;
      this.toolStrip1.BackColor = System.Drawing.SystemColors.ScrollBar;
      this.toolStrip1.Dock = System.Windows.Forms.DockStyle.Left;
      this.toolStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tspLabelMenu,
            this.toolStripSeparator6,
            this.tspBtnCreate,
            this.toolStripSeparator1,
            this.tspBtnClose,
            this.toolStripSeparator3,
            this.tspBtnSndCommand,
            this.toolStripSeparator2,
            this.tspBtnDelete,
            this.toolStripSeparator5,
            this.tspBtnSetting,
            this.toolStripSeparator9,
            this.tspBtnAbout});
      this.toolStrip1.Location = new System.Drawing.Point(0, 0);
      this.toolStrip1.Name = "toolStrip1";
      this.toolStrip1.Size = new System.Drawing.Size(114, 501);
      this.toolStrip1.TabIndex = 0;
      this.toolStrip1.TabStop = true;
      this.toolStrip1.Text = "toolStrip1";
      // 
      // tspLabelMenu
      // 
      this.tspLabelMenu.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, ((System.Drawing.FontStyle)((System.Drawing.FontStyle.Bold | System.Drawing.FontStyle.Underline))), System.Drawing.GraphicsUnit.Point, ((byte)(0)));
      this.tspLabelMenu.ForeColor = System.Drawing.Color.Blue;
      this.tspLabelMenu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.tspLabelMenu.Name = "tspLabelMenu";
      this.tspLabelMenu.Size = new System.Drawing.Size(112, 13);
      this.tspLabelMenu.Text = "Main Menu";
      this.tspLabelMenu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
      // 
      // toolStripSeparator6
      // 
      this.toolStripSeparator6.Name = "toolStripSeparator6";
      this.toolStripSeparator6.Size = new System.Drawing.Size(112, 6);
      // 
      // toolStripSeparator1
      // 
      this.toolStripSeparator1.Name = "toolStripSeparator1";
      this.toolStripSeparator1.Size = new System.Drawing.Size(112, 6);
      // 
      // toolStripSeparator3
      // 
      this.toolStripSeparator3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right;
      this.toolStripSeparator3.Name = "toolStripSeparator3";
      this.toolStripSeparator3.Size = new System.Drawing.Size(112, 6);
      // 
      // toolStripSeparator2
      // 
      this.toolStripSeparator2.Name = "toolStripSeparator2";
      this.toolStripSeparator2.Size = new System.Drawing.Size(112, 6);
      // 
      // toolStripSeparator5
      // 
      this.toolStripSeparator5.Name = "toolStripSeparator5";
      this.toolStripSeparator5.Size = new System.Drawing.Size(112, 6);
      // 
      // toolStripSeparator9
      // 
      this.toolStripSeparator9.Name = "toolStripSeparator9";
      this.toolStripSeparator9.Size = new System.Drawing.Size(112, 6);
      // 
      // toolStrip2
      // 
      this.toolStrip2.BackColor = System.Drawing.SystemColors.Control;
      this.toolStrip2.Dock = System.Windows.Forms.DockStyle.Bottom;
      this.toolStrip2.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsmProgress,
            this.tsmLabelStatus});
      this.toolStrip2.Location = new System.Drawing.Point(114, 476);
      this.toolStrip2.Name = "toolStrip2";
      this.toolStrip2.Size = new System.Drawing.Size(377, 25);
      this.toolStrip2.TabIndex = 1;
      this.toolStrip2.Text = "toolStrip2";
      // 
      // tsmProgress
      // 
      this.tsmProgress.Name = "tsmProgress";
      this.tsmProgress.Size = new System.Drawing.Size(200, 22);
      // 
      // tsmLabelStatus
      // 
      this.tsmLabelStatus.Name = "tsmLabelStatus";
      this.tsmLabelStatus.Size = new System.Drawing.Size(78, 22);
      this.tsmLabelStatus.Text = "toolStripLabel1";
      // 
      // panel1
      // 
      this.panel1.Controls.Add(this.groupBox1);
      this.panel1.Dock = System.Windows.Forms.DockStyle.Fill;
      this.panel1.Location = new System.Drawing.Point(114, 0);
      this.panel1.Name = "panel1";
      this.panel1.Size = new System.Drawing.Size(377, 476);
      this.panel1.TabIndex = 2;
      // 
      // groupBox1
      // 
      this.groupBox1.Controls.Add(this.groupBox2);
      this.groupBox1.Controls.Add(this.btnRefresh);
      this.groupBox1.Controls.Add(this.trvDevInfo);
      this.groupBox1.Location = new System.Drawing.Point(13, 3);
      this.groupBox1.Name = "groupBox1";
      this.groupBox1.Size = new System.Drawing.Size(352, 470);
      this.groupBox1.TabIndex = 5;
      this.groupBox1.TabStop = false;
      this.groupBox1.Text = "Device Information";
      // 
      // groupBox2
      // 
      this.groupBox2.Controls.Add(this.txtdevName);
      this.groupBox2.Controls.Add(this.label1);
      this.groupBox2.Controls.Add(this.label2);
      this.groupBox2.Controls.Add(this.txtSerial);
      this.groupBox2.Location = new System.Drawing.Point(11, 19);
      this.groupBox2.Name = "groupBox2";
      this.groupBox2.Size = new System.Drawing.Size(215, 73);
      this.groupBox2.TabIndex = 6;
      this.groupBox2.TabStop = false;
      this.groupBox2.Text = "Filter ";
      // 
      // txtdevName
      // 
      this.txtdevName.Location = new System.Drawing.Point(51, 19);
      this.txtdevName.MaxLength = 255;
      this.txtdevName.Name = "txtdevName";
      this.txtdevName.Size = new System.Drawing.Size(153, 20);
      this.txtdevName.TabIndex = 2;
      // 
      // label1
      // 
      this.label1.AutoSize = true;
      this.label1.Location = new System.Drawing.Point(10, 22);
      this.label1.Name = "label1";
      this.label1.Size = new System.Drawing.Size(35, 13);
      this.label1.TabIndex = 3;
      this.label1.Text = "Name";
      // 
      // label2
      // 
      this.label2.AutoSize = true;
      this.label2.Location = new System.Drawing.Point(10, 47);
      this.label2.Name = "label2";
      this.label2.Size = new System.Drawing.Size(33, 13);
      this.label2.TabIndex = 4;
      this.label2.Text = "Serial";
      // 
      // txtSerial
      // 
      this.txtSerial.Location = new System.Drawing.Point(51, 44);
      this.txtSerial.MaxLength = 255;
      this.txtSerial.Name = "txtSerial";
      this.txtSerial.Size = new System.Drawing.Size(153, 20);
      this.txtSerial.TabIndex = 1;
      // 
      // btnRefresh
      // 
      this.btnRefresh.BackColor = System.Drawing.SystemColors.Control;
      this.btnRefresh.Location = new System.Drawing.Point(252, 31);
      this.btnRefresh.Name = "btnRefresh";
      this.btnRefresh.Size = new System.Drawing.Size(85, 23);
      this.btnRefresh.TabIndex = 5;
      this.btnRefresh.Text = "Refresh";
      this.btnRefresh.UseVisualStyleBackColor = false;
      this.btnRefresh.Click += new System.EventHandler(this.btnRefresh_Click);
      // 
      // trvDevInfo
      // 
      this.trvDevInfo.ImageIndex = 0;
      this.trvDevInfo.ImageList = this.imgList;
      this.trvDevInfo.Indent = 19;
      this.trvDevInfo.Location = new System.Drawing.Point(11, 106);
      this.trvDevInfo.Name = "trvDevInfo";
      treeNode1.ImageIndex = 1;
      treeNode1.Name = "Node0";
      treeNode1.NodeFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(222)));
      treeNode1.SelectedImageIndex = 1;
      treeNode1.Text = "Description: V1.0.0A";
      treeNode2.ImageIndex = 5;
      treeNode2.Name = "Node20";
      treeNode2.NodeFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, ((byte)(222)));
      treeNode2.SelectedImageIndex = 5;
      treeNode2.Text = "Attach";
      treeNode3.ImageIndex = 4;
      treeNode3.Name = "Node2";
      treeNode3.SelectedImageIndex = 4;
      treeNode3.Text = "Upgrade:10.256";
      treeNode4.ImageIndex = 4;
      treeNode4.Name = "Node21";
      treeNode4.NodeFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, ((byte)(222)));
      treeNode4.SelectedImageIndex = 4;
      treeNode4.Text = "Attach";
      treeNode5.ImageIndex = 3;
      treeNode5.Name = "Node4";
      treeNode5.SelectedImageIndex = 3;
      treeNode5.Text = "Upgrade:Pending";
      treeNode6.ImageIndex = 2;
      treeNode6.Name = "Node0";
      treeNode6.NodeFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(222)));
      treeNode6.SelectedImageIndex = 2;
      treeNode6.Text = "Inbox";
      treeNode7.ImageIndex = 6;
      treeNode7.Name = "Node22";
      treeNode7.NodeFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, ((byte)(222)));
      treeNode7.SelectedImageIndex = 6;
      treeNode7.Text = "Attach";
      treeNode8.ImageIndex = 4;
      treeNode8.Name = "Node5";
      treeNode8.SelectedImageIndex = 4;
      treeNode8.Text = "Upgrade:Sent at 10.201";
      treeNode9.ImageIndex = 6;
      treeNode9.Name = "Node18";
      treeNode9.NodeFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, ((byte)(222)));
      treeNode9.SelectedImageIndex = 6;
      treeNode9.Text = "Attach";
      treeNode10.ImageIndex = 4;
      treeNode10.Name = "Node6";
      treeNode10.SelectedImageIndex = 4;
      treeNode10.Text = "Title_2:Pending";
      treeNode11.ImageIndex = 6;
      treeNode11.Name = "Node19";
      treeNode11.NodeFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, ((byte)(222)));
      treeNode11.SelectedImageIndex = 6;
      treeNode11.Text = "Attach";
      treeNode12.ImageIndex = 4;
      treeNode12.Name = "Node7";
      treeNode12.SelectedImageIndex = 4;
      treeNode12.Text = "Title_3:Pending";
      treeNode13.ImageIndex = 2;
      treeNode13.Name = "Node1";
      treeNode13.NodeFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(222)));
      treeNode13.SelectedImageIndex = 2;
      treeNode13.Text = "Outbox";
      treeNode14.Name = "Node0";
      treeNode14.NodeFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(222)));
      treeNode14.Text = "SiteA(CL27_0000)";
      this.trvDevInfo.Nodes.AddRange(new System.Windows.Forms.TreeNode[] {
            treeNode14});
      this.trvDevInfo.SelectedImageIndex = 0;
      this.trvDevInfo.Size = new System.Drawing.Size(326, 358);
      this.trvDevInfo.TabIndex = 0;
      this.trvDevInfo.NodeMouseClick += new System.Windows.Forms.TreeNodeMouseClickEventHandler(this.trvDevInfo_NodeMouseClick);
      // 
      // imgList
      // 
      this.imgList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imgList.ImageStream")));
      this.imgList.TransparentColor = System.Drawing.Color.Transparent;
      this.imgList.Images.SetKeyName(0, "CL27.png");
      this.imgList.Images.SetKeyName(1, "Description.png");
      this.imgList.Images.SetKeyName(2, "inbox.png");
      this.imgList.Images.SetKeyName(3, "outbox.png");
      this.imgList.Images.SetKeyName(4, "Mail_Close.png");
      this.imgList.Images.SetKeyName(5, "Attach.png");
      this.imgList.Images.SetKeyName(6, "Mail_Open.png");
      // 
      // tmrProcess
      // 
      this.tmrProcess.Tick += new System.EventHandler(this.tmrProcess_Tick);
      // 
      // ctmInboxMsg
      // 
      this.ctmInboxMsg.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.deleteAllTsmInboxMsg,
            this.toolStripSeparator14,
            this.cancelTsmInboxMsg});
      this.ctmInboxMsg.Name = "ctmMsgBox";
      this.ctmInboxMsg.Size = new System.Drawing.Size(120, 54);
      // 
      // ctmUpDown
      // 
      this.ctmUpDown.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.uploadTsmUpDown,
            this.toolStripSeparator12,
            this.downloadTsmUpDown,
            this.toolStripSeparator13,
            this.cancelTsmUpDown});
      this.ctmUpDown.Name = "ctmLoad";
      this.ctmUpDown.Size = new System.Drawing.Size(153, 82);
      // 
      // ctmMsgTitle
      // 
      this.ctmMsgTitle.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.deleteTsmTitleMsg,
            this.toolStripSeparator11,
            this.cancelTsmTitleMsg});
      this.ctmMsgTitle.Name = "ctmMsgTitle";
      this.ctmMsgTitle.Size = new System.Drawing.Size(107, 54);
      // 
      // ctmUp
      // 
      this.ctmUp.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.uploadTsmUpload,
            this.toolStripSeparator10,
            this.cancelTsmUpload});
      this.ctmUp.Name = "contextMenuStrip1";
      this.ctmUp.Size = new System.Drawing.Size(153, 54);
      // 
      // ctmDown
      // 
      this.ctmDown.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.downloadTsmDownload,
            this.toolStripSeparator8,
            this.cancelTsmDownload});
      this.ctmDown.Name = "ctmDown";
      this.ctmDown.Size = new System.Drawing.Size(122, 54);
      // 
      // ctmOutboxMsg
      // 
      this.ctmOutboxMsg.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.uploadTsmOutboxMsg,
            this.sendCmdTsmUpload,
            this.toolStripSeparator4,
            this.deleteAllTsmOutboxMsg,
            this.toolStripSeparator7,
            this.cancelTsmOutboxMsg});
      this.ctmOutboxMsg.Name = "ctmOutboxMsg";
      this.ctmOutboxMsg.Size = new System.Drawing.Size(153, 104);
      // 
      // sendCmdTsmUpload
      // 
      this.sendCmdTsmUpload.Image = global::httpClient.Properties.Resources.command_Icon;
      this.sendCmdTsmUpload.Name = "sendCmdTsmUpload";
      this.sendCmdTsmUpload.Size = new System.Drawing.Size(152, 22);
      this.sendCmdTsmUpload.Text = "Send Command";
      this.sendCmdTsmUpload.Click += new System.EventHandler(this.sendCmdTsmUpload_Click);
      // 
      // toolStripSeparator4
      // 
      this.toolStripSeparator4.Name = "toolStripSeparator4";
      this.toolStripSeparator4.Size = new System.Drawing.Size(149, 6);
      // 
      // toolStripSeparator7
      // 
      this.toolStripSeparator7.Name = "toolStripSeparator7";
      this.toolStripSeparator7.Size = new System.Drawing.Size(149, 6);
      // 
      // toolStripSeparator8
      // 
      this.toolStripSeparator8.Name = "toolStripSeparator8";
      this.toolStripSeparator8.Size = new System.Drawing.Size(118, 6);
      // 
      // toolStripSeparator10
      // 
      this.toolStripSeparator10.Name = "toolStripSeparator10";
      this.toolStripSeparator10.Size = new System.Drawing.Size(149, 6);
      // 
      // toolStripSeparator11
      // 
      this.toolStripSeparator11.Name = "toolStripSeparator11";
      this.toolStripSeparator11.Size = new System.Drawing.Size(103, 6);
      // 
      // toolStripSeparator12
      // 
      this.toolStripSeparator12.Name = "toolStripSeparator12";
      this.toolStripSeparator12.Size = new System.Drawing.Size(149, 6);
      // 
      // toolStripSeparator13
      // 
      this.toolStripSeparator13.Name = "toolStripSeparator13";
      this.toolStripSeparator13.Size = new System.Drawing.Size(149, 6);
      // 
      // toolStripSeparator14
      // 
      this.toolStripSeparator14.Name = "toolStripSeparator14";
      this.toolStripSeparator14.Size = new System.Drawing.Size(116, 6);
      // 
      // tspBtnCreate
      // 
      this.tspBtnCreate.AutoSize = false;
      this.tspBtnCreate.AutoToolTip = false;
      this.tspBtnCreate.BackColor = System.Drawing.SystemColors.ScrollBar;
      this.tspBtnCreate.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
      this.tspBtnCreate.Image = ((System.Drawing.Image)(resources.GetObject("tspBtnCreate.Image")));
      this.tspBtnCreate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.tspBtnCreate.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.tspBtnCreate.Name = "tspBtnCreate";
      this.tspBtnCreate.RightToLeft = System.Windows.Forms.RightToLeft.No;
      this.tspBtnCreate.Size = new System.Drawing.Size(100, 20);
      this.tspBtnCreate.Text = "Create Message";
      this.tspBtnCreate.Click += new System.EventHandler(this.tsBtnUpload_Click);
      // 
      // tspBtnClose
      // 
      this.tspBtnClose.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right;
      this.tspBtnClose.AutoSize = false;
      this.tspBtnClose.AutoToolTip = false;
      this.tspBtnClose.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
      this.tspBtnClose.Image = ((System.Drawing.Image)(resources.GetObject("tspBtnClose.Image")));
      this.tspBtnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.tspBtnClose.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.tspBtnClose.Name = "tspBtnClose";
      this.tspBtnClose.Size = new System.Drawing.Size(100, 20);
      this.tspBtnClose.Text = "Close";
      this.tspBtnClose.Click += new System.EventHandler(this.tspBtnClose_Click);
      // 
      // tspBtnSndCommand
      // 
      this.tspBtnSndCommand.AutoSize = false;
      this.tspBtnSndCommand.AutoToolTip = false;
      this.tspBtnSndCommand.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
      this.tspBtnSndCommand.Image = global::httpClient.Properties.Resources.command_Icon;
      this.tspBtnSndCommand.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.tspBtnSndCommand.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.tspBtnSndCommand.Name = "tspBtnSndCommand";
      this.tspBtnSndCommand.Size = new System.Drawing.Size(100, 20);
      this.tspBtnSndCommand.Text = "Send Command";
      this.tspBtnSndCommand.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
      this.tspBtnSndCommand.Click += new System.EventHandler(this.tspBtnSndCommand_Click);
      // 
      // tspBtnDelete
      // 
      this.tspBtnDelete.AutoSize = false;
      this.tspBtnDelete.AutoToolTip = false;
      this.tspBtnDelete.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
      this.tspBtnDelete.Image = ((System.Drawing.Image)(resources.GetObject("tspBtnDelete.Image")));
      this.tspBtnDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.tspBtnDelete.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.tspBtnDelete.Name = "tspBtnDelete";
      this.tspBtnDelete.Size = new System.Drawing.Size(100, 20);
      this.tspBtnDelete.Text = "Delete";
      this.tspBtnDelete.Click += new System.EventHandler(this.tspBtnDelete_Click);
      // 
      // tspBtnSetting
      // 
      this.tspBtnSetting.AutoSize = false;
      this.tspBtnSetting.Image = ((System.Drawing.Image)(resources.GetObject("tspBtnSetting.Image")));
      this.tspBtnSetting.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.tspBtnSetting.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.tspBtnSetting.Name = "tspBtnSetting";
      this.tspBtnSetting.Size = new System.Drawing.Size(100, 20);
      this.tspBtnSetting.Text = "Setting";
      this.tspBtnSetting.Click += new System.EventHandler(this.tspBtnSetting_Click);
      // 
      // tspBtnAbout
      // 
      this.tspBtnAbout.AutoSize = false;
      this.tspBtnAbout.AutoToolTip = false;
      this.tspBtnAbout.BackColor = System.Drawing.SystemColors.ScrollBar;
      this.tspBtnAbout.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
      this.tspBtnAbout.Image = ((System.Drawing.Image)(resources.GetObject("tspBtnAbout.Image")));
      this.tspBtnAbout.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
      this.tspBtnAbout.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.tspBtnAbout.Name = "tspBtnAbout";
      this.tspBtnAbout.Size = new System.Drawing.Size(100, 20);
      this.tspBtnAbout.Text = "About";
      this.tspBtnAbout.Click += new System.EventHandler(this.tspBtnAbout_Click);
      // 
      // deleteAllTsmInboxMsg
      // 
      this.deleteAllTsmInboxMsg.Image = ((System.Drawing.Image)(resources.GetObject("deleteAllTsmInboxMsg.Image")));
      this.deleteAllTsmInboxMsg.Name = "deleteAllTsmInboxMsg";
      this.deleteAllTsmInboxMsg.Size = new System.Drawing.Size(119, 22);
      this.deleteAllTsmInboxMsg.Text = "Delete All";
      this.deleteAllTsmInboxMsg.Click += new System.EventHandler(this.deleteAllTsmInboxMsg_Click);
      // 
      // cancelTsmInboxMsg
      // 
      this.cancelTsmInboxMsg.Image = ((System.Drawing.Image)(resources.GetObject("cancelTsmInboxMsg.Image")));
      this.cancelTsmInboxMsg.Name = "cancelTsmInboxMsg";
      this.cancelTsmInboxMsg.Size = new System.Drawing.Size(119, 22);
      this.cancelTsmInboxMsg.Text = "Cancel";
      this.cancelTsmInboxMsg.Click += new System.EventHandler(this.cancelTsmInboxMsg_Click);
      // 
      // uploadTsmUpDown
      // 
      this.uploadTsmUpDown.Image = ((System.Drawing.Image)(resources.GetObject("uploadTsmUpDown.Image")));
      this.uploadTsmUpDown.Name = "uploadTsmUpDown";
      this.uploadTsmUpDown.Size = new System.Drawing.Size(152, 22);
      this.uploadTsmUpDown.Text = "Create Message";
      this.uploadTsmUpDown.Click += new System.EventHandler(this.uploadTsmUpDown_Click);
      // 
      // downloadTsmUpDown
      // 
      this.downloadTsmUpDown.Image = ((System.Drawing.Image)(resources.GetObject("downloadTsmUpDown.Image")));
      this.downloadTsmUpDown.Name = "downloadTsmUpDown";
      this.downloadTsmUpDown.Size = new System.Drawing.Size(152, 22);
      this.downloadTsmUpDown.Text = "Download";
      this.downloadTsmUpDown.Click += new System.EventHandler(this.downloadTsmUpDown_Click);
      // 
      // cancelTsmUpDown
      // 
      this.cancelTsmUpDown.Image = ((System.Drawing.Image)(resources.GetObject("cancelTsmUpDown.Image")));
      this.cancelTsmUpDown.Name = "cancelTsmUpDown";
      this.cancelTsmUpDown.Size = new System.Drawing.Size(152, 22);
      this.cancelTsmUpDown.Text = "Cancel";
      this.cancelTsmUpDown.Click += new System.EventHandler(this.cancelTsmUpDown_Click);
      // 
      // deleteTsmTitleMsg
      // 
      this.deleteTsmTitleMsg.Image = ((System.Drawing.Image)(resources.GetObject("deleteTsmTitleMsg.Image")));
      this.deleteTsmTitleMsg.Name = "deleteTsmTitleMsg";
      this.deleteTsmTitleMsg.Size = new System.Drawing.Size(106, 22);
      this.deleteTsmTitleMsg.Text = "Delete";
      this.deleteTsmTitleMsg.Click += new System.EventHandler(this.deleteTsmTitleMsg_Click);
      // 
      // cancelTsmTitleMsg
      // 
      this.cancelTsmTitleMsg.Image = ((System.Drawing.Image)(resources.GetObject("cancelTsmTitleMsg.Image")));
      this.cancelTsmTitleMsg.Name = "cancelTsmTitleMsg";
      this.cancelTsmTitleMsg.Size = new System.Drawing.Size(106, 22);
      this.cancelTsmTitleMsg.Text = "Cancel";
      this.cancelTsmTitleMsg.Click += new System.EventHandler(this.cancelTsmTitleMsg_Click);
      // 
      // uploadTsmUpload
      // 
      this.uploadTsmUpload.Image = ((System.Drawing.Image)(resources.GetObject("uploadTsmUpload.Image")));
      this.uploadTsmUpload.Name = "uploadTsmUpload";
      this.uploadTsmUpload.Size = new System.Drawing.Size(152, 22);
      this.uploadTsmUpload.Text = "Create Message";
      this.uploadTsmUpload.Click += new System.EventHandler(this.uploadTsmUpload_Click);
      // 
      // cancelTsmUpload
      // 
      this.cancelTsmUpload.Image = ((System.Drawing.Image)(resources.GetObject("cancelTsmUpload.Image")));
      this.cancelTsmUpload.Name = "cancelTsmUpload";
      this.cancelTsmUpload.Size = new System.Drawing.Size(152, 22);
      this.cancelTsmUpload.Text = "Cancel";
      this.cancelTsmUpload.Click += new System.EventHandler(this.cancelTsmUpload_Click);
      // 
      // downloadTsmDownload
      // 
      this.downloadTsmDownload.Image = ((System.Drawing.Image)(resources.GetObject("downloadTsmDownload.Image")));
      this.downloadTsmDownload.Name = "downloadTsmDownload";
      this.downloadTsmDownload.Size = new System.Drawing.Size(121, 22);
      this.downloadTsmDownload.Text = "Download";
      this.downloadTsmDownload.Click += new System.EventHandler(this.downloadTsmDownload_Click);
      // 
      // cancelTsmDownload
      // 
      this.cancelTsmDownload.Image = ((System.Drawing.Image)(resources.GetObject("cancelTsmDownload.Image")));
      this.cancelTsmDownload.Name = "cancelTsmDownload";
      this.cancelTsmDownload.Size = new System.Drawing.Size(121, 22);
      this.cancelTsmDownload.Text = "Cancel";
      this.cancelTsmDownload.Click += new System.EventHandler(this.cancelTsmDownload_Click);
      // 
      // uploadTsmOutboxMsg
      // 
      this.uploadTsmOutboxMsg.Image = ((System.Drawing.Image)(resources.GetObject("uploadTsmOutboxMsg.Image")));
      this.uploadTsmOutboxMsg.Name = "uploadTsmOutboxMsg";
      this.uploadTsmOutboxMsg.Size = new System.Drawing.Size(152, 22);
      this.uploadTsmOutboxMsg.Text = "Create Message";
      this.uploadTsmOutboxMsg.Click += new System.EventHandler(this.uploadTsmOutboxMsg_Click);
      // 
      // deleteAllTsmOutboxMsg
      // 
      this.deleteAllTsmOutboxMsg.Image = ((System.Drawing.Image)(resources.GetObject("deleteAllTsmOutboxMsg.Image")));
      this.deleteAllTsmOutboxMsg.Name = "deleteAllTsmOutboxMsg";
      this.deleteAllTsmOutboxMsg.Size = new System.Drawing.Size(152, 22);
      this.deleteAllTsmOutboxMsg.Text = "Delete All";
      this.deleteAllTsmOutboxMsg.Click += new System.EventHandler(this.deleteAllTsmOutboxMsg_Click);
      // 
      // cancelTsmOutboxMsg
      // 
      this.cancelTsmOutboxMsg.Image = ((System.Drawing.Image)(resources.GetObject("cancelTsmOutboxMsg.Image")));
      this.cancelTsmOutboxMsg.Name = "cancelTsmOutboxMsg";
      this.cancelTsmOutboxMsg.Size = new System.Drawing.Size(152, 22);
      this.cancelTsmOutboxMsg.Text = "Cancel";
      this.cancelTsmOutboxMsg.Click += new System.EventHandler(this.cancelTsmOutboxMsg_Click);
      // 
      // frmClient
      // 
      this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
      this.BackColor = System.Drawing.SystemColors.Control;
      this.ClientSize = new System.Drawing.Size(491, 501);
      this.Controls.Add(this.panel1);
      this.Controls.Add(this.toolStrip2);
      this.Controls.Add(this.toolStrip1);
      this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
      this.MaximizeBox = false;
      this.MinimizeBox = false;
      this.Name = "frmClient";
      this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
      this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
      this.Text = "Client";
      this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmClient_FormClosing);
      this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmClient_FormClosed);
      this.Load += new System.EventHandler(this.clientFrm_Load);
      this.toolStrip1.ResumeLayout(false);
      this.toolStrip1.PerformLayout();
      this.toolStrip2.ResumeLayout(false);
      this.toolStrip2.PerformLayout();
      this.panel1.ResumeLayout(false);
      this.groupBox1.ResumeLayout(false);
      this.groupBox2.ResumeLayout(false);
      this.groupBox2.PerformLayout();
      this.ctmInboxMsg.ResumeLayout(false);
      this.ctmUpDown.ResumeLayout(false);
      this.ctmMsgTitle.ResumeLayout(false);
      this.ctmUp.ResumeLayout(false);
      this.ctmDown.ResumeLayout(false);
      this.ctmOutboxMsg.ResumeLayout(false);
      this.ResumeLayout(false);
      this.PerformLayout();

  }

  #endregion

  private System.Windows.Forms.ToolStrip toolStrip1;
  private System.Windows.Forms.ToolStripButton tspBtnCreate;
  private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
  private System.Windows.Forms.ToolStrip toolStrip2;
  private System.Windows.Forms.ToolStripProgressBar tsmProgress;
  private System.Windows.Forms.ToolStripLabel tsmLabelStatus;
  private System.Windows.Forms.ToolStripButton tspBtnClose;
  private System.Windows.Forms.ToolStripSeparator toolStripSeparator3;
  private System.Windows.Forms.Panel panel1;
  private System.Windows.Forms.ToolStripButton tspBtnDelete;
  private System.Windows.Forms.ToolStripSeparator toolStripSeparator5;
  private System.Windows.Forms.ToolStripSeparator toolStripSeparator6;
  private System.Windows.Forms.Timer tmrProcess;
  private System.Windows.Forms.ToolStripButton tspBtnAbout;
  private System.Windows.Forms.ToolStripLabel tspLabelMenu;
  private System.Windows.Forms.ToolStripButton tspBtnSetting;
  private System.Windows.Forms.ToolStripSeparator toolStripSeparator9;
  private System.Windows.Forms.Label label2;
  private System.Windows.Forms.Label label1;
  private System.Windows.Forms.TextBox txtdevName;
  private System.Windows.Forms.TextBox txtSerial;
  private System.Windows.Forms.TreeView trvDevInfo;
  private System.Windows.Forms.GroupBox groupBox1;
  private System.Windows.Forms.GroupBox groupBox2;
  private System.Windows.Forms.Button btnRefresh;
  private System.Windows.Forms.ContextMenuStrip ctmInboxMsg;
  private System.Windows.Forms.ToolStripMenuItem deleteAllTsmInboxMsg;
  private System.Windows.Forms.ToolStripMenuItem cancelTsmInboxMsg;
  private System.Windows.Forms.ContextMenuStrip ctmUpDown;
  private System.Windows.Forms.ToolStripMenuItem uploadTsmUpDown;
  private System.Windows.Forms.ToolStripMenuItem downloadTsmUpDown;
  private System.Windows.Forms.ToolStripMenuItem cancelTsmUpDown;
  private System.Windows.Forms.ContextMenuStrip ctmMsgTitle;
  private System.Windows.Forms.ToolStripMenuItem deleteTsmTitleMsg;
  private System.Windows.Forms.ToolStripMenuItem cancelTsmTitleMsg;
  private System.Windows.Forms.ImageList imgList;
  private System.Windows.Forms.ContextMenuStrip ctmUp;
  private System.Windows.Forms.ToolStripMenuItem uploadTsmUpload;
  private System.Windows.Forms.ToolStripMenuItem cancelTsmUpload;
  private System.Windows.Forms.ContextMenuStrip ctmDown;
  private System.Windows.Forms.ToolStripMenuItem downloadTsmDownload;
  private System.Windows.Forms.ToolStripMenuItem cancelTsmDownload;
  private System.Windows.Forms.ContextMenuStrip ctmOutboxMsg;
  private System.Windows.Forms.ToolStripMenuItem deleteAllTsmOutboxMsg;
  private System.Windows.Forms.ToolStripMenuItem cancelTsmOutboxMsg;
  private System.Windows.Forms.ToolStripMenuItem uploadTsmOutboxMsg;
  private System.Windows.Forms.ToolStripButton tspBtnSndCommand;
  private System.Windows.Forms.ToolStripSeparator toolStripSeparator2;
  private System.Windows.Forms.ToolStripMenuItem sendCmdTsmUpload;
  private System.Windows.Forms.ToolStripSeparator toolStripSeparator4;
  private System.Windows.Forms.ToolStripSeparator toolStripSeparator7;
  private System.Windows.Forms.ToolStripSeparator toolStripSeparator10;
  private System.Windows.Forms.ToolStripSeparator toolStripSeparator8;
  private System.Windows.Forms.ToolStripSeparator toolStripSeparator11;
  private System.Windows.Forms.ToolStripSeparator toolStripSeparator12;
  private System.Windows.Forms.ToolStripSeparator toolStripSeparator13;
  private System.Windows.Forms.ToolStripSeparator toolStripSeparator14;
 }
}
