/*
 * A Windows Forms wizard that collects a program's path, its arguments, a window state and a name
 * over numbered pages, then adds them as a new entry to an INI-style list file. The nowstep
 * counter decides which panel is raised. NextBtn_Click moves it forward and fills the summary
 * page, and BackBtn_Click moves it back. The text and key handlers keep Next enabled only while
 * the current required field is non-blank. On finish, ReadList reloads the whole list into
 * FileList, the new item is appended, and WriteList rewrites every entry through the kernel32
 * private-profile functions before the application exits.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Microsoft.VisualBasic;

namespace AddWizard
{
    public partial class Addwizard : System.Windows.Forms.Form
    {
        private System.Windows.Forms.ColumnHeader _FileName;
        /// <summary>
        /// Every control below follows this shape: a private field behind an internal virtual
        /// property. The setter is marked Synchronized, so an assignment holds a lock on the form
        /// instance while the field is replaced.
        /// </summary>
        internal virtual System.Windows.Forms.ColumnHeader FileName
        {
            get{
                return _FileName;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _FileName = value;
            }
        }
        private System.Windows.Forms.ListView _FileList;
        internal virtual System.Windows.Forms.ListView FileList
        {
            get{
                return _FileList;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _FileList = value;
            }
        }
        private System.Windows.Forms.OpenFileDialog _FileChoice;
        internal virtual System.Windows.Forms.OpenFileDialog FileChoice
        {
            get{
                return _FileChoice;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _FileChoice = value;
            }
        }
        private System.Windows.Forms.PictureBox _PictureBox4;
        internal virtual System.Windows.Forms.PictureBox PictureBox4
        {
            get{
                return _PictureBox4;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _PictureBox4 = value;
            }
        }
        private System.Windows.Forms.PictureBox _PictureBox3;
        internal virtual System.Windows.Forms.PictureBox PictureBox3
        {
            get{
                return _PictureBox3;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _PictureBox3 = value;
            }
        }
        private System.Windows.Forms.Label _reargs;
        internal virtual System.Windows.Forms.Label reargs
        {
            get{
                return _reargs;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _reargs = value;
            }
        }
        private System.Windows.Forms.Label _refunc;
        internal virtual System.Windows.Forms.Label refunc
        {
            get{
                return _refunc;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _refunc = value;
            }
        }
        private System.Windows.Forms.Label _repath;
        internal virtual System.Windows.Forms.Label repath
        {
            get{
                return _repath;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _repath = value;
            }
        }
        private System.Windows.Forms.Label _Label20;
        internal virtual System.Windows.Forms.Label Label20
        {
            get{
                return _Label20;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _Label20 = value;
            }
        }
        private System.Windows.Forms.ColumnHeader _FileArg;
        internal virtual System.Windows.Forms.ColumnHeader FileArg
        {
            get{
                return _FileArg;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _FileArg = value;
            }
        }
        private System.Windows.Forms.ColumnHeader _FileWin;
        internal virtual System.Windows.Forms.ColumnHeader FileWin
        {
            get{
                return _FileWin;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _FileWin = value;
            }
        }
        private System.Windows.Forms.Label _Label19;
        internal virtual System.Windows.Forms.Label Label19
        {
            get{
                return _Label19;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _Label19 = value;
            }
        }
        private System.Windows.Forms.Panel _welcome;
        internal virtual System.Windows.Forms.Panel welcome 
        {
            get{
                return _welcome;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _welcome = value;
            }
        }
        private System.Windows.Forms.Panel _CtlPanel;
        internal virtual System.Windows.Forms.Panel CtlPanel
        {
            get{
                return _CtlPanel;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _CtlPanel = value;
            }
        }
        private System.Windows.Forms.Button _BackBtn;
        internal virtual System.Windows.Forms.Button BackBtn 
        {
            get{
                return _BackBtn;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                // Replacing the button first detaches BackBtn_Click from the old instance and then
                // attaches it to the new one, so the handler follows whichever button is current
                // and the old instance no longer calls it.
                if ((_BackBtn != null)) {
                    _BackBtn.Click -= new System.EventHandler(BackBtn_Click);
                }
                _BackBtn = value;
                if ((_BackBtn != null)) {
                    _BackBtn.Click += new System.EventHandler(BackBtn_Click);
                }
            }
        }
        private System.Windows.Forms.Label _Label18;
        internal virtual System.Windows.Forms.Label Label18
        {
            get{
                return _Label18;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _Label18 = value;
            }
        }
        private System.Windows.Forms.Button _CancelBtn;
        internal virtual System.Windows.Forms.Button CancelBtn
        {
            get{
                return _CancelBtn;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                if ((_CancelBtn != null)) {
                    _CancelBtn.Click -= new System.EventHandler(CancelBtn_Click);
                }
                _CancelBtn = value;
                if ((_CancelBtn != null)) {
                    _CancelBtn.Click += new System.EventHandler(CancelBtn_Click);
                }
            }
        }
        private System.Windows.Forms.Button _NextBtn;
        internal virtual System.Windows.Forms.Button NextBtn 
        {
            get{
                return _NextBtn;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                if ((_NextBtn != null)) {
                    _NextBtn.Click -= new System.EventHandler(NextBtn_Click);
                }
                _NextBtn = value;
                if ((_NextBtn != null)) {
                    _NextBtn.Click += new System.EventHandler(NextBtn_Click);
                }
            }
        }
        private System.Windows.Forms.PictureBox _PictureBox1;
        internal virtual System.Windows.Forms.PictureBox PictureBox1 
        {
            get{
                return _PictureBox1;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _PictureBox1 = value;
            }
        }
        private System.Windows.Forms.GroupBox _GroupBox1;
        internal virtual System.Windows.Forms.GroupBox GroupBox1
        {
            get{
                return _GroupBox1;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _GroupBox1 = value;
            }
        }
        private System.Windows.Forms.Panel _pstart;
        internal virtual System.Windows.Forms.Panel pstart 
        {
            get{
                return _pstart;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _pstart = value;
            }
        }
        private System.Windows.Forms.Label _Label3;
        internal virtual System.Windows.Forms.Label Label3
        {
            get{
                return _Label3;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _Label3 = value;
            }
        }
        private System.Windows.Forms.Label _Label2;
        internal virtual System.Windows.Forms.Label Label2
        {
            get{
                return _Label2;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _Label2 = value;
            }
        }
        private System.Windows.Forms.Label _Label14;
        internal virtual System.Windows.Forms.Label Label14
        {
            get{
                return _Label14;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _Label14 = value;
            }
        }
        private System.Windows.Forms.Label _Label1;
        internal virtual System.Windows.Forms.Label Label1
        {
            get{
                return _Label1;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _Label1 = value;
            }
        }
        private System.Windows.Forms.Panel _MainP;
        internal virtual System.Windows.Forms.Panel MainP 
        {
            get{
                return _MainP;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _MainP = value;
            }
        }
        private System.Windows.Forms.Panel _Panel1;
        internal virtual System.Windows.Forms.Panel Panel1
        {
            get{
                return _Panel1;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _Panel1 = value;
            }
        }
        private System.Windows.Forms.Label _Label17;
        internal virtual System.Windows.Forms.Label Label17
        {
            get{
                return _Label17;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _Label17 = value;
            }
        }
        private System.Windows.Forms.PictureBox _PictureBox2;
        internal virtual System.Windows.Forms.PictureBox PictureBox2
        {
            get{
                return _PictureBox2;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _PictureBox2 = value;
            }
        }
        private System.Windows.Forms.Label _tips1;
        internal virtual System.Windows.Forms.Label tips1 
        {
            get{
                return _tips1;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _tips1 = value;
            }
        }
        private System.Windows.Forms.Panel _step1;
        internal virtual System.Windows.Forms.Panel step1 
        {
            get{
                return _step1;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _step1 = value;
            }
        }
        private System.Windows.Forms.Label _Label10;
        internal virtual System.Windows.Forms.Label Label10
        {
            get{
                return _Label10;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _Label10 = value;
            }
        }
        private System.Windows.Forms.Label _Label16;
        internal virtual System.Windows.Forms.Label Label16
        {
            get{
                return _Label16;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _Label16 = value;
            }
        }
        /// <summary>
        /// Container released by Dispose; it is disposed only on an explicit dispose and only when
        /// it exists.
        /// </summary>
        private System.ComponentModel.IContainer components;
        //输入的字符串按值传递：Mono 按原字符数读回 VBByRefStr 的 UTF-8 字节，会截断中文并出错；只有返回缓冲区用 VBByRefStr
        [System.Runtime.InteropServices.DllImport("kernel32", EntryPoint = "GetPrivateProfileStringA", ExactSpelling = true, CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
        private static extern int GetPrivateProfileStringA(string lpApplicationName, string lpKeyName, string lpDefault, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)] ref string lpReturnedString, int nSize, string lpFileName);
        /// <summary>
        /// Every argument is taken by ref so callers can pass their reused locals. Only
        /// lpReturnedString goes to the API by ref and is written back. Section, key, default and
        /// file name reach it by value and stay unchanged in the caller, and ReadList ignores the
        /// int that is returned.
        /// </summary>
        private static int GetPrivateProfileString(ref string lpApplicationName, ref string lpKeyName, ref string lpDefault, ref string lpReturnedString, int nSize, ref string lpFileName)
        {
            return GetPrivateProfileStringA(lpApplicationName, lpKeyName, lpDefault, ref lpReturnedString, nSize, lpFileName);
        }
        /// <summary>
        /// Current wizard position: 0 is the start page, 1 to 4 are the input steps on MainP, and 5
        /// is the summary page. On the summary page Next reads 完成 and finishes instead of
        /// advancing.
        /// </summary>
        private int nowstep;
        /// <summary>
        /// Windows Forms needs a single-threaded apartment on the UI thread for dialogs such as
        /// FileChoice. Application.Run shows the wizard and pumps messages until Cancel or Finish
        /// calls Application.Exit.
        /// </summary>
        [STAThread]
        public static void Main()
        {
            System.Windows.Forms.Application.Run(new Addwizard());
        }
        private System.Windows.Forms.Button _browse2;
        internal virtual System.Windows.Forms.Button browse2
        {
            get{
                return _browse2;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                if ((_browse2 != null)) {
                    _browse2.Click -= new System.EventHandler(browse2_Click);
                }
                _browse2 = value;
                if ((_browse2 != null)) {
                    _browse2.Click += new System.EventHandler(browse2_Click);
                }
            }
        }
        private System.Windows.Forms.Label _Label12;
        internal virtual System.Windows.Forms.Label Label12
        {
            get{
                return _Label12;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _Label12 = value;
            }
        }
        private System.Windows.Forms.Label _Label13;
        internal virtual System.Windows.Forms.Label Label13
        {
            get{
                return _Label13;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _Label13 = value;
            }
        }
        private System.Windows.Forms.Panel _pfinish;
        internal virtual System.Windows.Forms.Panel pfinish
        {
            get{
                return _pfinish;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _pfinish = value;
            }
        }
        private System.Windows.Forms.Label _Label4;
        internal virtual System.Windows.Forms.Label Label4
        {
            get{
                return _Label4;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _Label4 = value;
            }
        }
        private System.Windows.Forms.Label _Label5;
        internal virtual System.Windows.Forms.Label Label5
        {
            get{
                return _Label5;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _Label5 = value;
            }
        }
        private System.Windows.Forms.Label _Label6;
        internal virtual System.Windows.Forms.Label Label6
        {
            get{
                return _Label6;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _Label6 = value;
            }
        }
        private System.Windows.Forms.TextBox _NameIt;
        internal virtual System.Windows.Forms.TextBox NameIt
        {
            get{
                return _NameIt;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                // KeyUp and TextChanged are moved together because either can change whether the
                // name is blank, and so whether Next is enabled on step 4.
                if ((_NameIt != null)) {
                    _NameIt.KeyUp -= new System.Windows.Forms.KeyEventHandler(NameIt_KeyUp);
                    _NameIt.TextChanged -= new System.EventHandler(NameIt_TextChanged);
                }
                _NameIt = value;
                if ((_NameIt != null)) {
                    _NameIt.KeyUp += new System.Windows.Forms.KeyEventHandler(NameIt_KeyUp);
                    _NameIt.TextChanged += new System.EventHandler(NameIt_TextChanged);
                }
            }
        }
        private System.Windows.Forms.Label _Label7;
        internal virtual System.Windows.Forms.Label Label7
        {
            get{
                return _Label7;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _Label7 = value;
            }
        }
        private System.Windows.Forms.Panel _step2;
        internal virtual System.Windows.Forms.Panel step2 
        {
            get{
                return _step2;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _step2 = value;
            }
        }
        private System.Windows.Forms.TextBox _path;
        internal virtual System.Windows.Forms.TextBox path
        {
            get{
                return _path;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                // The same swap is done for both of path's events; both feed the rule that Next is
                // enabled on step 1 only while the path is non-blank.
                if ((_path != null)) {
                    _path.TextChanged -= new System.EventHandler(path_TextChanged);
                    _path.KeyUp -= new System.Windows.Forms.KeyEventHandler(path_KeyUp);
                }
                _path = value;
                if ((_path != null)) {
                    _path.TextChanged += new System.EventHandler(path_TextChanged);
                    _path.KeyUp += new System.Windows.Forms.KeyEventHandler(path_KeyUp);
                }
            }
        }
        private System.Windows.Forms.Panel _step3;
        internal virtual System.Windows.Forms.Panel step3 
        {
            get{
                return _step3;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _step3 = value;
            }
        }
        private System.Windows.Forms.Label _Label11;
        internal virtual System.Windows.Forms.Label Label11
        {
            get{
                return _Label11;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _Label11 = value;
            }
        }
        private System.Windows.Forms.Label _Label15;
        internal virtual System.Windows.Forms.Label Label15
        {
            get{
                return _Label15;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _Label15 = value;
            }
        }
        private System.Windows.Forms.Panel _step4;
        internal virtual System.Windows.Forms.Panel step4 
        {
            get{
                return _step4;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _step4 = value;
            }
        }
        private System.Windows.Forms.TextBox _args;
        internal virtual System.Windows.Forms.TextBox args
        {
            get{
                return _args;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _args = value;
            }
        }
        private System.Windows.Forms.RadioButton _c1;
        internal virtual System.Windows.Forms.RadioButton c1
        {
            get{
                return _c1;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _c1 = value;
            }
        }
        private System.Windows.Forms.Label _Label9;
        internal virtual System.Windows.Forms.Label Label9
        {
            get{
                return _Label9;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _Label9 = value;
            }
        }
        private System.Windows.Forms.ColumnHeader _FilePath;
        internal virtual System.Windows.Forms.ColumnHeader FilePath
        {
            get{
                return _FilePath;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _FilePath = value;
            }
        }
        private System.Windows.Forms.Label _Label8;
        internal virtual System.Windows.Forms.Label Label8
        {
            get{
                return _Label8;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _Label8 = value;
            }
        }
        private System.Windows.Forms.Label _tips4;
        internal virtual System.Windows.Forms.Label tips4 
        {
            get{
                return _tips4;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _tips4 = value;
            }
        }
        private System.Windows.Forms.Label _tips3;
        internal virtual System.Windows.Forms.Label tips3 
        {
            get{
                return _tips3;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _tips3 = value;
            }
        }
        private System.Windows.Forms.RadioButton _c2;
        internal virtual System.Windows.Forms.RadioButton c2
        {
            get{
                return _c2;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _c2 = value;
            }
        }
        private System.Windows.Forms.Label _tips2;
        internal virtual System.Windows.Forms.Label tips2 
        {
            get{
                return _tips2;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _tips2 = value;
            }
        }
        private System.Windows.Forms.RadioButton _c4;
        internal virtual System.Windows.Forms.RadioButton c4
        {
            get{
                return _c4;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _c4 = value;
            }
        }
        private System.Windows.Forms.RadioButton _c3;
        internal virtual System.Windows.Forms.RadioButton c3
        {
            get{
                return _c3;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set{
                _c3 = value;
            }
        }
        /// <summary>
        /// Filter index taken from FileChoice after a successful browse; -1 means no file has been
        /// picked through the dialog yet.
        /// </summary>
        private int FileIndex;
        public Addwizard()
        {
            // The wizard starts on the start page with no dialog filter recorded.
            this.nowstep = 0;
            this.FileIndex = -1;
            this.InitializeComponent();
        }
        /// <summary>
        /// Disposes the components container only when disposing is true and the container exists,
        /// then lets Form release the rest.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        /// <summary>
        /// Advances or finishes the wizard, and the button's own caption decides which. Each step
        /// raises its panel and shows its matching tip label. On the two steps with a required
        /// field, Next is set from that field so the user cannot move past a blank path or name.
        /// </summary>
        private void NextBtn_Click(object sender, System.EventArgs e)
        {
            if (String.Compare(this.NextBtn.Text, "完成") != 0) {
                // The counter is raised before the switch, so a click on step 4 reaches 5 and
                // builds the summary. At 5 the caption check above routes clicks to the finish
                // branch, so nowstep never passes 5 from here.
                this.nowstep = (this.nowstep + 1);
                switch (this.nowstep) {
                    // Coming from the start page, MainP has to be raised over the welcome panel
                    // before step1 can show. Back becomes usable from here on.
                    case 1:
                        this.MainP.BringToFront();
                        this.step1.BringToFront();
                        this.BackBtn.Enabled = true;
                        this.tips1.Visible = true;
                        this.tips2.Visible = false;
                        this.tips3.Visible = false;
                        this.tips4.Visible = false;
                        // A path that is empty or only spaces keeps Next disabled. For example, "
                        // " trims to "" and blocks step 2 until a path is typed or browsed.
                        if (String.Compare(this.path.Text.Trim(), "") == 0) {
                            this.NextBtn.Enabled = false;
                        }
                        else {
                            this.NextBtn.Enabled = true;
                        }
                        break;
                    case 2:
                        // Only one tip label is visible at a time; each step hides the other
                        // three.
                        this.tips1.Visible = false;
                        this.tips2.Visible = true;
                        this.tips3.Visible = false;
                        this.tips4.Visible = false;
                        this.step2.BringToFront();
                        // Focus goes to the arguments box. Arguments are optional, so Next is left
                        // enabled.
                        this.args.Focus();
                        break;
                    case 3:
                        this.tips1.Visible = false;
                        this.tips2.Visible = false;
                        this.tips3.Visible = true;
                        this.tips4.Visible = false;
                        // Step 3 holds the window-state radio buttons and has no required field.
                        this.step3.BringToFront();
                        break;
                    case 4:
                        this.tips1.Visible = false;
                        this.tips2.Visible = false;
                        this.tips3.Visible = false;
                        this.tips4.Visible = true;
                        this.step4.BringToFront();
                        // As on step 1, Next follows the trimmed name, which becomes the entry's
                        // list text and its INI section name.
                        this.NameIt.Focus();
                        if (String.Compare(this.NameIt.Text.Trim(), "") == 0) {
                            this.NextBtn.Enabled = false;
                        }
                        else {
                            this.NextBtn.Enabled = true;
                        }
                        break;
                    case 5:
                        // The summary is raised as welcome and then pfinish above MainP.
                        // GroupBox1's caption carries the trimmed name into the finish branch.
                        this.welcome.BringToFront();
                        this.pfinish.BringToFront();
                        this.GroupBox1.Text = this.NameIt.Text.Trim();
                        this.repath.Text = this.path.Text;
                        this.reargs.Text = this.args.Text;
                        // Maps the checked radio button to its label: c1 maximized, c2 minimized,
                        // c3 normal, c4 hidden. The checks run in order, so a later checked button
                        // would win. If none is checked, refunc keeps whatever text it already
                        // had.
                        if (this.c1.Checked) {
                            this.refunc.Text = "最大化";
                        }
                        if (this.c2.Checked) {
                            this.refunc.Text = "最小化";
                        }
                        if (this.c3.Checked) {
                            this.refunc.Text = "正常";
                        }
                        if (this.c4.Checked) {
                            this.refunc.Text = "隐藏";
                        }
                        // Blank or space-only arguments are replaced by the (无) placeholder, and
                        // that placeholder, not an empty string, is what gets saved as Args.
                        if (String.Compare(this.args.Text.Trim(), "") == 0) {
                            this.reargs.Text = "(无)";
                        }
                        // Changing the caption is what switches the next click to the finish
                        // branch; BackBtn_Click restores it when leaving step 5.
                        this.NextBtn.Text = "完成";
                        break;
                    default:
                        break;
                }
            }
            else if (String.Compare(this.GroupBox1.Text.Trim(), "") == 0 | String.Compare(this.repath.Text.Trim(), "") == 0) {
                // Finishing is refused while either the shown name or the shown path trims to
                // empty. Both comparisons are evaluated, and either one being true is enough. The
                // user stays on the summary page.
                System.Windows.Forms.MessageBox.Show("添加向导不能完成，请检查您的各项设置的完整性。", "错误", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning);
            }
            else {
                //列表读不出时不写入，以免列表只剩新的一项
                if (!this.ReadList(true, System.Windows.Forms.Application.StartupPath + "\\UserDate\\FileList.srl")) {
                    // ReadList has already shown its own error box, so nothing more is shown here
                    // and the wizard stays open on the summary page.
                    return;
                }
                // Column order is name, path, arguments, window state. WriteList reads SubItems 1
                // to 3 by position, so this order must match it.
                System.Windows.Forms.ListViewItem item = new System.Windows.Forms.ListViewItem(this.NameIt.Text.Trim());
                item.SubItems.Add(this.repath.Text);
                item.SubItems.Add(this.reargs.Text);
                item.SubItems.Add(this.refunc.Text);
                this.FileList.Items.Add(item);
                // The whole list, old entries plus the new one at the end, is rewritten. A write
                // error is reported by WriteList, but the application still exits afterwards.
                this.WriteList(System.Windows.Forms.Application.StartupPath + "\\UserDate\\FileList.srl");
                System.Windows.Forms.Application.Exit();
            }
        }
        /// <summary>
        /// Runs on each key release in the path box and enables Next only for a non-blank path.
        /// </summary>
        private void path_KeyUp(object sender, System.Windows.Forms.KeyEventArgs e)
        {
            if (String.Compare(this.path.Text.Trim(), "") == 0) {
                this.NextBtn.Enabled = false;
            }
            else {
                this.NextBtn.Enabled = true;
            }
        }
        /// <summary>
        /// Also covers changes made without a key press, such as browse2 setting path.Text from the
        /// file dialog.
        /// </summary>
        private void path_TextChanged(object sender, System.EventArgs e)
        {
            if (String.Compare(this.path.Text.Trim(), "") == 0) {
                this.NextBtn.Enabled = false;
            }
            else {
                this.NextBtn.Enabled = true;
            }
        }
        /// <summary>
        /// The same rule for the name box, applied on every text change.
        /// </summary>
        private void NameIt_TextChanged(object sender, System.EventArgs e)
        {
            if (String.Compare(this.NameIt.Text.Trim(), "") == 0) {
                this.NextBtn.Enabled = false;
            }
            else {
                this.NextBtn.Enabled = true;
            }
        }
        /// <summary>
        /// Repeats the name check on key release.
        /// </summary>
        private void NameIt_KeyUp(object sender, System.Windows.Forms.KeyEventArgs e)
        {
            if (String.Compare(this.NameIt.Text.Trim(), "") == 0) {
                this.NextBtn.Enabled = false;
            }
            else {
                this.NextBtn.Enabled = true;
            }
        }
        /// <summary>
        /// Asks for confirmation. On Yes the application exits without touching the list file; on
        /// No the wizard stays at its current step.
        /// </summary>
        private void CancelBtn_Click(object sender, System.EventArgs e)
        {
            if (System.Windows.Forms.MessageBox.Show("添加新标识向导还没有完成，您确定要退出么？", "询问", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) == System.Windows.Forms.DialogResult.Yes) {
                System.Windows.Forms.Application.Exit();
            }
        }
        /// <summary>
        /// Lets the user pick the program through FileChoice. Only an OK result with a non-empty
        /// file name changes anything.
        /// </summary>
        private void browse2_Click(object sender, System.EventArgs e)
        {
            if (this.FileChoice.ShowDialog() == System.Windows.Forms.DialogResult.OK) {
                string namepath;
                namepath = this.FileChoice.FileName;
                if (namepath.Length != 0) {
                    // FilterIndex is the 1-based position of the filter selected when the dialog
                    // closed.
                    this.FileIndex = this.FileChoice.FilterIndex;
                    try {
                        // Assigning path.Text raises path_TextChanged, which enables Next for the
                        // chosen file.
                        this.path.Text = namepath;
                    }
                    catch (System.Exception) {
                        System.Windows.Forms.MessageBox.Show(string.Format("您选择的文件名称是无效的", namepath), "错误", MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning);
                    }
                }
            }
        }
        /// <summary>
        /// Steps back one page by lowering nowstep and raising that page's panel. The switch
        /// mirrors NextBtn_Click, so each page looks the same whichever way it is reached.
        /// </summary>
        private void BackBtn_Click(object sender, System.EventArgs e)
        {
            this.nowstep = (this.nowstep - 1);
            // Next is re-enabled first because an earlier page can always be left forward again;
            // only steps 1 and 4 recheck their field below.
            this.NextBtn.Enabled = true;
            switch (this.nowstep) {
                case 0:
                    this.welcome.BringToFront();
                    this.pstart.BringToFront();
                    // Back is disabled on the start page, so nowstep cannot be pushed below 0 from
                    // this button.
                    this.BackBtn.Enabled = false;
                    break;
                case 1:
                    this.MainP.BringToFront();
                    this.step1.BringToFront();
                    this.BackBtn.Enabled = true;
                    this.tips1.Visible = true;
                    this.tips2.Visible = false;
                    this.tips3.Visible = false;
                    this.tips4.Visible = false;
                    // Reached from step 2; the path rule is reapplied as on the way forward.
                    if (String.Compare(this.path.Text.Trim(), "") == 0) {
                        this.NextBtn.Enabled = false;
                    }
                    else {
                        this.NextBtn.Enabled = true;
                    }
                    break;
                case 2:
                    this.tips1.Visible = false;
                    this.tips2.Visible = true;
                    this.tips3.Visible = false;
                    this.tips4.Visible = false;
                    this.step2.BringToFront();
                    // Step 2's arguments are optional, so Next stays enabled from the reset above.
                    this.args.Focus();
                    break;
                case 3:
                    this.tips1.Visible = false;
                    this.tips2.Visible = false;
                    this.tips3.Visible = true;
                    this.tips4.Visible = false;
                    this.step3.BringToFront();
                    break;
                case 4:
                    this.tips1.Visible = false;
                    this.tips2.Visible = false;
                    this.tips3.Visible = false;
                    this.tips4.Visible = true;
                    // Reached only from the summary page, which sits above MainP, so MainP has to
                    // come forward again before step4.
                    this.MainP.BringToFront();
                    this.step4.BringToFront();
                    this.NameIt.Focus();
                    if (String.Compare(this.NameIt.Text.Trim(), "") == 0) {
                        this.NextBtn.Enabled = false;
                    }
                    else {
                        this.NextBtn.Enabled = true;
                    }
                    // Restores the normal caption so the next click advances to step 5 again and
                    // rebuilds the summary instead of finishing.
                    this.NextBtn.Text = "下一步(&N) >";
                    break;
            }
        }
        /// <summary>
        /// Loads the list file into FileList and returns true, or shows an error box and returns
        /// false if anything throws. KeyTree/KeyCount holds the last index, and KeyTree/KeyN names
        /// the section of entry N. That section holds Name, Path, Args and WindowState.
        /// </summary>
        private bool ReadList(bool ClearALL, string PathList)
        {
            try {
                if (ClearALL) {
                    // With ClearALL the list view is emptied first, so reading replaces the items
                    // instead of adding to them.
                    this.FileList.Items.Clear();
                }
                string Cmax;
                // Buffer of 100 spaces for the API to fill; its length matches the nSize passed
                // with it.
                Cmax = new string(' ', 100);

                string section = "KeyTree";
                string key = "KeyCount";
                //还没有列表时按空列表（-1）读
                string defaultValue = "-1";
                string file = PathList;
                // Reads the last index into Cmax; a missing file or key yields the default.
                GetPrivateProfileString(ref section, ref key, ref defaultValue, ref Cmax, 100, ref file);
                //取得读取子KEY的列表数目

                int last, counti;
                // Loops from 0 to the stored last index inclusive: "2" reads Key0, Key1 and Key2,
                // while "-1" makes no pass at all. A value that is not a number makes
                // Convert.ToInt32 throw, which lands in the catch.
                for (counti = 0, last = Convert.ToInt32(Cmax.Trim()); counti <= last; counti++) {

                    var item = new System.Windows.Forms.ListViewItem();
                    var Name = new string(' ', 100);
                    // Path and Args get 1024-character buffers and the other fields 100. The API
                    // cuts longer values to fit the nSize given with each call.
                    var Path = new string(' ', 1024);
                    var Args = new string(' ', 1024);
                    var WindowState = new string(' ', 100);
                    var SubKey = new string(' ', 100);
                    section = "KeyTree";
                    key = "Key" + counti;
                    defaultValue = "";
                    file = PathList;
                    // Looks up the section name for entry N. If KeyN is absent, SubKey comes back
                    // empty and the four reads below fall back to empty defaults, giving an item
                    // with blank columns.
                    GetPrivateProfileString(ref section, ref key, ref defaultValue, ref SubKey, 100, ref file);
                    key = "Name";
                    defaultValue = "";
                    file = PathList;
                    // The section name read from KeyN, not KeyN itself, is used for the entry's
                    // own fields.
                    GetPrivateProfileString(ref SubKey, ref key, ref defaultValue, ref Name, 100, ref file);
                    key = "Path";
                    defaultValue = "";
                    file = PathList;
                    GetPrivateProfileString(ref SubKey, ref key, ref defaultValue, ref Path, 1024, ref file);
                    key = "Args";
                    defaultValue = "";
                    file = PathList;
                    GetPrivateProfileString(ref SubKey, ref key, ref defaultValue, ref Args, 1024, ref file);
                    key = "WindowState";
                    defaultValue = "";
                    file = PathList;
                    GetPrivateProfileString(ref SubKey, ref key, ref defaultValue, ref WindowState, 100, ref file);
                    // Trim removes the spaces that pad each buffer. Subitems are added in the
                    // positions WriteList reads: path, arguments, window state.
                    item.Text = Name.Trim();
                    item.SubItems.Add(Path.Trim());
                    item.SubItems.Add(Args.Trim());
                    item.SubItems.Add(WindowState.Trim());
                    this.FileList.Items.Add(item);
                }
                // Reached after every entry is read; an empty list also returns true.
                return true;
            }
            catch (System.Exception) {
                // Items added before the failure stay in FileList, and false tells NextBtn_Click
                // not to write.
                System.Windows.Forms.MessageBox.Show("SmartRun在试图打开应用程序列表时出现了错误，您的列表文件可能已经被损坏。如果您有备份，请使用导入、导出向导恢复您的程序列表。", "错误", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
                return false;
            }
        }
        /// <summary>
        /// Write counterpart of the read import: ANSI strings passed by value. It returns zero when
        /// the write fails.
        /// </summary>
        [System.Runtime.InteropServices.DllImport("kernel32", EntryPoint = "WritePrivateProfileStringA", ExactSpelling = true, CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
        private static extern int WritePrivateProfileStringA(string lpApplicationName, string lpKeyName, string lpString, string lpFileName);
        /// <summary>
        /// Keeps the ref parameter style of the read wrapper; each string still reaches the API by
        /// value and is not changed.
        /// </summary>
        private static int WritePrivateProfileString(ref string lpApplicationName, ref string lpKeyName, ref string lpString, ref string lpFileName)
        {
            //写入失败时返回0，抛出异常交给调用处的出错处理
            if (WritePrivateProfileStringA(lpApplicationName, lpKeyName, lpString, lpFileName) == 0)
                throw new System.IO.IOException(lpFileName);
            // Callers ignore the 1 returned on success and rely on the exception for failure.
            return 1;
        }
        /// <summary>
        /// Writes every FileList item in the layout ReadList reads. Each key is a separate call, so
        /// a failure partway leaves the keys already written in the file and skips the rest. The
        /// catch only reports the error.
        /// </summary>
        private void WriteList(string WriteTo)
        {
            try {
                //设置INI写入KEY
                string section = "KeyTree";
                string key = "KeyCount";
                // Stores the last index, not the count: three items give "2", and an empty list
                // gives "-1", which matches ReadList's default.
                string value = Convert.ToString(this.FileList.Items.Count - 1);
                string file = WriteTo;
                WritePrivateProfileString(ref section, ref key, ref value, ref file);
                //写入子KEY的数量
                int last, counti;
                // Keys are renumbered from 0 in list order on every write, so Key0 is always the
                // first item shown.
                for (counti = 0, last = (this.FileList.Items.Count - 1); counti <= last; counti++) {
                    System.Windows.Forms.ListViewItem entry = this.FileList.Items[counti];
                    // The item text serves as both the KeyN value and the section name for the
                    // entry's fields.
                    string text = entry.Text;

                    section = "KeyTree";
                    key = "Key" + Convert.ToString(counti);
                    value = text;
                    file = WriteTo;
                    // KeyN points at the section named after the item's text.
                    WritePrivateProfileString(ref section, ref key, ref value, ref file);

                    // Items with the same text share one section. The later item's path, arguments
                    // and window state overwrite the earlier ones, and both KeyN entries then read
                    // back with the later values.
                    section = text;
                    key = "Name";
                    value = text;
                    file = WriteTo;
                    WritePrivateProfileString(ref section, ref key, ref value, ref file);

                    section = text;
                    key = "Path";
                    // SubItems 1 to 3 are read by position, so every item needs the three columns
                    // that NextBtn_Click and ReadList add.
                    value = entry.SubItems[1].Text;
                    file = WriteTo;
                    WritePrivateProfileString(ref section, ref key, ref value, ref file);

                    section = text;
                    key = "Args";
                    value = entry.SubItems[2].Text;
                    file = WriteTo;
                    WritePrivateProfileString(ref section, ref key, ref value, ref file);

                    section = text;
                    key = "WindowState";
                    value = entry.SubItems[3].Text;
                    file = WriteTo;
                    WritePrivateProfileString(ref section, ref key, ref value, ref file);
                }

            }
            catch (System.Exception) {
                // Shows the error and returns normally; the caller exits either way.
                System.Windows.Forms.MessageBox.Show("SmartRun在试图写入应用程序列表时出现了错误。请确定您有读写文件的权利，并保证目标磁盘上有足够的剩余空间。", "错误", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
            }
        }
    }
}
