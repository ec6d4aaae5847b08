using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using System.IO;


/// <summary>
/// A struct, but HotKey is an array, so every copy of a SetData shares the same key array. Writing
/// an element through one copy changes all of them.
/// </summary>
struct SetData
{
    public KeyMap[] HotKey;
    public float Fov;
    public byte Tp;
    public float Depth;
    public float Y;
    public float Z;

    public SetData (KeyMap[] _HotKeys, float _Fov, byte _Tp, float _Depth, float _Y, float _Z)
    {
        HotKey = _HotKeys;
        Fov = _Fov;
        Tp = _Tp;
        Depth = _Depth;
        Y = _Y;
        Z = _Z;
    }
}
namespace SkysTheLimitCS
{	
    public class Main : Form
    {
        #region Initializations
        
        #region Var Decs
        Gender ShadowSpartan = Gender.Alien;    //Recognition
        int ticks = 1;
        #region Halo Hex Values
        long Versions = 2535937670184960L;   //You Can Add More Versions Here if You're Up to It
        long JcapLololol = 2254445513605120L;   //Backwards Compatibility
        #endregion
        int Important = 13;                 //For Returning to Home
        #region Error Getter
        string[] ErrMsg = new string[10];
        int Num_Errors;
        #endregion
        #region DLL Info
        string DLL = "STL.dll";
        string FailLoad = "Failed to Find 'STL.dll'.";
        #endregion
        #region Halo String Directory
        string Dir = "Strings.txt";
        bool Stopped = false;
        #endregion
        #region Process Vars
        IntPtr HaloCE,HaloDev;
        IntPtr tmp;
        uint proc;
        uint old;
        #endregion
        #region Codecave
        byte[] CodeCaveHook = { 0xB9, 0x1A, 0x00, 0x00, 0x00, 0xF3, 0xA5, 0x0F, 0xB6, 0x05, 0xFC, 0x03, 0x40, 0x00, 0x83, 0xF8, 0x01, 0x74, 0x29, //Codecave - Patch
                                  0x68, 0x3E, 0x04, 0x40, 0x00, 0xFF, 0x15, 0xA4, 0xF0, 0x5D, 0x00, 0xC6, 0x05, 0xFC, 0x03, 0x40, 0x00, 0x01, //Load and Code
                                  0x83, 0xF8, 0x00, 0x75, 0x12, 0xA1, 0xD8, 0x07, 0x62, 0x00, 0x68, 0x50, 0x04, 0x40, 0x00, 0xE8, 0x47, 0x98, //Inject and Code
                                  0x09, 0x00, 0x83, 0xC4, 0x04, 0xC3 }; //Free Memory
        #endregion
        #region Toggle Patch
        /// <summary>
        /// Patch and UnPatch must stay the same length, 7 bytes, because Patch overwrites exactly
        /// the bytes UnPatch describes at 0x4486CF.
        /// </summary>
        byte[] Patch = { 0xFF, 0x15, 0xF8, 0x03, 0x40, 0x00, 0x90 };
        /// <summary>
        /// 4490959 is 0x4486CF, the address HookInitialize reads and writes.
        /// </summary>
        byte[] UnPatch = { 0xB9, 0x1A, 0x00, 0x00, 0x00, 0xF3, 0xA5 };      //4490959
        #endregion
        #region Other
        byte[] Clear = new byte[4];
        byte[] True = { 0x01 };
        byte[] False = { 0x00 };
        #endregion
        #region Settings
        /// <summary>
        /// Defaults that stay in effect when the settings file is missing. Key order is fixed: 0
        /// and 1 are field-of-view reset and edit, 2 to 4 are third-person reset, edit and toggle,
        /// and 5 is SJack.
        /// </summary>
        SetData _Setting = new SetData( new KeyMap[] { KeyMap.F10, KeyMap.F5, KeyMap.F11, KeyMap.F8, KeyMap.F7, KeyMap.F6 }, //Hotkeys
                                        70f, 0, .5f, .1f, .065f );  //Fov, Tp, Hands
        #endregion
        #endregion

