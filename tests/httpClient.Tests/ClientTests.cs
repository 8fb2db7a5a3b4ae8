/*
 * Runs the jobs of frmClient end to end by invoking its private event handlers through reflection,
 * while a timer answers every modal window those handlers open. Open builds a Client from the
 * configured Host, Path and Port and runs it. Refresh, Select and Call then fire the same handlers
 * a user's clicks would. mDialogs holds one answer per dialog, in the order the dialogs appear,
 * and mBoxes records what each message box said. xUnit builds a fresh instance per test, so
 * Dispose closes the client, deletes this instance's temp folder and puts back the SavePath that
 * DownloadTo rewrites.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using httpClient;
using Xunit;

/// <summary>
/// The jobs of frmClient, opened as CL29/CL32 open it (Client, Tag = the opener,
/// Run(clearInstanceNumber)), against the stand-in at the Host/Port/Path of httpClientConfig.xml.
/// A timer answers the modal windows: message boxes are noted and confirmed, a job's own dialog
/// gets the answer queued for it.
/// </summary>
public class ClientTests : IDisposable
{
    /// <summary>
    /// Read once when the class loads, so it keeps the settings from before any test ran; Dispose
    /// restores SavePath from it.
    /// </summary>
    static readonly InitialCfg Cfg = ReadCfg();
    /// <summary>
    /// Passed as Client.Tag; Open disables it, and the close test expects the client to enable it
    /// again.
    /// </summary>
    readonly Form mOpener = new Form();
    /// <summary>
    /// Entries are "caption|text" for message boxes, or "unexpected &lt;title&gt;" for a dialog
    /// that had no queued answer.
    /// </summary>
    readonly List<string> mBoxes = new List<string>();
    /// <summary>
    /// Consumed first in, first out, so a test must enqueue an answer before the Call that opens
    /// its dialog.
    /// </summary>
    readonly Queue<Action<Form>> mDialogs = new Queue<Action<Form>>();
    /// <summary>
    /// Unique per instance, so tests never share files; removed in Dispose.
    /// </summary>
    readonly string mRoot = Path.Combine(Path.GetTempPath(), "hc_" + Guid.NewGuid().ToString("N"));
    frmClient mClient;
    /// <summary>
    /// Counts calls of the clearInstanceNumber callback given to Run.
    /// </summary>
    int mCleared;

    static InitialCfg ReadCfg()
    {
        InitialCfg cfg = new InitialCfg();
        cfg.readInitialFile();
        return cfg;
    }

    /// <summary>
    /// Depth first, each parent before its children, so controls nested in panels or group boxes
    /// are reached too.
    /// </summary>
    static IEnumerable<Control> All(Control c)
    {
        foreach (Control x in c.Controls)
        {
            yield return x;
            foreach (Control y in All(x)) yield return y;
        }
    }

    /// <summary>
    /// Searches nested controls; with no match the [0] throws and fails the test.
    /// </summary>
    static T Find<T>(Form f, string name) where T : Control
    {
        return (T)f.Controls.Find(name, true)[0];
    }

    /// <summary>
    /// Needs an exact Text match; First throws if no button has it.
    /// </summary>
    static void Click(Form f, string text)
    {
        All(f).OfType<Button>().First(b => b.Text == text).PerformClick();
    }

    /// <summary>Runs act while a timer answers modal windows (Mono's message box keeps its text in msgbox_text).</summary>
    void Answering(Action act)
    {
        // A Windows Forms timer ticks through the message loop, and a modal dialog runs its own
        // loop, so ticks still arrive while act is blocked inside ShowDialog.
        Timer timer = new Timer { Interval = 100 };
        timer.Tick += (s, e) =>
        {
            // ToList snapshots the list because answering closes forms; the Tag mark keeps a form
            // that has not closed yet from being answered again on the next tick.
            foreach (Form f in Application.OpenForms.Cast<Form>().Where(x => x.Modal && x.Visible && x.Tag == null).ToList())
            {
                f.Tag = "answered";
                // Mono's message box class is matched by name, and its text is read from a private
                // field.
                if (f.GetType().Name == "MessageBoxForm")
                {
                    mBoxes.Add(f.Text + "|" + f.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(f));
                    Click(f, "OK");
                }
                else if (mDialogs.Count > 0) mDialogs.Dequeue()(f);
                else { mBoxes.Add("unexpected " + f.Text); f.Close(); }
            }
        };
        timer.Start();
        // Disposing in finally, even if act throws, stops a leftover tick from answering a later
        // step's windows.
        try { act(); } finally { timer.Dispose(); }
    }

    void Call(string handler, EventArgs e = null)
    {
        // The sender is null and the arguments default to EventArgs.Empty; an exception in the
        // handler comes back wrapped in a TargetInvocationException.
        Answering(() => typeof(frmClient).GetMethod(handler, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(mClient, new object[] { null, e ?? EventArgs.Empty }));
    }

    void Open(string model = "CL32")
    {
        // The model picks the device list, for example "CL32" gives Tank A and Tank B, while
        // "CL29" gives Well 1.
        Client client = new Client(Cfg.Host, Cfg.Path, Cfg.Port, model, "demo", "demo123", false, true, true);
        client.Tag = mOpener;
        mOpener.Enabled = false;
        Answering(() => client.Run(new clearInstanceNumber(() => mCleared++)));
        // The form is looked up after Run returns; Last takes the newest one if an older frmClient
        // is still open.
        mClient = Application.OpenForms.OfType<frmClient>().Last();
    }

    void Refresh(string name, string serial)
    {
        // An empty box leaves that field out of the filter; for example, ("", "CL32_0001") filters
        // by serial alone.
        Find<TextBox>(mClient, "txtdevName").Text = name;
        Find<TextBox>(mClient, "txtSerial").Text = serial;
        Call("btnRefresh_Click");
    }

    /// <summary>The (last) node under the path of text beginnings, clicked as the user clicks it.</summary>
    TreeNode Select(params string[] path)
    {
        TreeNodeCollection nodes = Find<TreeView>(mClient, "trvDevInfo").Nodes;
        TreeNode node = null;
        foreach (string p in path)
        {
            // Matches by text start and takes the last match, so "Tank A" finds "Tank
            // A(CL32_0001)", and among several "UPLOAD LOGFILE: Pending" titles the one listed
            // last wins.
            node = nodes.Cast<TreeNode>().Last(n => n.Text.StartsWith(p));
            nodes = node.Nodes;
        }
        // Only the final node gets the click; the earlier names only lead down the tree.
        Call("trvDevInfo_NodeMouseClick", new TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, 0, 0));
        return node;
    }

    string TempFile(string name, int size)
    {
        // A fresh folder per file stops equal names from colliding and leaves room for the saved
        // copies the tests write next to it.
        string dir = Path.Combine(mRoot, Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(dir);
        byte[] data = new byte[size];
        // Seeding with size makes the content repeatable; size 0 writes an empty file, which
        // DownloadTo uses just to get an empty folder.
        new Random(size).NextBytes(data);
        File.WriteAllBytes(Path.Combine(dir, name), data);
        return Path.Combine(dir, name);
    }

    /// <summary>
    /// Downloads the selected attachment to a new file. The save dialog opens in the SavePath of
    /// httpClientConfig.xml, set here to an empty folder (Mono's file view can deadlock when it is
    /// closed while still drawing thumbnails); the folder saved to becomes the next SavePath.
    /// </summary>
    void DownloadTo(string path)
    {
        // Read again rather than taken from Cfg, since earlier steps may have rewritten the file.
        InitialCfg cfg = ReadCfg();
        cfg.SavePath = Path.GetDirectoryName(TempFile("start", 0));
        cfg.writeInitialFile();
        mDialogs.Enqueue(f =>
        {
            // Takes the plain, editable ComboBox, which here is the save dialog's file name box,
            // and types the full path into it.
            All(f).OfType<ComboBox>().First(c => c.GetType() == typeof(ComboBox) && c.DropDownStyle == ComboBoxStyle.DropDown).Text = path;
            Click(f, "Save");
        });
        Call("downloadTsmDownload_Click");
        Assert.Equal(Path.GetDirectoryName(path), ReadCfg().SavePath);
    }

    /// <summary>A device puts a message with a file to UTIL, through the stand-in's device mode.</summary>
    static void DevicePuts(string serial, string title, string file)
    {
        // Starts the script at ../stubs/webserver.py in put mode; the relative path depends on the
        // working directory.
        Process p = Process.Start(new ProcessStartInfo("python3", string.Format("../stubs/webserver.py --port {0} --path {1} put {2} \"{3}\" {4}", Cfg.Port, Cfg.Path, serial, title, file)) { UseShellExecute = false, RedirectStandardOutput = true });
        // Reading stdout to the end before WaitForExit keeps a full pipe from blocking the child.
        p.StandardOutput.ReadToEnd();
        p.WaitForExit();
        Assert.Equal(0, p.ExitCode);
    }

    public void Dispose()
    {
        // The client is closed first, because closing calls back to the opener before the files
        // and settings are put back.
        if (mClient != null) mClient.Close();
        mOpener.Dispose();
        if (Directory.Exists(mRoot)) Directory.Delete(mRoot, true);
        InitialCfg cfg = ReadCfg();
        cfg.SavePath = Cfg.SavePath;
        cfg.writeInitialFile();
    }

    [Fact]
    public void Load_ListsTheModelsDevices_Close_CallsBackTheOpener()
    {
        Open();
        TreeView tree = Find<TreeView>(mClient, "trvDevInfo");
        // Each device node reads "name(serial)"; under it come DESCRIPTION, INBOX and OUTBOX, at
        // indexes 0, 1 and 2.
        Assert.Equal(new[] { "Tank A(CL32_0001)", "Tank B(CL32_0002)" }, tree.Nodes.Cast<TreeNode>().Select(n => n.Text));
        Assert.Equal(new[] { "DESCRIPTION: Pump station A", "INBOX", "OUTBOX" }, tree.Nodes[0].Nodes.Cast<TreeNode>().Select(n => n.Text));
        Assert.False(mOpener.Enabled);

        Call("tspBtnClose_Click");
        // Closing calls clearInstanceNumber once and enables the opener again.
        Assert.Equal(1, mCleared);
        Assert.True(mOpener.Enabled);
        Assert.Empty(mBoxes);
    }

    [Fact]
    public void Refresh_FiltersByNameOrSerial()
    {
        Open();
        TreeView tree = Find<TreeView>(mClient, "trvDevInfo");
        Refresh("Tank B", "");
        Assert.Equal("Tank B(CL32_0002)", tree.Nodes.Cast<TreeNode>().Single().Text);
        Refresh("", "CL32_0001");
        Assert.Equal("Tank A(CL32_0001)", tree.Nodes.Cast<TreeNode>().Single().Text);
    }

    [Fact]
    public void CreateMessage_PutsTheConfigInTheOutbox_WhichDownloadsBackChecked()
    {
        string cfg = TempFile("site.cfg", 6000);
        Open();
        Refresh("", "CL32_0002");
        Select("Tank B", "OUTBOX");
        mDialogs.Enqueue(f =>
        {
            Find<CheckBox>(f, "chkConfig").Checked = true;
            Find<TextBox>(f, "txtConfig").Text = cfg;
            Click(f, "OK");
        });
        Call("tsBtnUpload_Click");
        // Last is used because the job may have shown other boxes before this one.
        Assert.Equal("Uploading File Information|Uploading file has been completed.", mBoxes.Last());

        // The uploaded config appears in OUTBOX as an "UPGRADE: Pending" title with its attachment
        // beneath it.
        Select("Tank B", "OUTBOX", "UPGRADE: Pending", "ATTACH: site.cfg");
        string saved = Path.Combine(Path.GetDirectoryName(cfg), "saved.cfg");
        DownloadTo(saved);
        Assert.Equal("Downloading File Information.|Download complete.", mBoxes.Last());
        Assert.Equal(File.ReadAllBytes(cfg), File.ReadAllBytes(saved));
    }

    [Fact]
    public void Download_PendingDeviceLog_IsFetchedCheckedAndMarkedSent()
    {
        string log = TempFile("day1.log", 3000);
        DevicePuts("CL32_0001", "UPLOAD LOGFILE", log);
        Open();
        Refresh("", "CL32_0001");
        // Parent is the message title, the node whose "Pending" should be gone after the download.
        TreeNode title = Select("Tank A", "INBOX", "UPLOAD LOGFILE: Pending", "ATTACH: day1.log").Parent;
        string saved = Path.Combine(Path.GetDirectoryName(log), "saved.log");
        DownloadTo(saved);
        Assert.Equal("Downloading File Information.|Download complete.", mBoxes.Last());
        Assert.Equal(File.ReadAllBytes(log), File.ReadAllBytes(saved));
        // Nodes[0].Nodes[1] is the INBOX of Tank A.
        Assert.DoesNotContain(Find<TreeView>(mClient, "trvDevInfo").Nodes[0].Nodes[1].Nodes.Cast<TreeNode>(), n => n.Text.EndsWith("Pending"));

        // A log whose 32-bit checksum has its top bit set (8.5 MB of 0xFF) checks as well.
        string big = Path.Combine(Path.GetDirectoryName(log), "day2.log");
        // The sum is 255 × 8,500,000 = 2,167,500,000, which is more than 2,147,483,647, so bit 31
        // is set.
        File.WriteAllBytes(big, Enumerable.Repeat((byte)0xFF, 8500000).ToArray());
        DevicePuts("CL32_0001", "UPLOAD LOGFILE", big);
        Refresh("", "CL32_0001");
        Select("Tank A", "INBOX", "UPLOAD LOGFILE: Pending", "ATTACH: day2.log");
        DownloadTo(Path.Combine(Path.GetDirectoryName(log), "saved2.log"));
        Assert.Equal("Downloading File Information.|Download complete.", mBoxes.Last());
    }

    [Fact]
    public void SendCommand_EachOfTheEightReachesTheOutbox()
    {
        // These are the eight radio buttons, one for each eCOMMAND other than noCommand;
        // frmSndCommand reads the checked one's Tag.
        string[] choices = { "rbCreateBackup", "rbCreateClear", "rbCreateNothing", "rbEditRemoveTag", "rbUploadCfgFile", "rbUploadLogFile", "rbEditUnremoveTag", "rbSyncTime" };
        Open();
        Refresh("", "CL32_0002");
        foreach (string choice in choices)
        {
            Select("Tank B", "OUTBOX");
            mDialogs.Enqueue(f => { Find<RadioButton>(f, choice).Checked = true; Click(f, "OK"); });
            Call("tspBtnSndCommand_Click");
        }
        // Either reply counts as sending one command, so all eight sends must have answered.
        Assert.Equal(8, mBoxes.Count(b => b.EndsWith("Command has been sent.") || b.EndsWith("There is pending command for this device.")));
        Refresh("", "CL32_0002");
        TreeNode outbox = Find<TreeView>(mClient, "trvDevInfo").Nodes[0].Nodes[2];
        // OUTBOX holds titles, and the COMMAND texts are one level further down.
        string[] sent = outbox.Nodes.Cast<TreeNode>().SelectMany(n => n.Nodes.Cast<TreeNode>()).Select(n => n.Text).ToArray();
        foreach (string cmd in new[] { "CREATE BACKUP", "CREATE CLEAR", "CREATE NOTHING", "EDIT REMOVE", "UPLOAD CONFIG FILE", "UPLOAD LOG FILE", "EDIT UNREMOVE", "SYNC TIME" })
            Assert.Contains("COMMAND: " + cmd, sent);
    }

    [Fact]
    public void Delete_OneMessage_ThenAllOfInbox_ThenAllOfOutbox()
    {
        DevicePuts("CL29_0001", "UPLOAD CONFIG", TempFile("a.cfg", 100));
        DevicePuts("CL29_0001", "UPLOAD CONFIG", TempFile("b.cfg", 200));
        Open("CL29");
        Select("Well 1", "OUTBOX");
        mDialogs.Enqueue(f => { Find<RadioButton>(f, "rbSyncTime").Checked = true; Click(f, "OK"); });
        Call("tspBtnSndCommand_Click");
        TreeNode well = Find<TreeView>(mClient, "trvDevInfo").Nodes[0];
        int inbox = well.Nodes[1].Nodes.Count;
        // Uses at least, not exactly, because messages put to the server by earlier runs may still
        // be listed.
        Assert.True(inbox >= 2 && well.Nodes[2].Nodes.Count >= 1);

        Select("Well 1", "INBOX", "UPLOAD CONFIG");
        Call("tspBtnDelete_Click");
        well = Find<TreeView>(mClient, "trvDevInfo").Nodes[0];
        Assert.Equal(inbox - 1, well.Nodes[1].Nodes.Count);
        Select("Well 1", "INBOX");
        Call("deleteAllTsmInboxMsg_Click");
        Select("Well 1", "OUTBOX");
        Call("deleteAllTsmOutboxMsg_Click");
        well = Find<TreeView>(mClient, "trvDevInfo").Nodes[0];
        Assert.Empty(well.Nodes[1].Nodes);
        Assert.Empty(well.Nodes[2].Nodes);
        // One delete and the two delete-all calls each report completion.
        Assert.Equal(3, mBoxes.Count(b => b == "Information|Deleting message have been completed."));
    }

    [Fact]
    public void SaveSettings_FileWithoutSavePath_StillSavesTheOtherPaths()
    {
        string file = Path.Combine(Path.GetDirectoryName(typeof(InitialCfg).Assembly.Location), "httpClientConfig.xml");
        string kept = File.ReadAllText(file);
        try
        {
            // Drops the SavePath element with the whitespace before it; "." does not cross a
            // newline, so only a one-line element is removed.
            File.WriteAllText(file, Regex.Replace(kept, @"\s*<SavePath>.*</SavePath>", ""));
            InitialCfg cfg = ReadCfg();
            cfg.FirmwarePath = mRoot;
            cfg.writeInitialFile();
            Assert.Equal(mRoot, ReadCfg().FirmwarePath);
        }
        finally { File.WriteAllText(file, kept); }
    }

    [Fact]
    public void Setting_WrongGroupKey_ShowsTheServersVerifyError()
    {
        Open();
        // With a wrong group key, the next refresh gets the server's verify error and lists no
        // devices.
        mDialogs.Enqueue(f => { Find<TextBox>(f, "txtGroupKey").Text = "wrong"; Click(f, "OK"); });
        Call("tspBtnSetting_Click");
        Refresh("", "");
        Assert.Equal("VERIFY ERROR|Group Key doesn't match.", mBoxes.Single());
        Assert.Empty(Find<TreeView>(mClient, "trvDevInfo").Nodes);
    }

    [Fact]
    public void About_ShowsTheProgramName()
    {
        Open();
        Call("tspBtnAbout_Click");
        // The About form is still open after the handler returns, so it is found here and closed
        // by the test.
        Form about = Application.OpenForms.OfType<frmAbout>().Single();
        Assert.Equal("About Remote Config", about.Text);
        about.Close();
    }
}
