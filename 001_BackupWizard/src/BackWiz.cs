/*
 * Runs a step-by-step Windows Forms wizard that either backs up the program list kept in
 * UserDate\FileList.srl under the application's startup folder to a file the user names, or
 * restores entries from such a file into it. The nowstep counter, moved by the Next and Back
 * handlers, decides which panel is brought to the front, and the path text boxes gate the Next
 * button through their TextChanged and KeyUp handlers. Once the Next caption has become the finish
 * caption, the next click does the work. ReadList fills the FileList view from an INI-style file
 * through the kernel32 profile-string calls, and WriteList saves the view back in the same layout.
 * The application then exits, unless a restore read failed.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace BackupWizard
{
    public partial class BackWiz : System.Windows.Forms.Form
    {
        /// <summary>
        /// Backing fields for the wizard's controls; code reaches them through the properties
        /// below, whose setters also attach the event handlers the wizard uses.
        /// </summary>
        private Panel _step2a;
        private Label _Label5;
        private Label _tips1;
        private Label _Label8;
        private Label _Label7;
        private TextBox _patha;
        private Label _Label6;
        private Label _Label9;
        private Label _Label10;
        private Label _Label12;
        private Panel _MainP;
        private PictureBox _PictureBox4;
        private Label _Label4;
        private Label _Label13;
        private PictureBox _PictureBox3;
        private RadioButton _c2;
        private RadioButton _c1;
        private Panel _step1;
        private PictureBox _PictureBox2;
        private Panel _Panel3;
        private Button _browse1;
        private Button _BackBtn;
        private Button _CancelBtn;
        private Button _NextBtn;
        private Label _Label1;
        private Label _Label2;
        private Label _Label3;
        private PictureBox _PictureBox1;
        private Panel _CmdPanel;
        private Panel _welcome;
        private RadioButton _d1;
        private RadioButton _d2;
        private Panel _step3;
        private Label _tips3;
        private Label _Label22;
        private ColumnHeader _FileWin;
        private ColumnHeader _FileArg;
        private Panel _step2b;
        private ColumnHeader _FilePath;
        private ColumnHeader _FileName;
        private ListView _FileList;
        private Label _tips2b;
        private Button _browse2;
        private Label _tips2a;
        private TextBox _pathb;
        private OpenFileDialog _FileChoice;
        private Panel _pstart;
        private SaveFileDialog _SaveList;
        /// <summary>
        /// Label that receives the chosen path, shortened for display, when the summary is built.
        /// </summary>
        private Label _RePath;
        private Label _Label11;
        private Label _Label18;
        private Label _Label17;
        private Panel _pfinish;
        private Label _Label14;
        private Label _Label15;
        private Label _Label16;
        /// <summary>
        /// Label that receives the summary wording; its exact text is later compared to choose
        /// between backup and restore.
        /// </summary>
        private Label _ReArgs;
        /// <summary>
        /// Container for designer-created components; Dispose releases it only when disposing is
        /// true and it has been set.
        /// </summary>
        private IContainer components;
        /// <summary>
        /// FilterIndex of the open dialog at the moment a restore file was last accepted in
        /// browse2_Click; that index is 1-based, so the -1 set by the constructor marks that no
        /// file has been chosen yet.
        /// </summary>
        private int FileIndex;
        /// <summary>
        /// Same as FileIndex, but for the save dialog accepted in browse1_Click; it stays -1 until
        /// the user confirms a non-empty name there.
        /// </summary>
        private int FileIndex1;
        /// <summary>
        /// Wizard position: 0 is the welcome page, 1 the c1/c2 choice, 2 a path page, 3 either
        /// step3 or a summary, and 4 the restore summary. It starts at the int default 0,
        /// NextBtn_Click raises it by one per click and BackBtn_Click lowers it, so both switch
        /// statements must agree on what each number shows.
        /// </summary>
        private int nowstep;

        //输入的字符串按值传递：Mono 按原字符数读回 VBByRefStr 的 UTF-8 字节，会截断中文并出错；只有返回缓冲区用 VBByRefStr
        [System.Runtime.InteropServices.DllImport("kernel32", EntryPoint = "GetPrivateProfileStringA", SetLastError = true,
            CharSet = System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling = true)]
        private static extern int GetPrivateProfileStringA(string lpApplicationName, string lpKeyName, string lpDefault,
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)]
            ref string lpReturnedString, int nSize, string lpFileName);

        /// <summary>
        /// Forwards to the ANSI entry point. Every argument is taken by ref so call sites can pass
        /// locals in the same style, but only lpReturnedString is handed on by reference. ReadList
        /// sizes each return buffer to exactly the nSize it passes with it, 100 or 1024 spaces,
        /// because the API writes into that storage.
        /// </summary>
        private static int GetPrivateProfileString(ref string lpApplicationName, ref string lpKeyName, ref string lpDefault,
            ref string lpReturnedString, int nSize, ref string lpFileName)
        {
            // Returns the API's result unchanged; under the Win32 contract this is the number of
            // characters copied, not counting the terminator. ReadList ignores it and trims its
            // buffers instead.
            return GetPrivateProfileStringA(lpApplicationName, lpKeyName, lpDefault, ref lpReturnedString, nSize, lpFileName);
        }

        /// <summary>
        /// ExactSpelling binds the A entry point by name, so managed strings are converted to the
        /// ANSI code page before the call.
        /// </summary>
        [System.Runtime.InteropServices.DllImport("kernel32", EntryPoint = "WritePrivateProfileStringA", SetLastError = true,
            CharSet = System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling = true)]
        private static extern int WritePrivateProfileStringA(string lpApplicationName, string lpKeyName, string lpString, string lpFileName);

        /// <summary>
        /// Turns the Win32 success flag into an exception, so a run of writes stops at the first
        /// failing key. The IOException carries the target file name, including whatever trailing
        /// characters the caller appended, as its message.
        /// </summary>
        private static int WritePrivateProfileString(ref string lpApplicationName, ref string lpKeyName, ref string lpString, ref string lpFileName)
        {
            //写入失败时返回0，抛出异常交给调用处的出错处理
            if (WritePrivateProfileStringA(lpApplicationName, lpKeyName, lpString, lpFileName) == 0)
                throw new System.IO.IOException(lpFileName);
            // Reached only when the API reported success, so callers never see 0 from this
            // wrapper.
            return 1;
        }

        /// <summary>
        /// Each control below is exposed through a property whose getter returns the backing field
        /// and whose setter swaps it. Controls that raise events the wizard handles have their
        /// handler detached from the old instance and attached to the new one in the same setter.
        /// </summary>
        internal virtual RadioButton d1
        {
            get
            {
                return this._d1;
            }
            // Synchronized makes the setter lock on the form instance for its duration, so two
            // assignments can't interleave; the getter takes no lock.
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._d1 != null)
                {
                }

                this._d1 = value;
                if (this._d1 != null)
                {
                }
            }
        }

        /// <summary>
        /// Restore option paired with d1. When d1 is not checked at finish time, the entries from
        /// the chosen file are appended after the current list instead of replacing it, and this
        /// button's Text appears as the mode in the summary.
        /// </summary>
        internal virtual RadioButton d2
        {
            get
            {
                return this._d2;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._d2 != null)
                {
                }

                this._d2 = value;
                if (this._d2 != null)
                {
                }
            }
        }

        /// <summary>
        /// Page shown at nowstep 3 when c2 is checked, between the restore path page and the
        /// restore summary that reports the d1/d2 choice.
        /// </summary>
        internal virtual Panel step3
        {
            get
            {
                return this._step3;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._step3 != null)
                {
                }

                this._step3 = value;
                if (this._step3 != null)
                {
                }
            }
        }

        /// <summary>
        /// Windows Forms and its common file dialogs need a single-threaded apartment on the UI
        /// thread.
        /// </summary>
        [STAThread]
        public static void Main()
        {
            // Blocks in the message loop until the form closes or Application.Exit is called from
            // the finish or cancel handlers.
            Application.Run(new BackWiz());
        }

        internal virtual Label tips3
        {
            get
            {
                return this._tips3;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._tips3 != null)
                {
                }

                this._tips3 = value;
                if (this._tips3 != null)
                {
                }
            }
        }

        internal virtual Label Label22
        {
            get
            {
                return this._Label22;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._Label22 != null)
                {
                }

                this._Label22 = value;
                if (this._Label22 != null)
                {
                }
            }
        }

        /// <summary>
        /// Container that BackWiz_Load, NextBtn_Click and BackBtn_Click bring forward together with
        /// pstart or pfinish. Bringing it forward covers the step pages, which is why the Back
        /// handler raises MainP again for steps 1 to 3.
        /// </summary>
        internal virtual Panel welcome
        {
            get
            {
                return this._welcome;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._welcome != null)
                {
                }

                this._welcome = value;
                if (this._welcome != null)
                {
                }
            }
        }

        internal virtual Panel CmdPanel
        {
            get
            {
                return this._CmdPanel;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._CmdPanel != null)
                {
                }

                this._CmdPanel = value;
                if (this._CmdPanel != null)
                {
                }
            }
        }

        internal virtual PictureBox PictureBox1
        {
            get
            {
                return this._PictureBox1;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._PictureBox1 != null)
                {
                }

                this._PictureBox1 = value;
                if (this._PictureBox1 != null)
                {
                }
            }
        }

        internal virtual ColumnHeader FileWin
        {
            get
            {
                return this._FileWin;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._FileWin != null)
                {
                }

                this._FileWin = value;
                if (this._FileWin != null)
                {
                }
            }
        }

        internal virtual Label Label3
        {
            get
            {
                return this._Label3;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._Label3 != null)
                {
                }

                this._Label3 = value;
                if (this._Label3 != null)
                {
                }
            }
        }

        internal virtual Label Label2
        {
            get
            {
                return this._Label2;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._Label2 != null)
                {
                }

                this._Label2 = value;
                if (this._Label2 != null)
                {
                }
            }
        }

        internal virtual Label Label1
        {
            get
            {
                return this._Label1;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._Label1 != null)
                {
                }

                this._Label1 = value;
                if (this._Label1 != null)
                {
                }
            }
        }

        internal virtual ColumnHeader FileArg
        {
            get
            {
                return this._FileArg;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._FileArg != null)
                {
                }

                this._FileArg = value;
                if (this._FileArg != null)
                {
                }
            }
        }

        /// <summary>
        /// The one button that both advances the wizard and triggers the finish work; its Text is
        /// compared with the finish caption to tell the two apart.
        /// </summary>
        internal virtual Button NextBtn
        {
            get
            {
                return this._NextBtn;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                // Detaching from the previous button first keeps NextBtn_Click bound to a single
                // button. Replacing the control therefore can't make one click fire the handler
                // twice, or leave the old button still wired.
                if (this._NextBtn != null)
                {
                    this._NextBtn.Click -= this.NextBtn_Click;
                }

                this._NextBtn = value;
                if (this._NextBtn != null)
                {
                    this._NextBtn.Click += this.NextBtn_Click;
                }
            }
        }

        /// <summary>
        /// Click goes to CancelBtn_Click, which ends the application only after a Yes answer.
        /// </summary>
        internal virtual Button CancelBtn
        {
            get
            {
                return this._CancelBtn;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._CancelBtn != null)
                {
                    this._CancelBtn.Click -= this.CancelBtn_Click;
                }

                this._CancelBtn = value;
                if (this._CancelBtn != null)
                {
                    this._CancelBtn.Click += this.CancelBtn_Click;
                }
            }
        }

        /// <summary>
        /// Click goes to BackBtn_Click. NextBtn_Click enables it on leaving the welcome page, and
        /// BackBtn_Click disables it again on returning to step 0.
        /// </summary>
        internal virtual Button BackBtn
        {
            get
            {
                return this._BackBtn;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._BackBtn != null)
                {
                    this._BackBtn.Click -= this.BackBtn_Click;
                }

                this._BackBtn = value;
                if (this._BackBtn != null)
                {
                    this._BackBtn.Click += this.BackBtn_Click;
                }
            }
        }

        internal virtual Panel Panel3
        {
            get
            {
                return this._Panel3;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._Panel3 != null)
                {
                }

                this._Panel3 = value;
                if (this._Panel3 != null)
                {
                }
            }
        }

        internal virtual ColumnHeader FilePath
        {
            get
            {
                return this._FilePath;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._FilePath != null)
                {
                }

                this._FilePath = value;
                if (this._FilePath != null)
                {
                }
            }
        }

        internal virtual PictureBox PictureBox2
        {
            get
            {
                return this._PictureBox2;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._PictureBox2 != null)
                {
                }

                this._PictureBox2 = value;
                if (this._PictureBox2 != null)
                {
                }
            }
        }

        /// <summary>
        /// Page at nowstep 1, where c1 and c2 decide the route every later step follows.
        /// </summary>
        internal virtual Panel step1
        {
            get
            {
                return this._step1;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._step1 != null)
                {
                }

                this._step1 = value;
                if (this._step1 != null)
                {
                }
            }
        }

        /// <summary>
        /// When checked, selects the backup route: step2a with patha, a summary at nowstep 3, and a
        /// finish that saves the current list to patha. Its state is read again at each click, so
        /// the route follows whatever is checked at that moment.
        /// </summary>
        internal virtual RadioButton c1
        {
            get
            {
                return this._c1;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._c1 != null)
                {
                }

                this._c1 = value;
                if (this._c1 != null)
                {
                }
            }
        }

        internal virtual ColumnHeader FileName
        {
            get
            {
                return this._FileName;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._FileName != null)
                {
                }

                this._FileName = value;
                if (this._FileName != null)
                {
                }
            }
        }

        /// <summary>
        /// When checked, sends the route through step3 at nowstep 3 and the summary at nowstep 4.
        /// When neither c1 nor c2 is checked, the code takes the restore path through step2b but
        /// skips step3, showing a summary at nowstep 3 without a mode line.
        /// </summary>
        internal virtual RadioButton c2
        {
            get
            {
                return this._c2;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._c2 != null)
                {
                }

                this._c2 = value;
                if (this._c2 != null)
                {
                }
            }
        }

        internal virtual PictureBox PictureBox3
        {
            get
            {
                return this._PictureBox3;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._PictureBox3 != null)
                {
                }

                this._PictureBox3 = value;
                if (this._PictureBox3 != null)
                {
                }
            }
        }

        internal virtual Label Label4
        {
            get
            {
                return this._Label4;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._Label4 != null)
                {
                }

                this._Label4 = value;
                if (this._Label4 != null)
                {
                }
            }
        }

        /// <summary>
        /// In-memory list that the finish work passes through. Each item's Text is the entry name,
        /// and SubItems 1, 2 and 3 hold path, arguments and window state. WriteList indexes those
        /// three directly, so every item must carry them, as the items ReadList creates do.
        /// </summary>
        internal virtual ListView FileList
        {
            get
            {
                return this._FileList;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._FileList != null)
                {
                }

                this._FileList = value;
                if (this._FileList != null)
                {
                }
            }
        }

        internal virtual PictureBox PictureBox4
        {
            get
            {
                return this._PictureBox4;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._PictureBox4 != null)
                {
                }

                this._PictureBox4 = value;
                if (this._PictureBox4 != null)
                {
                }
            }
        }

        /// <summary>
        /// Container for the step pages. It is raised before step1, step2a, step2b or step3, so
        /// that the welcome container and its start or finish page drop behind.
        /// </summary>
        internal virtual Panel MainP
        {
            get
            {
                return this._MainP;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._MainP != null)
                {
                }

                this._MainP = value;
                if (this._MainP != null)
                {
                }
            }
        }

        internal virtual Label Label6
        {
            get
            {
                return this._Label6;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._Label6 != null)
                {
                }

                this._Label6 = value;
                if (this._Label6 != null)
                {
                }
            }
        }

        internal virtual Label Label7
        {
            get
            {
                return this._Label7;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._Label7 != null)
                {
                }

                this._Label7 = value;
                if (this._Label7 != null)
                {
                }
            }
        }

        internal virtual Label tips2b
        {
            get
            {
                return this._tips2b;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._tips2b != null)
                {
                }

                this._tips2b = value;
                if (this._tips2b != null)
                {
                }
            }
        }

        internal virtual Label Label8
        {
            get
            {
                return this._Label8;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._Label8 != null)
                {
                }

                this._Label8 = value;
                if (this._Label8 != null)
                {
                }
            }
        }

        internal virtual Label tips1
        {
            get
            {
                return this._tips1;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._tips1 != null)
                {
                }

                this._tips1 = value;
                if (this._tips1 != null)
                {
                }
            }
        }

        /// <summary>
        /// Backup path page, shown at nowstep 2 when c1 is checked; Next stays disabled there while
        /// patha is blank.
        /// </summary>
        internal virtual Panel step2a
        {
            get
            {
                return this._step2a;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._step2a != null)
                {
                }

                this._step2a = value;
                if (this._step2a != null)
                {
                }
            }
        }

        internal virtual Label Label11
        {
            get
            {
                return this._Label11;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._Label11 != null)
                {
                }

                this._Label11 = value;
                if (this._Label11 != null)
                {
                }
            }
        }

        internal virtual Label tips2a
        {
            get
            {
                return this._tips2a;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._tips2a != null)
                {
                }

                this._tips2a = value;
                if (this._tips2a != null)
                {
                }
            }
        }

        internal virtual Label Label5
        {
            get
            {
                return this._Label5;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._Label5 != null)
                {
                }

                this._Label5 = value;
                if (this._Label5 != null)
                {
                }
            }
        }

        /// <summary>
        /// Target file for a backup, typed in or filled by browse1_Click. Both KeyUp and
        /// TextChanged recompute the Next button, so it follows typing as well as programmatic
        /// changes to Text.
        /// </summary>
        internal virtual TextBox patha
        {
            get
            {
                return this._patha;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                // Both handlers move together with the text box, for the same reason as the button
                // setters.
                if (this._patha != null)
                {
                    this._patha.KeyUp -= this.patha_KeyUp;
                    this._patha.TextChanged -= this.patha_TextChanged;
                }

                this._patha = value;
                if (this._patha != null)
                {
                    this._patha.KeyUp += this.patha_KeyUp;
                    this._patha.TextChanged += this.patha_TextChanged;
                }
            }
        }

        internal virtual Label Label9
        {
            get
            {
                return this._Label9;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._Label9 != null)
                {
                }

                this._Label9 = value;
                if (this._Label9 != null)
                {
                }
            }
        }

        /// <summary>
        /// Source file for a restore, typed in or filled by browse2_Click; its handlers keep Next
        /// enabled only while the trimmed text is non-empty.
        /// </summary>
        internal virtual TextBox pathb
        {
            get
            {
                return this._pathb;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._pathb != null)
                {
                    this._pathb.TextChanged -= this.pathb_TextChanged;
                    this._pathb.KeyUp -= this.pathb_KeyUp;
                }

                this._pathb = value;
                if (this._pathb != null)
                {
                    this._pathb.TextChanged += this.pathb_TextChanged;
                    this._pathb.KeyUp += this.pathb_KeyUp;
                }
            }
        }

        internal virtual Label Label10
        {
            get
            {
                return this._Label10;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._Label10 != null)
                {
                }

                this._Label10 = value;
                if (this._Label10 != null)
                {
                }
            }
        }

        internal virtual Label Label12
        {
            get
            {
                return this._Label12;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._Label12 != null)
                {
                }

                this._Label12 = value;
                if (this._Label12 != null)
                {
                }
            }
        }

        internal virtual Label Label13
        {
            get
            {
                return this._Label13;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._Label13 != null)
                {
                }

                this._Label13 = value;
                if (this._Label13 != null)
                {
                }
            }
        }

        internal virtual Button browse1
        {
            get
            {
                return this._browse1;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._browse1 != null)
                {
                    this._browse1.Click -= this.browse1_Click;
                }

                this._browse1 = value;
                if (this._browse1 != null)
                {
                    this._browse1.Click += this.browse1_Click;
                }
            }
        }

        /// <summary>
        /// Open dialog used by browse2_Click to pick the file to restore from.
        /// </summary>
        internal virtual OpenFileDialog FileChoice
        {
            get
            {
                return this._FileChoice;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._FileChoice != null)
                {
                }

                this._FileChoice = value;
                if (this._FileChoice != null)
                {
                }
            }
        }

        /// <summary>
        /// Restore path page, shown at nowstep 2 whenever c1 is not checked; Next stays disabled
        /// there while pathb is blank.
        /// </summary>
        internal virtual Panel step2b
        {
            get
            {
                return this._step2b;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._step2b != null)
                {
                }

                this._step2b = value;
                if (this._step2b != null)
                {
                }
            }
        }

        internal virtual Button browse2
        {
            get
            {
                return this._browse2;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._browse2 != null)
                {
                    this._browse2.Click -= this.browse2_Click;
                }

                this._browse2 = value;
                if (this._browse2 != null)
                {
                    this._browse2.Click += this.browse2_Click;
                }
            }
        }

        /// <summary>
        /// Start page, raised by BackWiz_Load and by Back at step 0.
        /// </summary>
        internal virtual Panel pstart
        {
            get
            {
                return this._pstart;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._pstart != null)
                {
                }

                this._pstart = value;
                if (this._pstart != null)
                {
                }
            }
        }

        /// <summary>
        /// Save dialog used by browse1_Click to pick the backup target; the chosen name goes into
        /// patha.
        /// </summary>
        internal virtual SaveFileDialog SaveList
        {
            get
            {
                return this._SaveList;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._SaveList != null)
                {
                }

                this._SaveList = value;
                if (this._SaveList != null)
                {
                }
            }
        }

        /// <summary>
        /// Summary page raised at the last step of either route, at the moment ReArgs and RePath
        /// are filled.
        /// </summary>
        internal virtual Panel pfinish
        {
            get
            {
                return this._pfinish;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._pfinish != null)
                {
                }

                this._pfinish = value;
                if (this._pfinish != null)
                {
                }
            }
        }

        /// <summary>
        /// Summary text that also acts as the mode flag. The finish branch treats the run as a
        /// backup only when this text equals the backup caption exactly, so the caption set in
        /// NextBtn_Click and that comparison must change together. Restore captions differ from it,
        /// and the ones built at step 4 also get a carriage return and a mode appended.
        /// </summary>
        internal virtual Label ReArgs
        {
            get
            {
                return this._ReArgs;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._ReArgs != null)
                {
                }

                this._ReArgs = value;
                if (this._ReArgs != null)
                {
                }
            }
        }

        internal virtual Label Label16
        {
            get
            {
                return this._Label16;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._Label16 != null)
                {
                }

                this._Label16 = value;
                if (this._Label16 != null)
                {
                }
            }
        }

        /// <summary>
        /// Path shown on the summary, capped at 30 characters. The finish work reads patha or
        /// pathb, not this label, so the cut never changes which file is used; a blank value blocks
        /// the finish.
        /// </summary>
        internal virtual Label RePath
        {
            get
            {
                return this._RePath;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._RePath != null)
                {
                }

                this._RePath = value;
                if (this._RePath != null)
                {
                }
            }
        }

        internal virtual Label Label15
        {
            get
            {
                return this._Label15;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._Label15 != null)
                {
                }

                this._Label15 = value;
                if (this._Label15 != null)
                {
                }
            }
        }

        internal virtual Label Label14
        {
            get
            {
                return this._Label14;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._Label14 != null)
                {
                }

                this._Label14 = value;
                if (this._Label14 != null)
                {
                }
            }
        }

        internal virtual Label Label17
        {
            get
            {
                return this._Label17;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._Label17 != null)
                {
                }

                this._Label17 = value;
                if (this._Label17 != null)
                {
                }
            }
        }

        internal virtual Label Label18
        {
            get
            {
                return this._Label18;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (this._Label18 != null)
                {
                }

                this._Label18 = value;
                if (this._Label18 != null)
                {
                }
            }
        }

        /// <summary>
        /// Hooks Load and presets both filter indexes to -1 before the controls are built. nowstep
        /// keeps its default 0, matching the start page that Load raises.
        /// </summary>
        public BackWiz()
        {
            this.Load += this.BackWiz_Load;
            this.FileIndex = -1;
            this.FileIndex1 = -1;
            this.InitializeComponent();
        }

        /// <summary>
        /// Designer components are released only on an explicit Dispose, not on the finalizer path;
        /// the base Form disposal runs in both cases.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && this.components != null)
            {
                this.components.Dispose();
            }

            base.Dispose(disposing);
        }

        /// <summary>
        /// Lets the user pick the backup target; Cancel leaves patha and FileIndex1 unchanged.
        /// Setting patha.Text raises patha_TextChanged, which enables Next, so nothing else needs
        /// enabling here.
        /// </summary>
        private void browse1_Click(object sender, System.EventArgs e)
        {
            if (this.SaveList.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                string fileName = this.SaveList.FileName;
                // An OK with an empty name is ignored rather than clearing an earlier path.
                if (fileName.Length != 0)
                {
                    this.FileIndex1 = this.SaveList.FilterIndex;
                    this.patha.Text = fileName;
                }
            }
        }

        /// <summary>
        /// Picks the file to restore from; Cancel or an empty name changes nothing.
        /// </summary>
        private void browse2_Click(object sender, System.EventArgs e)
        {
            if (this.FileChoice.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                string fileName = this.FileChoice.FileName;
                if (fileName.Length != 0)
                {
                    // The filter index is stored before the text is set, so it is kept even if the
                    // assignment below throws.
                    this.FileIndex = this.FileChoice.FilterIndex;
                    // Assigning Text runs pathb_TextChanged synchronously; an exception raised
                    // during the assignment ends in the error box instead of escaping the click
                    // handler.
                    try
                    {
                        this.pathb.Text = fileName;
                    }
                    catch (Exception)
                    {
                        MessageBox.Show(string.Format("您选择的文件名称是无效的", fileName), "错误", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    }
                }
            }
        }

        /// <summary>
        /// Advances the wizard by one step, or, once its caption is the finish caption, validates
        /// the summary and performs the backup or restore. Which page a step number shows depends
        /// on c1 and c2 as read at that click. Both the backup and the restore branch first reload
        /// the current list from UserDate\FileList.srl into FileList with clearing on, so the view
        /// holds fresh file contents before anything is written.
        /// </summary>
        private void NextBtn_Click(object sender, System.EventArgs e)
        {
            // While the caption isn't the finish caption, the click only navigates. Once it is,
            // nowstep is no longer changed and the click goes to the finish branches below.
            if (this.NextBtn.Text != "完成")
            {
                // Incremented before the switch, so a click at step 0 lands on case 1. No case
                // exists past 4, because the caption has become the finish caption by then on
                // every route.
                this.nowstep += 1;
                switch (this.nowstep)
                {
                    // Leaving the welcome container: MainP must come forward before step1 can
                    // show, and Back becomes usable.
                    case 1:
                        this.MainP.BringToFront();
                        this.step1.BringToFront();
                        this.BackBtn.Enabled = true;
                        this.tips1.Visible = true;
                        this.tips2a.Visible = false;
                        this.tips2b.Visible = false;
                        break;
                    // Routes by c1 alone: anything other than a checked c1, including neither
                    // button checked, goes to the restore path page.
                    case 2:
                        if (this.c1.Checked)
                        {
                            this.step2a.BringToFront();
                            this.tips2a.Visible = true;
                            this.tips1.Visible = false;
                            this.tips2b.Visible = false;
                            this.patha.Focus();
                            // Next is re-evaluated here because the text box handlers run only on
                            // key releases and text changes. A path typed earlier and kept after
                            // going back is honoured, while a blank one locks the page.
                            if (this.patha.Text.Trim() == "")
                            {
                                this.NextBtn.Enabled = false;
                            }
                            else
                            {
                                this.NextBtn.Enabled = true;
                            }
                        }
                        else
                        {
                            this.step2b.BringToFront();
                            this.tips2b.Visible = true;
                            this.tips2a.Visible = false;
                            this.tips1.Visible = false;
                            this.pathb.Focus();
                            if (this.pathb.Text.Trim() == "")
                            {
                                this.NextBtn.Enabled = false;
                            }
                            else
                            {
                                this.NextBtn.Enabled = true;
                            }
                        }
                        break;
                    // Step 3 splits. A checked c2 gets the restore options page; otherwise the
                    // summary is built now, and the route ends one step earlier.
                    case 3:
                        if (this.c2.Checked)
                        {
                            this.step3.BringToFront();
                            this.tips2b.Visible = false;
                            this.tips2a.Visible = false;
                            this.tips3.Visible = true;
                            this.tips1.Visible = false;
                        }
                        else
                        {
                            // welcome comes forward first, so that pfinish, raised second, ends up
                            // on top of everything.
                            this.welcome.BringToFront();
                            this.pfinish.BringToFront();
                            // Builds the summary for whichever route reaches this point: backup
                            // when c1 is checked, otherwise the restore wording without a mode,
                            // which happens only when neither c1 nor c2 is checked.
                            if (this.c1.Checked)
                            {
                                this.ReArgs.Text = "备份当前的程序列表";
                                // Paths over 30 characters are cut to their first 27 plus three
                                // dots, keeping the label at 30. A 45-character path shows
                                // characters 1 to 27 followed by "...", while a path of exactly 30
                                // is shown whole.
                                if (this.patha.Text.Length > 30)
                                {
                                    this.RePath.Text = Strings.Left(this.patha.Text, 27) + "...";
                                }
                                else
                                {
                                    this.RePath.Text = this.patha.Text;
                                }
                            }
                            else
                            {
                                this.ReArgs.Text = "从一个选定的.sml 文件还原程序标识";
                                if (this.pathb.Text.Length > 30)
                                {
                                    this.RePath.Text = Strings.Left(this.pathb.Text, 27) + "...";
                                }
                                else
                                {
                                    this.RePath.Text = this.pathb.Text;
                                }
                            }
                            // Setting the finish caption is what arms the finish branch for the
                            // next click; BackBtn_Click restores the normal caption.
                            this.NextBtn.Text = "完成";
                        }
                        break;
                    // Reached only on the c2 route after step3, since every other route already
                    // carries the finish caption at step 3; this summary also adds the chosen
                    // mode.
                    case 4:
                        this.welcome.BringToFront();
                        this.pfinish.BringToFront();
                        if (this.c1.Checked)
                        {
                            this.ReArgs.Text = "备份当前的程序列表";
                            if (this.patha.Text.Length > 30)
                            {
                                this.RePath.Text = Strings.Left(this.patha.Text, 27) + "...";
                            }
                            else
                            {
                                this.RePath.Text = this.patha.Text;
                            }
                        }
                        else
                        {
                            this.ReArgs.Text = "从一个选定的.sml 文件还原程序标识";
                            // The mode line follows a carriage return and uses the visible text of
                            // d1, or of d2 whenever d1 is not checked.
                            if (this.d1.Checked)
                            {
                                this.ReArgs.Text += "\r方式：" + this.d1.Text;
                            }
                            else
                            {
                                this.ReArgs.Text += "\r方式：" + this.d2.Text;
                            }
                            if (this.pathb.Text.Length > 30)
                            {
                                this.RePath.Text = Strings.Left(this.pathb.Text, 27) + "...";
                            }
                            else
                            {
                                this.RePath.Text = this.pathb.Text;
                            }
                        }
                        this.NextBtn.Text = "完成";
                        break;
                }
            }
            else if (this.ReArgs.Text.Trim() == "" | this.RePath.Text.Trim() == "")
            {
                // Shown when either summary label is blank after trimming. nowstep and the caption
                // stay as they are, so the user can go Back and supply the missing path.
                MessageBox.Show("备份/还原向导不能完成，请检查您的各项设置的完整性。", "错误", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
            else if (this.ReArgs.Text == "备份当前的程序列表")
            {
                // Reloads the current list with clearing on, so the backup copies what the program
                // list file holds rather than earlier view contents.
                this.ReadList(true, System.Windows.Forms.Application.StartupPath + "\\UserDate\\FileList.srl");
                // Writes to the full path in patha, not the shortened RePath text. WriteList
                // reports its own errors, and the application exits either way.
                this.WriteList(this.patha.Text);
                Application.Exit();
            }
            else
            {
                // Loads the current list first. With d1 it is replaced by the next read, and with
                // d2 the restored entries are appended after it.
                this.ReadList(true, System.Windows.Forms.Application.StartupPath + "\\UserDate\\FileList.srl");
                //备份文件读不出时不写入，以免程序列表丢失
                if (this.d1.Checked)
                {
                    // Clearing read: the list file ends up holding only the backup's entries.
                    if (!this.ReadList(true, this.pathb.Text)) return;
                }
                else
                {
                    // Appending read: current entries come first, then the backup's. Two entries
                    // with the same name stay separate items, but WriteList stores them under one
                    // shared section, so on the next load both come back with the values written
                    // last.
                    if (!this.ReadList(false, this.pathb.Text)) return;
                }
                // Saves the merged or replaced view over the program list file. If the backup read
                // above failed, this point isn't reached and the file is left untouched.
                this.WriteList(System.Windows.Forms.Application.StartupPath + "\\UserDate\\FileList.srl");
                Application.Exit();
            }
        }

        /// <summary>
        /// Raises the welcome container and the start page when the form loads, matching nowstep 0.
        /// </summary>
        private void BackWiz_Load(object sender, System.EventArgs e)
        {
            this.welcome.BringToFront();
            this.pstart.BringToFront();
        }

        /// <summary>
        /// The trimmed text decides: a path made only of spaces keeps Next disabled, and any
        /// visible character enables it.
        /// </summary>
        private void patha_TextChanged(object sender, System.EventArgs e)
        {
            if (this.patha.Text.Trim() == "")
            {
                this.NextBtn.Enabled = false;
            }
            else
            {
                this.NextBtn.Enabled = true;
            }
        }

        /// <summary>
        /// Repeats the TextChanged check on every key release, so keys that leave the text
        /// unchanged still re-evaluate Next.
        /// </summary>
        private void patha_KeyUp(object sender, System.Windows.Forms.KeyEventArgs e)
        {
            if (this.patha.Text.Trim() == "")
            {
                this.NextBtn.Enabled = false;
            }
            else
            {
                this.NextBtn.Enabled = true;
            }
        }

        /// <summary>
        /// Same rule as for patha, applied to pathb on key release.
        /// </summary>
        private void pathb_KeyUp(object sender, System.Windows.Forms.KeyEventArgs e)
        {
            if (this.pathb.Text.Trim() == "")
            {
                this.NextBtn.Enabled = false;
            }
            else
            {
                this.NextBtn.Enabled = true;
            }
        }

        /// <summary>
        /// Same rule again, for any change to pathb's text, including the one made by
        /// browse2_Click.
        /// </summary>
        private void pathb_TextChanged(object sender, System.EventArgs e)
        {
            if (this.pathb.Text.Trim() == "")
            {
                this.NextBtn.Enabled = false;
            }
            else
            {
                this.NextBtn.Enabled = true;
            }
        }

        /// <summary>
        /// Steps back one page, working out again from c1 and c2 which page and caption the new
        /// step number shows. Next is enabled first and disabled again only by a blank path on a
        /// path page.
        /// </summary>
        private void BackBtn_Click(object sender, System.EventArgs e)
        {
            this.nowstep -= 1;

            this.NextBtn.Enabled = true;
            switch (this.nowstep)
            {
                // Back at the start: BackBtn is disabled, so nowstep can't go below 0.
                case 0:
                    this.welcome.BringToFront();
                    this.pstart.BringToFront();
                    this.BackBtn.Enabled = false;
                    break;
                case 1:
                    this.MainP.BringToFront();
                    this.step1.BringToFront();
                    this.BackBtn.Enabled = true;
                    this.tips1.Visible = true;
                    this.tips2a.Visible = false;
                    this.tips2b.Visible = false;
                    break;
                // Reached from the backup summary, from the summary shown when neither choice is
                // checked, or from step3. MainP comes forward because the summary sits in the
                // welcome container, and the caption returns to the normal Next caption.
                case 2:
                    this.MainP.BringToFront();
                    this.NextBtn.Text = "下一步(&N) >";
                    if (this.c1.Checked)
                    {
                        this.step2a.BringToFront();
                        this.tips2a.Visible = true;
                        this.tips1.Visible = false;
                        this.tips2b.Visible = false;
                        this.patha.Focus();
                        if (this.patha.Text.Trim() == "")
                        {
                            this.NextBtn.Enabled = false;
                        }
                        else
                        {
                            this.NextBtn.Enabled = true;
                        }
                    }
                    else
                    {
                        this.step2b.BringToFront();
                        this.tips2b.Visible = true;
                        this.tips2a.Visible = false;
                        this.tips1.Visible = false;
                        this.pathb.Focus();
                        if (this.pathb.Text.Trim() == "")
                        {
                            this.NextBtn.Enabled = false;
                        }
                        else
                        {
                            this.NextBtn.Enabled = true;
                        }
                    }
                    break;
                // Reached from the restore summary at nowstep 4, so with c2 checked step3 is shown
                // again.
                case 3:
                    if (this.c2.Checked)
                    {
                        this.MainP.BringToFront();
                        this.step3.BringToFront();
                        this.tips2b.Visible = false;
                        this.tips2a.Visible = false;
                        this.tips3.Visible = true;
                        this.tips1.Visible = false;
                    }
                    else
                    {
                        // Fallback when c2 isn't checked at nowstep 3: the path page for the
                        // current route is shown instead, and nowstep is set to 2 so that the next
                        // Next click lands on case 3 and rebuilds the summary.
                        this.MainP.BringToFront();
                        if (this.c1.Checked)
                        {
                            this.step2a.BringToFront();
                            this.tips2a.Visible = true;
                            this.tips1.Visible = false;
                            this.tips2b.Visible = false;
                            this.patha.Focus();
                            if (this.patha.Text.Trim() == "")
                            {
                                this.NextBtn.Enabled = false;
                            }
                            else
                            {
                                this.NextBtn.Enabled = true;
                            }
                        }
                        else
                        {
                            this.step2b.BringToFront();
                            this.tips2b.Visible = true;
                            this.tips2a.Visible = false;
                            this.tips1.Visible = false;
                            this.pathb.Focus();
                            if (this.pathb.Text.Trim() == "")
                            {
                                this.NextBtn.Enabled = false;
                            }
                            else
                            {
                                this.NextBtn.Enabled = true;
                            }
                        }
                        this.nowstep = 2;
                    }
                    // Leaves the finish state, so the next Next click navigates again instead of
                    // running the finish work.
                    this.NextBtn.Text = "下一步(&N) >";
                    break;
            }
        }

        /// <summary>
        /// Asks before quitting. A No answer leaves the wizard on its current page, and a Yes exits
        /// without writing either list file.
        /// </summary>
        private void CancelBtn_Click(object sender, System.EventArgs e)
        {
            if (MessageBox.Show("备份/还原向导还没有完成，您确定要退出么？", "询问", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
            {
                Application.Exit();
            }
        }

        /// <summary>
        /// Saves FileList to an INI-style file: [KeyTree] holds KeyCount plus Key0, Key1 and so on,
        /// each naming an entry's section, and each section holds Name, Path, Args and WindowState.
        /// Keys are overwritten one by one, and keys or sections not written this time stay in the
        /// file, but ReadList follows only Key0 through KeyCount. Any failure stops the loop and
        /// shows one error box, and values written before it stay in the file.
        /// </summary>
        private void WriteList(string WriteTo)
        {
            try
            {
                string Section;
                string KeyName;
                string KeyValue;
                string FileTo;
                Section = "KeyTree";
                KeyName = "KeyCount";
                // KeyCount stores the last index, not the count. Three items give "2" and an empty
                // list gives "-1", which ReadList's inclusive loop turns back into three items and
                // zero items.
                KeyValue = (this.FileList.Items.Count - 1).ToString();
                FileTo = WriteTo + '\0';
                WritePrivateProfileString(ref Section, ref KeyName, ref KeyValue, ref FileTo);
                // Each entry takes five separate API writes, one per key.
                for (int i = 0; i <= this.FileList.Items.Count - 1; i++)
                {
                    ListViewItem item;

                    item = this.FileList.Items[i];
                    Section = "KeyTree";
                    // Key<i> maps a position to a section name; ReadList rebuilds the entries in
                    // this order.
                    KeyName = "Key" + i.ToString();
                    KeyValue = item.Text;
                    FileTo = WriteTo + '\0';
                    WritePrivateProfileString(ref Section, ref KeyName, ref KeyValue, ref FileTo);

                    // The entry's own name is used as the section name, so two entries with the
                    // same name share one section and the later one's values win for both.
                    Section = item.Text;
                    KeyName = "Name";
                    KeyValue = item.Text;
                    FileTo = WriteTo + '\0';
                    WritePrivateProfileString(ref Section, ref KeyName, ref KeyValue, ref FileTo);

                    Section = item.Text;
                    KeyName = "Path";
                    // SubItems 1 to 3 must exist. An item without them throws here and ends in the
                    // error box, with the earlier entries already written.
                    KeyValue = item.SubItems[1].Text;
                    FileTo = WriteTo + '\0';
                    WritePrivateProfileString(ref Section, ref KeyName, ref KeyValue, ref FileTo);

                    Section = item.Text;
                    KeyName = "Args";
                    KeyValue = item.SubItems[2].Text;
                    FileTo = WriteTo + '\0';
                    WritePrivateProfileString(ref Section, ref KeyName, ref KeyValue, ref FileTo);

                    Section = item.Text;
                    KeyName = "WindowState";
                    KeyValue = item.SubItems[3].Text;
                    FileTo = WriteTo + '\0';
                    WritePrivateProfileString(ref Section, ref KeyName, ref KeyValue, ref FileTo);
                }
            }
            catch (Exception)
            {
                // Covers both failed API writes raised by the wrapper and missing subitems.
                // WriteList returns normally afterwards, so the finish handler still exits.
                MessageBox.Show("SmartRun在试图写入应用程序列表时出现了错误。请确定您有读写文件的权利，并保证目标磁盘上有足够的剩余空间。", "错误", MessageBoxButtons.OK,
                    MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Loads entries from an INI-style list file into FileList, replacing the view when
        /// ClearALL is true and appending to it when false. It reads KeyCount from [KeyTree], then
        /// for each index looks up Key&lt;i&gt; to find a section and reads Name, Path, Args and
        /// WindowState from it into a new item. Returns true after the loop. If anything throws,
        /// including a KeyCount that doesn't convert to a number, it shows the damage message and
        /// returns false.
        /// </summary>
        private bool ReadList(bool ClearALL, string PathList)
        {
            try
            {
                if (ClearALL)
                {
                    // Clearing happens before any read, so after a false result the view may hold
                    // only some entries, or none.
                    this.FileList.Items.Clear();
                }
                int i;
                string KeyCount;
                string str1;
                string str2;
                string str3;
                string file;
                // Pre-filled with 100 spaces because the API writes into existing string storage;
                // the length matches the nSize passed alongside it, and the result is trimmed
                // before use.
                KeyCount = new string(' ', 100);
                str2 = "KeyTree";
                str1 = "KeyCount";
                str3 = "";
                file = PathList + '\0';
                // A missing KeyCount comes back as the empty default.
                GetPrivateProfileString(ref str2, ref str1, ref str3, ref KeyCount, 100, ref file);
                // The count text must be an integer: "2" gives last = 2 and three iterations, "-1"
                // gives none, and text that doesn't convert throws into the catch.
                int last = Conversions.ToInteger(KeyCount.Trim());
                // The bound is inclusive to match WriteList, which stores the last index rather
                // than the count.
                for (i = 0; i <= last; i++)
                {
                    ListViewItem Item;
                    string Section;
                    string Text;
                    string Path;
                    string Args;
                    string WindowState;
                    // Fresh buffers for every entry: 100 characters for the section name, the name
                    // and the window state, and 1024 for path and arguments. The API truncates
                    // longer values to fit.
                    Section = new string(' ', 100);
                    Item = new ListViewItem();
                    Text = new string(' ', 100);
                    Path = new string(' ', 1024);
                    Args = new string(' ', 1024);
                    WindowState = new string(' ', 100);

                    str2 = "KeyTree";
                    str1 = "Key" + i.ToString();
                    str3 = "";
                    file = PathList + '\0';
                    // Key<i> gives the name of the section that holds this entry; when the key is
                    // absent, the empty default is returned instead.
                    GetPrivateProfileString(ref str2, ref str1, ref str3, ref Section, 100, ref file);

                    str2 = "Name";
                    str1 = "";
                    file = PathList + '\0';
                    // The section name just read is reused for the four value lookups, so they
                    // must come after it.
                    GetPrivateProfileString(ref Section, ref str2, ref str1, ref Text, 100, ref file);

                    str2 = "Path";
                    str1 = "";
                    file = PathList + '\0';
                    GetPrivateProfileString(ref Section, ref str2, ref str1, ref Path, 1024, ref file);

                    str2 = "Args";
                    str1 = "";
                    file = PathList + '\0';
                    GetPrivateProfileString(ref Section, ref str2, ref str1, ref Args, 1024, ref file);

                    str2 = "WindowState";
                    str1 = "";
                    file = PathList + '\0';
                    GetPrivateProfileString(ref Section, ref str2, ref str1, ref WindowState, 100, ref file);

                    // The name becomes the item text, then path, arguments and window state become
                    // SubItems 1 to 3, the layout WriteList reads back.
                    Item.Text = Text.Trim();
                    Item.SubItems.Add(Path.Trim());
                    Item.SubItems.Add(Args.Trim());
                    Item.SubItems.Add(WindowState.Trim());
                    // Items are added one at a time, so an exception later in the loop leaves the
                    // earlier ones in the view.
                    this.FileList.Items.Add(Item);
                }
                return true;
            }
            catch (Exception)
            {
                MessageBox.Show("SmartRun在试图打开应用程序列表时出现了错误，您的列表文件可能已经被损坏。如果您有备份，请使用导入、导出向导恢复您的程序列表。",
                    "错误", MessageBoxButtons.OK, MessageBoxIcon.Error);
                // False tells the restore branch of the finish handler to stop before writing.
                return false;
            }
        }
    }
}