        #region Imports
        [DllImport("USER32.DLL")]
        public static extern IntPtr FindWindow(string lpClassName,string lpWindowName);
        [DllImport("kernel32.dll")]
        public static extern IntPtr OpenProcess(uint dwDesiredAccess, int bInheritHandle, uint dwProcessId);
        [DllImport("user32.dll", SetLastError = true)]
        static extern uint GetWindowThreadProcessId(IntPtr hWnd, out uint lpdwProcessId);
        [DllImport("kernel32.dll")]
        static extern bool WriteProcessMemory(
            IntPtr hProcess,
            IntPtr lpBaseAddress,
            byte[] lpBuffer,
            UIntPtr nSize,
            out IntPtr lpNumberOfBytesWritten);
        [DllImport("kernel32.dll", SetLastError = true)]
        static extern bool ReadProcessMemory
            (IntPtr hProcess, IntPtr lpBaseAddress,
            [Out] byte[] lpBuffer, int dwSize, out IntPtr lpNumberOfBytesRead);
        [DllImport("kernel32.dll")]
        public static extern Int32 CloseHandle(IntPtr hObject);
        [DllImport("User32.dll")]
        public static extern short GetAsyncKeyState(int keyCode);
        [DllImport("kernel32.dll")]
        public static extern bool VirtualProtectEx(IntPtr hProcess, IntPtr lpAddress, UIntPtr dwSize, uint flNewProtect, out uint lpflOldProtect);
        #endregion

        #region Form Desgined Code
        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent() {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Main));
            this.searchHalo = new System.Windows.Forms.Timer(this.components);
            this.statusStrip1 = new System.Windows.Forms.StatusStrip();
            this.labelstatus = new System.Windows.Forms.ToolStripStatusLabel();
            this.LabelErr = new System.Windows.Forms.Label();
            this.toolError = new System.Windows.Forms.ToolTip(this.components);
            this.labelBSOD = new System.Windows.Forms.Label();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.list_Set = new System.Windows.Forms.ListBox();
            this.but_set = new System.Windows.Forms.Button();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.checkBox1 = new System.Windows.Forms.CheckBox();
            this.groupBox3 = new System.Windows.Forms.GroupBox();
            this.label4 = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.devmodeWork = new System.ComponentModel.BackgroundWorker();
            this.statusStrip1.SuspendLayout();
            this.groupBox1.SuspendLayout();
            this.groupBox2.SuspendLayout();
            this.groupBox3.SuspendLayout();
            this.SuspendLayout();
            // 
            // searchHalo
            // 
            this.searchHalo.Enabled = true;
            this.searchHalo.Interval = 1500;
            this.searchHalo.Tick += new System.EventHandler(this.searchHalo_Tick);
            // 
            // statusStrip1
            // 
            this.statusStrip1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left) 
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.statusStrip1.AutoSize = false;
            this.statusStrip1.Dock = System.Windows.Forms.DockStyle.None;
            this.statusStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.labelstatus});
            this.statusStrip1.Location = new System.Drawing.Point(0, 184);
            this.statusStrip1.Name = "statusStrip1";
            this.statusStrip1.Size = new System.Drawing.Size(295, 22);
            this.statusStrip1.SizingGrip = false;
            this.statusStrip1.TabIndex = 1;
            this.statusStrip1.Text = "statusStrip1";
            // 
            // labelstatus
            // 
            this.labelstatus.BackColor = System.Drawing.SystemColors.Control;
            this.labelstatus.Name = "labelstatus";
            this.labelstatus.Size = new System.Drawing.Size(59, 17);
            this.labelstatus.Text = "Searching";
            this.labelstatus.Click += new System.EventHandler(this.labelstatus_Click);
            // 
            // LabelErr
            // 
            this.LabelErr.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.LabelErr.AutoSize = true;
            this.LabelErr.BackColor = System.Drawing.SystemColors.Control;
            this.LabelErr.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.LabelErr.Location = new System.Drawing.Point(247, 187);
            this.LabelErr.Name = "LabelErr";
            this.LabelErr.Size = new System.Drawing.Size(35, 15);
            this.LabelErr.TabIndex = 6;
            this.LabelErr.Text = "Error!";
            this.toolError.SetToolTip(this.LabelErr, "Click me to detain more information \r\nregarding errors during use.");
            this.LabelErr.Visible = false;
            this.LabelErr.Click += new System.EventHandler(this.ErrMsg_Click);
            // 
            // toolError
            // 
            this.toolError.IsBalloon = true;
            this.toolError.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Warning;
            this.toolError.ToolTipTitle = "An Error Has Occured";
            // 
            // labelBSOD
            // 
            this.labelBSOD.AutoSize = true;
            this.labelBSOD.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.labelBSOD.ForeColor = System.Drawing.SystemColors.Window;
            this.labelBSOD.Location = new System.Drawing.Point(6, 52);
            this.labelBSOD.Name = "labelBSOD";
            this.labelBSOD.Size = new System.Drawing.Size(273, 78);
            this.labelBSOD.TabIndex = 7;
            this.labelBSOD.Text = "This program has just recovered from a serious error.\r\n\r\nPlease check that you are" +
                " running halo ce 1.09 and that\r\nthe dll is within the halo ce directory.\r\n\r\n" +
                "********* Gathering Exception Data";
            this.labelBSOD.Visible = false;
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.list_Set);
            this.groupBox1.Location = new System.Drawing.Point(12, 12);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(135, 168);
            this.groupBox1.TabIndex = 8;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Hotkeys";
            // 
            // list_Set
            // 
            this.list_Set.FormattingEnabled = true;
            this.list_Set.Items.AddRange(new object[] {
            "Field of View - 70",
            "  Reset\tF10",
            "  Edit\tF5",
            "Third Person - False",
            "  Reset\tF11",
            "  Edit\tF8",
            "  Toggle\tF7",
            "Misc",
            "   SJack\tF6"});
            this.list_Set.Location = new System.Drawing.Point(6, 14);
            this.list_Set.Name = "list_Set";
            this.list_Set.SelectionMode = System.Windows.Forms.SelectionMode.None;
            this.list_Set.Size = new System.Drawing.Size(124, 147);
            this.list_Set.TabIndex = 8;
            // 
            // but_set
            // 
            this.but_set.Location = new System.Drawing.Point(153, 157);
            this.but_set.Name = "but_set";
            this.but_set.Size = new System.Drawing.Size(126, 23);
            this.but_set.TabIndex = 7;
            this.but_set.Text = "Settings";
            this.but_set.UseVisualStyleBackColor = true;
            this.but_set.Click += new System.EventHandler(this.but_set_Click);
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.checkBox1);
            this.groupBox2.Location = new System.Drawing.Point(153, 12);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(126, 43);
            this.groupBox2.TabIndex = 9;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "Misc";
            // 
            // checkBox1
            // 
            this.checkBox1.AutoSize = true;
            this.checkBox1.Location = new System.Drawing.Point(6, 19);
            this.checkBox1.Name = "checkBox1";
            this.checkBox1.Size = new System.Drawing.Size(72, 17);
            this.checkBox1.TabIndex = 0;
            this.checkBox1.Text = "Devmode";
            this.checkBox1.UseVisualStyleBackColor = true;
            this.checkBox1.Click += new System.EventHandler(this.checkBox1_CheckedChanged);
            // 
            // groupBox3
            // 
            this.groupBox3.Controls.Add(this.label4);
            this.groupBox3.Controls.Add(this.label3);
            this.groupBox3.Location = new System.Drawing.Point(153, 61);
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.Size = new System.Drawing.Size(126, 94);
            this.groupBox3.TabIndex = 10;
            this.groupBox3.TabStop = false;
            this.groupBox3.Text = "Credits";
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label4.ForeColor = System.Drawing.SystemColors.AppWorkspace;
            this.label4.Location = new System.Drawing.Point(91, 68);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(29, 13);
            this.label4.TabIndex = 1;
            this.label4.Text = "Help";
            this.label4.Click += new System.EventHandler(this.label4_Click);
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(6, 16);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(98, 65);
            this.label3.TabIndex = 0;
            this.label3.Text = "Created by \r\nTeam Alpha and Team Beta\r\n\r\nFor use with\r\nHalo CE 1.09";
            // 
            // devmodeWork
            // 
            this.devmodeWork.DoWork += new System.ComponentModel.DoWorkEventHandler(this.devmodeWork_DoWork);
            this.devmodeWork.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.devmodeWork_RunWorkerCompleted);
            // 
            // Main
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.SystemColors.Control;
            this.ClientSize = new System.Drawing.Size(284, 205);
            this.Controls.Add(this.groupBox3);
            this.Controls.Add(this.but_set);
            this.Controls.Add(this.groupBox2);
            this.Controls.Add(this.groupBox1);
            this.Controls.Add(this.labelBSOD);
            this.Controls.Add(this.LabelErr);
            this.Controls.Add(this.statusStrip1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.Name = "Main";
            this.Text = "Sky\'s The Limit";
            this.Load += new System.EventHandler(this.Main_Load);
            this.statusStrip1.ResumeLayout(false);
            this.statusStrip1.PerformLayout();
            this.groupBox1.ResumeLayout(false);
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            this.groupBox3.ResumeLayout(false);
            this.groupBox3.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.Timer searchHalo;
        private StatusStrip statusStrip1;
        private ToolStripStatusLabel labelstatus;
        private Label LabelErr;
        private ToolTip toolError;
        private Label labelBSOD;
        private GroupBox groupBox1;
        private GroupBox groupBox2;
        private CheckBox checkBox1;
        private GroupBox groupBox3;
        private Label label3;
        private Label label4;
        private BackgroundWorker devmodeWork;
        private Button but_set;
        private ListBox list_Set;
        #endregion

        /// <summary>
        /// The Constructor
        /// <para>Specifically the Default Constructor</para>
        /// <para>Without Any Parameters</para>
        /// </summary>
        public Main()
        {
            InitializeComponent();

            #region Load settings malarky

            try
            {
                // path.ini is resolved against the working directory. If it is missing, Dir keeps
                // "Strings.txt" and the error is recorded.
                StreamReader path = new StreamReader("path.ini");
                Dir = path.ReadLine();
                path.Close();
            }
            catch (Exception ex)
            {
                AddError("OnSysLoad:", ex.Message);
            }

            // Runs after the path is read so that settings come from the remembered file.
            // UpdateList then shows whatever was loaded.
            LoadSettings();
            UpdateList();

            #endregion
        }

        /// <summary>
        /// Global Function
        /// <para>AddError(string Event, string Msg)</para>
        /// <para>-Event: refers to the function that fails</para>
        /// <para>-Msg: refers to the value of exception.Message</para>
        /// </summary>
        /// <param name="Event">The Event Where the Failure Occurs</param>
        /// <param name="Msg">The Friendly Version of the Error</param>
        private void AddError(string Event, string Msg)
        {
            // At most five messages are held, in indexes 0 to 4. When a sixth arrives, the held
            // ones are shown and cleared, and the new message is not stored.
            if (Num_Errors < 5) //If there have been fewer than 5 recorded errors
            {
                ErrMsg[Num_Errors] = Event + Environment.NewLine + Environment.NewLine + Msg;
                Num_Errors++;
                LabelErr.Visible = true;
            }
            else //For Low Volume Error Handling - PROPOGATES
                ErrMsg_Click(new object(), new EventArgs());
        }

        /// <summary>
        /// Global Function
        /// <para>UpdateList()</para>
        /// <para>Refreshes the List of Hot Keys</para>
        /// </summary>
        private void UpdateList()
        {
            // Indexes follow the designer's item order, and item 7, the "Misc" header, is never
            // rewritten. Tp values other than 0 and 1 leave item 3 as it was.
            list_Set.Items[0] = "Field of View - " + _Setting.Fov;
            list_Set.Items[1] = "   Reset\t" + _Setting.HotKey[0];
            list_Set.Items[2] = "   Edit\t" + _Setting.HotKey[1];

            switch (_Setting.Tp)
            {
                case 0:
                    list_Set.Items[3] = "Third Person - False";
                    break;
                case 1:
                    list_Set.Items[3] = "Third Person - True";
                    break;
            }

            list_Set.Items[4] = "   Reset\t" + _Setting.HotKey[2];
            list_Set.Items[5] = "   Edit\t" + _Setting.HotKey[3];
            list_Set.Items[6] = "   Toggle\t" + _Setting.HotKey[4];
            list_Set.Items[8] = "   SJack\t" + _Setting.HotKey[5];
        }

        /// <summary>
        /// Global Function
        /// <para>SaveSettings()</para>
        /// <para>Saves to File the Hot Key Data of Struct _Setting</para>
        /// </summary>
        private void SaveSettings()
        {
            try
            {
                StreamWriter data = new StreamWriter(Dir);
                // Both here and in LoadSettings, numbers go through the current culture's
                // formatting.
                for (int i = 0; i < _Setting.HotKey.Length; i++)
                {
                    data.WriteLine((int)_Setting.HotKey[i]);
                }
                data.WriteLine(_Setting.Fov);
                data.WriteLine(_Setting.Tp);
                data.WriteLine(_Setting.Depth);
                data.WriteLine(_Setting.Y);
                data.WriteLine(_Setting.Z);
                data.Close();
            }
            catch (Exception ex)
            {
                AddError("OnSave:", ex.Message);
            }
        }

        /// <summary>
        /// Global Function
        /// <para>LoadSettings()</para>
        /// <para>Loads to Struct _Setting the Hot Key Data of File</para>
        /// </summary>
        private void LoadSettings()
        {
            try
            {
                StreamReader data = new StreamReader(Dir);
                // Must read in the same order SaveSettings writes: HotKey.Length integer lines,
                // then Fov, Tp, Depth, Y and Z. Values parsed before a failing line stay in
                // _Setting, and a missing line makes Parse throw into the catch.
                for (int i = 0; i < _Setting.HotKey.Length; i++)
                {
                    _Setting.HotKey[i] = (KeyMap)(int)long.Parse(data.ReadLine());
                }
                _Setting.Fov = float.Parse(data.ReadLine());
                _Setting.Tp = byte.Parse(data.ReadLine());
                _Setting.Depth = float.Parse(data.ReadLine());
                _Setting.Y = float.Parse(data.ReadLine());
                _Setting.Z = float.Parse(data.ReadLine());
                data.Close();
            }
            catch (Exception ex)
            {
                AddError("OnLoad:", ex.Message);
            }
        }

        #region Halo Hooking Process
        /// <summary>
        /// OnClick Function
        /// <para>searchHalo_Tick(object, EventArgs)</para>
        /// <para>Runs when the Look for Halo</para>
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void searchHalo_Tick(object sender, EventArgs e)
        {
            try
            {
                // ticks cycles 0 to 3, and case 3 sets -1 so the increment below brings it back to
                // 0. It starts at 1, so the first tick shows "Searching."; any value outside 0 to
                // 3 is reset to 0 and then becomes 1.
                switch (ticks) //Hardcore
                {
                    case 0:
                        labelstatus.Text = "Searching";
                        break;
                    case 1:
                        labelstatus.Text = "Searching.";
                        break;
                    case 2:
                        labelstatus.Text = "Searching..";
                        break;
                    case 3:
                        labelstatus.Text = "Searching...";
                        ticks = -1;
                        break;
                    default: //Boring - But Would Happen
                        labelstatus.Text = "Only an Idiot Could Get This Message...";
                        ticks = 0;
                        break;
                }
                ticks++;

                HaloCE = IntPtr.Zero;
                if (FindWindow("Halo", "Halo") != IntPtr.Zero)	//If a Halo Process was Found
                {
                    // Resets the dots so that a restarted search begins at "Searching".
                    ticks = 0;
                    GetWindowThreadProcessId(FindWindow("Halo", "Halo"), out proc);   //Get Halo's PROCESSID
                    HaloCE = OpenProcess(2035711, 1, proc);    //Open Halo
                    // The timer is stopped before HookInitialize because its message boxes pump
                    // messages, and a tick arriving during one would start a second hook attempt.
                    // It stays off afterwards, and only the status label click turns it back on.
                    searchHalo.Enabled = false;
                    switch (HookInitialize())
                    {
                        case PatchResult.Success:
                            labelstatus.Text = "Success.";
                            break;
                        case PatchResult.Error:
                            labelstatus.Text = "Failed.";
                            break;
                        case PatchResult.Cancelled:
                            labelstatus.Text = "Idle.";
                            break;
                        case PatchResult.TooSlow:
                            labelstatus.Text = "Halo Already Patched.";
                            break;
                        case PatchResult.Jcap:
                            string t = ":{" + (char)34 + "?>}}{{$#()()@@@*!&*#@&&$#&:>_>_>_>_>______>>____#_#_@__!>>>:_@__>_>_@@";
                            Text = t;
                            groupBox1.Visible = false;
                            groupBox2.Visible = false;
                            groupBox3.Visible = false;
                            but_set.Visible = false;
                            BackColor = Color.Blue;
                            labelBSOD.Visible = true;
                            AddError("OnEffort:", "FailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFailFail");
                            labelstatus.Text = "Catastrophic Failure.";
                            break;
                        default: //Never Happens - Never Say Never
                            labelstatus.Text = "Wut?";
                            break;
                    }
                    // Closed after every attempt whatever the result, since HookInitialize handles
                    // its own exceptions.
                    CloseHandle(HaloCE);
                }
            }
            catch (Exception ex)
            {
                AddError("OnSearch:", ex.Message);
            }
        }

        /// <summary>
        /// OnClick Function
        /// <para>labelstatus_Click(object, EventArgs</para>
        /// <para>When Users Want to Rerun the Scanner</para>
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void labelstatus_Click(object sender, EventArgs e)
        {
            // Dispatch is on the displayed text, so the strings set in searchHalo_Tick must match
            // these cases exactly. From "Catastrophic Failure." and "Halo Already Patched." a
            // click never restarts the timer.
            switch (labelstatus.Text)
            {
                case "Catastrophic Failure.": //Propogation of Scanner Failure
                    MessageBox.Show("Errrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrrr");
                    break;
                case "Halo Already Patched.": //When Users Want to Reload a Previous Injection
                    try
                    {
                        if (FindWindow("Halo", "Halo") != IntPtr.Zero)
                        {
                            GetWindowThreadProcessId(FindWindow("Halo", "Halo"), out proc);   //Get Halo's PROCESSID
                            HaloCE = OpenProcess(2035711, 1, proc);    //Open Halo
                            // The byte at 0x4003FC is the one HookInitialize leaves untouched.
                            // Writing 0 there is the only step of the reload, and it runs on a
                            // fresh handle because the one used for hooking was already closed.
                            WriteProcessMemory(HaloCE, (IntPtr)0x4003FC, False, (UIntPtr)1, out tmp);
                            CloseHandle(HaloCE);
                            labelstatus.Text = "Reloaded.";
                        }
                        else
                        {
                            labelstatus.Text = "Failed.";
                        }
                    }
                    catch (Exception ex)
                    {
                        AddError("OnReload:", ex.Message);
                    }
                    break;
                default: //Commom Pausing and Enabling.
                    if (searchHalo.Enabled)
                    {
                        searchHalo.Enabled = false;
                        labelstatus.Text = "Idle.";
                    }
                    else
                    {
                        searchHalo.Enabled = true;
                        labelstatus.Text = "Searching";
                    }
                    break;
            }
        }
        #endregion       
        
        /// <summary>
        /// Called When the Main Form is Loaded
        /// <para>That is Called at Program Execution</para>
        /// </summary>
        private void Main_Load(object sender, EventArgs e)
        {}

        /// <summary>
        /// Called When User Closes Program
        /// </summary>
        private void Main_Closing(object sender, CancelEventArgs e)
        {}

        /// <summary>
        /// Global Function
        /// <para>HookInitialize()</para>
        /// <para>Handles the Injection Into Halo</para>
        /// </summary>
        /// <returns>Exit Code for Injection</returns>
        private PatchResult HookInitialize()
        {
            long Compat;    //Backwards Compatibility Type Shit

            byte[] Verify = new byte[8];
            try
            {
                #region HALO WOT?
                VirtualProtectEx(HaloCE, (IntPtr)0x81D5A0, (UIntPtr)8, 0x04, out old);
                ReadProcessMemory(HaloCE, (IntPtr)0x81D5A0, Verify, 8, out tmp);
                Compat = BitConverter.ToInt64(Verify, 0);

                #region Old Version Check
                // The 8 bytes at 0x81D5A0 are read as a little-endian long. Versions goes straight
                // through, JcapLololol stops with Jcap, and any other value asks the user, where
                // No gives Cancelled.
                if (Compat != Versions)
                {
                    if (Compat == JcapLololol)
                    {
                        MessageBox.Show(":{" + (char)34 + "?>}}{{$#()()@@@*!&*#@&&$#&:>_>_>_>_>______>>____#_#_@__!>>>:_@__>_>_@@");
                        MessageBox.Show("A Fatal Error has Occured with this Program."
                                         + "\n\n" +
                                         "Upgrade to 1.09 LAZY.", "Err", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return PatchResult.Jcap;
                    }
                    else if (MessageBox.Show("An Unsupported Version of Halo has been Found." + "\n" +
                                              "Do You Want to Recognize this Version?" + "\n" + "\n" +
                                             "Note: Unsupported Versions May Throw Exceptions.", "Caution", MessageBoxButtons.YesNo,
                                              MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) == DialogResult.No)
                    {
                        return PatchResult.Cancelled;
                    }
                }
                #endregion

                VirtualProtectEx(HaloCE, (IntPtr)0x4486CF, (UIntPtr)8, 0x04, out old);
                ReadProcessMemory(HaloCE, (IntPtr)0x4486CF, Verify, 4, out tmp);

                // Only the first 4 of the 7 UnPatch bytes are compared. Any other bytes at
                // 0x4486CF count as already patched.
                if (BitConverter.ToInt32(UnPatch, 0) != BitConverter.ToInt32(Verify, 0))                  // The unpatch Data ISN'T at the address                 
                {
                    return PatchResult.TooSlow;
                }
                #endregion

                // Unlocks 0x4003F8 through the end of the cave: the 8 bytes up to 0x400400, then
                // the 61 cave bytes, which end at 0x40043C. The cave must stay within 62 bytes or
                // it runs into the DLL name at 0x40043E.
                VirtualProtectEx(HaloCE, (IntPtr)0x4003F8, (UIntPtr)(CodeCaveHook.Length + 8), 0x04, out old);
                // GetBytes on a long gives 8 little-endian bytes, and only the first 4 are
                // written: 00 04 40 00, the address 0x400400. The bytes from 0x4003FC to 0x4003FF
                // are left alone here.
                WriteProcessMemory(HaloCE, (IntPtr)0x4003F8, BitConverter.GetBytes(0x400400L), (UIntPtr)4, out tmp);
                WriteProcessMemory(HaloCE, (IntPtr)0x400400, CodeCaveHook, (UIntPtr)CodeCaveHook.Length, out tmp);

                VirtualProtectEx(HaloCE, (IntPtr)0x40043E, (UIntPtr)DLL.Length, 0x04, out old);
                // Only the characters are written, 7 bytes for "STL.dll". The name has 18 bytes of
                // room (0x40043E to 0x40044F) before it overlaps FailLoad at 0x400450.
                WriteProcessMemory(HaloCE, (IntPtr)0x40043E, Encoding.ASCII.GetBytes(DLL), (UIntPtr)DLL.Length, out tmp);

                VirtualProtectEx(HaloCE, (IntPtr)0x400450, (UIntPtr)FailLoad.Length, 0x04, out old);
                WriteProcessMemory(HaloCE, (IntPtr)0x400450, Encoding.ASCII.GetBytes(FailLoad), (UIntPtr)FailLoad.Length, out tmp);

                // Patch goes in after the cave and strings it sits beside. Once the bytes here no
                // longer match UnPatch, every later scan returns TooSlow, so this write is what
                // marks the game as patched.
                WriteProcessMemory(HaloCE, (IntPtr)0x4486CF, Patch, (UIntPtr)Patch.Length, out tmp);

                return PatchResult.Success;
            }
            catch (Exception ex)
            {
                AddError("OnHook:", ex.Message);
                return PatchResult.Error;
            }
        }

        /// <summary>
        /// Global Function
        /// <para>ErrMsg_Click (object, EventArgs)</para>
        /// <para>Handles When Users Ask for Error Messages</para>
        /// <para>Displays Concatenated Errors</para>
        /// </summary>
        private void ErrMsg_Click(object sender, EventArgs e)
        {
            // Appends the others onto index 0 before showing, then clears everything and hides the
            // label.
            for (int i = 1; i < Num_Errors; i++)
            {
                ErrMsg[0] += Environment.NewLine + Environment.NewLine + ErrMsg[i];
            }
            MessageBox.Show(ErrMsg[0], "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error);
            ErrMsg = new string[10];
            Num_Errors = 0;
            LabelErr.Visible = false;
        }

        #region Devmode Process
        /// <summary>
        /// OnClick Function
        /// <para>label4_Click(object, EventArgs)</para>
        /// <para>Handles When Users Ask for Help</para>
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void label4_Click(object sender, EventArgs e)
        {
            Help popUp = new Help();
            popUp.ShowDialog();
        }

        /// <summary>
        /// Wired to Click rather than CheckedChanged, so setting Checked from code, here or in
        /// RunWorkerCompleted, never re-enters this handler.
        /// </summary>
        private void checkBox1_CheckedChanged(object sender, EventArgs e)
        {
            #region Definions
            const bool TRUE = true;
            #endregion

            switch (checkBox1.Checked)
            {
                case false:
                    // The worker sees this within one 500 ms sleep. Checking again before then
                    // makes RunWorkerAsync throw while busy, and the catch records it.
                    Stopped = true;
                    break;
                case TRUE:
                    #region Try...Catch
                    try
                    {
                        Stopped = false;
                        if (FindWindow("Halo", "Halo") != IntPtr.Zero)
                        {
                            GetWindowThreadProcessId(FindWindow("Halo", "Halo"), out proc);   //Get Halo's PROCESSID
                            // Kept apart from HaloCE so the scan's CloseHandle cannot close the
                            // handle the worker is still using.
                            HaloDev = OpenProcess(2035711, 1, proc);    //Open Halo
                            WriteProcessMemory(HaloDev, (IntPtr)0x651F71, True, (UIntPtr)1, out tmp);
                            devmodeWork.RunWorkerAsync();
                        }
                        else
                            checkBox1.Checked = false;
                    }
                    catch (Exception ex)
                    {
                        AddError("OnHook [DevMode]:", ex.Message);
                    }
                    #endregion
                    break;
            }
        }

        private void devmodeWork_DoWork(object sender, DoWorkEventArgs e)
        {
            byte[] cam_Read = new byte[1];

            // Ends when the window disappears or Stopped is set, and then RunWorkerCompleted runs.
            while (FindWindow("Halo", "Halo") != IntPtr.Zero && !Stopped)
            {
                ReadProcessMemory(HaloDev, (IntPtr)0x651F70, cam_Read, 1, out tmp); //See if we're in map or not

                // Values other than 0 and 1 change nothing for that pass.
                switch (cam_Read[0])
                {
                    #region Sator Obamorot
                    case 0x01:
                        ReadProcessMemory(HaloDev, (IntPtr)0x6BD17E, cam_Read, 1, out tmp); //See if We're Paused
                        if (cam_Read[0] == 0x00)                                                //Not Paused
                        {
                            WriteProcessMemory(HaloDev, (IntPtr)0x6BD17E, True, (UIntPtr)1, out tmp);   //Pause
                        }
                        break;
                    #endregion
                    #region Sator Obamorot x2
                    case 0x00:
                        ReadProcessMemory(HaloDev, (IntPtr)0x6BD17E, cam_Read, 1, out tmp); //See if We're Paused
                        if (cam_Read[0] == 0x01)                                                //Paused
                        {
                            WriteProcessMemory(HaloDev, (IntPtr)0x6BD17E, False, (UIntPtr)1, out tmp); //Unpause
                        }
                        break;
                    #endregion
                }
                Thread.Sleep(500);
            }
        }

        private void devmodeWork_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            // Runs on the UI thread, so the checkbox can be touched here. The pause byte is
            // cleared so the game is not left paused.
            checkBox1.Checked = false;
            WriteProcessMemory(HaloDev, (IntPtr)0x6BD17E, False, (UIntPtr)1, out tmp);
            CloseHandle(HaloDev);
        }
        #endregion
        #region Settings Process
        /// <summary>
        /// OnClick Function
        /// <para>but_set_Click(object, EventArgs</para>
        /// <para>Handles the Setting's GUI</para>
        /// </summary>
        private void but_set_Click(object sender, EventArgs e)
        {
            Settings _Settings = new Settings();
            _Settings.DefineData = _Setting;
            _Settings.GetDir = Dir;

            if (_Settings.ShowDialog() == DialogResult.OK)
            {
                _Setting = _Settings.DefineData;
                Dir = _Settings.GetDir;
                try
                {
                    // path.ini is written before SaveSettings so the next start reads from the
                    // newly chosen file. A cancelled dialog saves nothing.
                    StreamWriter path = new StreamWriter("path.ini");
                    path.WriteLine(Dir);
                    path.Close();
                }
                catch (Exception ex)
                {
                    AddError("OnSave:", ex.Message);
                }
                SaveSettings();
                UpdateList();
            }
        }
        #endregion
    }
}
