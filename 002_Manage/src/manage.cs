/*
 * An options window that reads settings into its controls, lets the user change them and writes
 * them back. Option flags come from an INI-style settings file under the startup folder, and the
 * autostart state comes from the machine-wide Run registry key. A second INI file holds a list of
 * named program entries (name, path, arguments, window state), which is loaded into FileList,
 * edited on a separate panel and rewritten in full after each change. Menu labels switch between
 * stacked panels by bringing one panel to the front, and a bold font marks the selected label. The
 * registry keys stay open for the form's lifetime, and every INI access goes through the ref-style
 * profile-string wrappers.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Runtime;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.Xml.XPath;
using Microsoft.VisualBasic;
using Microsoft.Win32;
namespace Manage
{
	public partial class manage : System.Windows.Forms.Form
	{
		#region  Designer generated code 

		/// <summary>
		/// Container for designer-created components; Dispose releases it before closing the
		/// registry keys.
		/// </summary>
		private System.ComponentModel.IContainer components;

		/// <summary>
		/// The value of this track bar is saved as the opacity setting. changecheck and
		/// op1check_CheckedChanged enable it only while at least one of the two transparency boxes
		/// is checked.
		/// </summary>
		internal System.Windows.Forms.TrackBar opbar;
		internal System.Windows.Forms.Label Label25;
		internal System.Windows.Forms.Label Label24;
		internal System.Windows.Forms.Label Label26;
		/// <summary>
		/// Holds the large icon shown by iconl on the edit panel. pathit_TextChanged, save_Click
		/// and Button1_Click clear it, and iconl always displays index 0.
		/// </summary>
		internal System.Windows.Forms.ImageList IconList2;
		internal System.Windows.Forms.Label Label14;
		/// <summary>
		/// Used by Browse_Click to pick a new program path for the entry being edited.
		/// </summary>
		internal System.Windows.Forms.OpenFileDialog FileChoice;
		internal System.Windows.Forms.Label iconl;
		internal System.Windows.Forms.TextBox argsit;
		internal System.Windows.Forms.GroupBox GroupBox1;
		/// <summary>
		/// The edit panel. edit_Click and FileList_DoubleClick bring it to the front and disable
		/// the menu labels, accept and cancel; save_Click and Button1_Click leave it again.
		/// </summary>
		internal System.Windows.Forms.Panel p6;
		internal System.Windows.Forms.Label Label21;
		internal System.Windows.Forms.Label Label22;
		internal System.Windows.Forms.Label Label23;
		internal System.Windows.Forms.CheckBox taskcheck;
		internal System.Windows.Forms.Label Label20;
		internal System.Windows.Forms.Panel p5;
		internal System.Windows.Forms.Panel p4;
		internal System.Windows.Forms.CheckBox runcheck;
		internal System.Windows.Forms.GroupBox GroupBox2;
		internal System.Windows.Forms.Label Label13;
		internal System.Windows.Forms.Label Label12;
		internal System.Windows.Forms.Label Label11;
		internal System.Windows.Forms.Label Label10;
		internal System.Windows.Forms.GroupBox GroupBox3;
		internal System.Windows.Forms.ImageList LabelImage;
		internal System.Windows.Forms.Label Label9;
		internal System.Windows.Forms.Label Label8;
		internal System.Windows.Forms.Panel p3;
		internal System.Windows.Forms.Label Label15;
		/// <summary>
		/// Small icons for FileList. ChangeIcon rebuilds this list so that image i belongs to list
		/// item i through StateImageIndex.
		/// </summary>
		internal System.Windows.Forms.ImageList IconList;
		internal System.Windows.Forms.ColumnHeader ColumnHeader4;
		internal System.Windows.Forms.ColumnHeader ColumnHeader3;
		internal System.Windows.Forms.ColumnHeader ColumnHeader2;
		internal System.Windows.Forms.ColumnHeader ColumnHeader1;
		internal System.Windows.Forms.Label Label7;
		internal System.Windows.Forms.Panel p2;
		internal System.Windows.Forms.Label Label6;
		internal System.Windows.Forms.Label Label5;
		internal System.Windows.Forms.Label Label4;
		internal System.Windows.Forms.Label Label3;
		internal System.Windows.Forms.Label Label2;
		internal System.Windows.Forms.Label Label1;
		internal System.Windows.Forms.CheckBox dlgcheck;
		internal System.Windows.Forms.Panel p1;
		internal System.Windows.Forms.Label Label19;
		internal System.Windows.Forms.Label Label18;
		internal System.Windows.Forms.CheckBox wavcheck;
		internal System.Windows.Forms.Label Label17;
		internal System.Windows.Forms.Panel Panel5;
		internal System.Windows.Forms.Panel Panel4;
		internal System.Windows.Forms.Label tip;
		internal System.Windows.Forms.Label cap;
		internal System.Windows.Forms.Label Label16;
		internal System.Windows.Forms.PictureBox PictureBox3;
		/// <summary>
		/// This box and se2check are the two search-engine choices. changecheck checks se2check
		/// only for one exact stored value and checks this box for anything else, including a
		/// missing key.
		/// </summary>
		internal System.Windows.Forms.RadioButton se1check;
		internal System.Windows.Forms.PictureBox PictureBox2;
		internal System.Windows.Forms.PictureBox PictureBox1;
		internal System.Windows.Forms.GroupBox GroupBox4;
		internal System.Windows.Forms.Panel Panel3;
		internal System.Windows.Forms.Panel Panel2;
		internal System.Windows.Forms.Panel Panel1;
		internal System.Windows.Forms.RadioButton se2check;
		internal System.Windows.Forms.CheckBox hischeck;
		internal System.Windows.Forms.CheckBox cmdcheck;

		/// <summary>
		/// Every wrapped control below follows one pattern: assigning the property detaches the
		/// handlers from the previous control and attaches them to the new one, so the handlers
		/// stay bound when the designer assigns the control. For funcit, which holds an entry's
		/// window state, both handlers enable save only while the box is non-blank.
		/// </summary>
		private System.Windows.Forms.ComboBox _funcit;
		internal virtual System.Windows.Forms.ComboBox funcit
		{
			get { return _funcit; }
			set
			{
				if (_funcit != null)
				{
					_funcit.KeyUp -= new System.Windows.Forms.KeyEventHandler(funcit_KeyUp);
					_funcit.TextChanged -= new System.EventHandler(funcit_TextChanged);
				}
				_funcit = value;
				if (_funcit != null)
				{
					_funcit.KeyUp += new System.Windows.Forms.KeyEventHandler(funcit_KeyUp);
					_funcit.TextChanged += new System.EventHandler(funcit_TextChanged);
				}
			}
		}

		private System.Windows.Forms.Button _Button2;
		internal virtual System.Windows.Forms.Button Button2
		{
			get { return _Button2; }
			set
			{
				if (_Button2 != null)
				{
					_Button2.Click -= new System.EventHandler(Button2_Click);
				}
				_Button2 = value;
				if (_Button2 != null)
				{
					_Button2.Click += new System.EventHandler(Button2_Click);
				}
			}
		}

		private System.Windows.Forms.TextBox _nameit;
		internal virtual System.Windows.Forms.TextBox nameit
		{
			get { return _nameit; }
			set
			{
				if (_nameit != null)
				{
					_nameit.KeyUp -= new System.Windows.Forms.KeyEventHandler(nameit_KeyUp);
					_nameit.TextChanged -= new System.EventHandler(nameit_TextChanged);
				}
				_nameit = value;
				if (_nameit != null)
				{
					_nameit.KeyUp += new System.Windows.Forms.KeyEventHandler(nameit_KeyUp);
					_nameit.TextChanged += new System.EventHandler(nameit_TextChanged);
				}
			}
		}

		private System.Windows.Forms.Button _bakbutton;
		internal virtual System.Windows.Forms.Button bakbutton
		{
			get { return _bakbutton; }
			set
			{
				if (_bakbutton != null)
				{
					_bakbutton.Click -= new System.EventHandler(bakbutton_Click);
				}
				_bakbutton = value;
				if (_bakbutton != null)
				{
					_bakbutton.Click += new System.EventHandler(bakbutton_Click);
				}
			}
		}

		private System.Windows.Forms.Button _Button5;
		internal virtual System.Windows.Forms.Button Button5
		{
			get { return _Button5; }
			set
			{
				if (_Button5 != null)
				{
					_Button5.Click -= new System.EventHandler(Button5_Click);
				}
				_Button5 = value;
				if (_Button5 != null)
				{
					_Button5.Click += new System.EventHandler(Button5_Click);
				}
			}
		}

		private System.Windows.Forms.TextBox _pathit;
		internal virtual System.Windows.Forms.TextBox pathit
		{
			get { return _pathit; }
			set
			{
				if (_pathit != null)
				{
					_pathit.KeyUp -= new System.Windows.Forms.KeyEventHandler(pathit_KeyUp);
					_pathit.TextChanged -= new System.EventHandler(pathit_TextChanged);
				}
				_pathit = value;
				if (_pathit != null)
				{
					_pathit.KeyUp += new System.Windows.Forms.KeyEventHandler(pathit_KeyUp);
					_pathit.TextChanged += new System.EventHandler(pathit_TextChanged);
				}
			}
		}

		private System.Windows.Forms.Button _Button1;
		internal virtual System.Windows.Forms.Button Button1
		{
			get { return _Button1; }
			set
			{
				if (_Button1 != null)
				{
					_Button1.Click -= new System.EventHandler(Button1_Click);
				}
				_Button1 = value;
				if (_Button1 != null)
				{
					_Button1.Click += new System.EventHandler(Button1_Click);
				}
			}
		}

		private System.Windows.Forms.Button _save;
		internal virtual System.Windows.Forms.Button save
		{
			get { return _save; }
			set
			{
				if (_save != null)
				{
					_save.Click -= new System.EventHandler(save_Click);
				}
				_save = value;
				if (_save != null)
				{
					_save.Click += new System.EventHandler(save_Click);
				}
			}
		}

		private System.Windows.Forms.Button _Browse;
		internal virtual System.Windows.Forms.Button Browse
		{
			get { return _Browse; }
			set
			{
				if (_Browse != null)
				{
					_Browse.Click -= new System.EventHandler(Browse_Click);
				}
				_Browse = value;
				if (_Browse != null)
				{
					_Browse.Click += new System.EventHandler(Browse_Click);
				}
			}
		}

		private System.Windows.Forms.LinkLabel _LinkLabel1;
		internal virtual System.Windows.Forms.LinkLabel LinkLabel1
		{
			get { return _LinkLabel1; }
			set
			{
				if (_LinkLabel1 != null)
				{
					_LinkLabel1.LinkClicked -= new System.Windows.Forms.LinkLabelLinkClickedEventHandler(LinkLabel1_LinkClicked);
				}
				_LinkLabel1 = value;
				if (_LinkLabel1 != null)
				{
					_LinkLabel1.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(LinkLabel1_LinkClicked);
				}
			}
		}

		private System.Windows.Forms.Button _cancel;
		internal virtual System.Windows.Forms.Button cancel
		{
			get { return _cancel; }
			set
			{
				if (_cancel != null)
				{
					_cancel.Click -= new System.EventHandler(cancel_Click);
				}
				_cancel = value;
				if (_cancel != null)
				{
					_cancel.Click += new System.EventHandler(cancel_Click);
				}
			}
		}

		private System.Windows.Forms.Button _accept;
		internal virtual System.Windows.Forms.Button accept
		{
			get { return _accept; }
			set
			{
				if (_accept != null)
				{
					_accept.Click -= new System.EventHandler(accept_Click);
				}
				_accept = value;
				if (_accept != null)
				{
					_accept.Click += new System.EventHandler(accept_Click);
				}
			}
		}

		private System.Windows.Forms.Button _way1;
		internal virtual System.Windows.Forms.Button way1
		{
			get { return _way1; }
			set
			{
				if (_way1 != null)
				{
					_way1.Click -= new System.EventHandler(way1_Click);
				}
				_way1 = value;
				if (_way1 != null)
				{
					_way1.Click += new System.EventHandler(way1_Click);
				}
			}
		}

		/// <summary>
		/// op2check is bound to the same handler as op1check, so toggling either box re-evaluates
		/// whether opbar is enabled.
		/// </summary>
		private System.Windows.Forms.CheckBox _op2check;
		internal virtual System.Windows.Forms.CheckBox op2check
		{
			get { return _op2check; }
			set
			{
				if (_op2check != null)
				{
					_op2check.CheckedChanged -= new System.EventHandler(op1check_CheckedChanged);
				}
				_op2check = value;
				if (_op2check != null)
				{
					_op2check.CheckedChanged += new System.EventHandler(op1check_CheckedChanged);
				}
			}
		}

		private System.Windows.Forms.CheckBox _op1check;
		internal virtual System.Windows.Forms.CheckBox op1check
		{
			get { return _op1check; }
			set
			{
				if (_op1check != null)
				{
					_op1check.CheckedChanged -= new System.EventHandler(op1check_CheckedChanged);
				}
				_op1check = value;
				if (_op1check != null)
				{
					_op1check.CheckedChanged += new System.EventHandler(op1check_CheckedChanged);
				}
			}
		}

		private System.Windows.Forms.Label _updatenow;
		internal virtual System.Windows.Forms.Label updatenow
		{
			get { return _updatenow; }
			set
			{
				if (_updatenow != null)
				{
					_updatenow.MouseLeave -= new System.EventHandler(updatenow_MouseLeave);
					_updatenow.MouseMove -= new System.Windows.Forms.MouseEventHandler(updatenow_MouseMove);
					_updatenow.Click -= new System.EventHandler(updatenow_Click);
				}
				_updatenow = value;
				if (_updatenow != null)
				{
					_updatenow.MouseLeave += new System.EventHandler(updatenow_MouseLeave);
					_updatenow.MouseMove += new System.Windows.Forms.MouseEventHandler(updatenow_MouseMove);
					_updatenow.Click += new System.EventHandler(updatenow_Click);
				}
			}
		}

		private System.Windows.Forms.Label _Advanced;
		internal virtual System.Windows.Forms.Label Advanced
		{
			get { return _Advanced; }
			set
			{
				if (_Advanced != null)
				{
					_Advanced.MouseLeave -= new System.EventHandler(Advanced_MouseLeave);
					_Advanced.MouseMove -= new System.Windows.Forms.MouseEventHandler(Advanced_MouseMove);
					_Advanced.Click -= new System.EventHandler(Advanced_Click);
				}
				_Advanced = value;
				if (_Advanced != null)
				{
					_Advanced.MouseLeave += new System.EventHandler(Advanced_MouseLeave);
					_Advanced.MouseMove += new System.Windows.Forms.MouseEventHandler(Advanced_MouseMove);
					_Advanced.Click += new System.EventHandler(Advanced_Click);
				}
			}
		}

		private System.Windows.Forms.Label _AddName;
		internal virtual System.Windows.Forms.Label AddName
		{
			get { return _AddName; }
			set
			{
				if (_AddName != null)
				{
					_AddName.MouseLeave -= new System.EventHandler(AddName_MouseLeave);
					_AddName.MouseMove -= new System.Windows.Forms.MouseEventHandler(AddName_MouseMove);
					_AddName.Click -= new System.EventHandler(AddName_Click);
				}
				_AddName = value;
				if (_AddName != null)
				{
					_AddName.MouseLeave += new System.EventHandler(AddName_MouseLeave);
					_AddName.MouseMove += new System.Windows.Forms.MouseEventHandler(AddName_MouseMove);
					_AddName.Click += new System.EventHandler(AddName_Click);
				}
			}
		}

		private System.Windows.Forms.Label _ManageName;
		internal virtual System.Windows.Forms.Label ManageName
		{
			get { return _ManageName; }
			set
			{
				if (_ManageName != null)
				{
					// ManageName's handlers are the lowercase managename_ methods, so renaming
					// either side requires changing these bindings.
					_ManageName.MouseLeave -= new System.EventHandler(managename_MouseLeave);
					_ManageName.MouseMove -= new System.Windows.Forms.MouseEventHandler(managename_MouseMove);
					_ManageName.Click -= new System.EventHandler(managename_Click);
				}
				_ManageName = value;
				if (_ManageName != null)
				{
					_ManageName.MouseLeave += new System.EventHandler(managename_MouseLeave);
					_ManageName.MouseMove += new System.Windows.Forms.MouseEventHandler(managename_MouseMove);
					_ManageName.Click += new System.EventHandler(managename_Click);
				}
			}
		}

		private System.Windows.Forms.Label _helpcenter;
		internal virtual System.Windows.Forms.Label helpcenter
		{
			get { return _helpcenter; }
			set
			{
				if (_helpcenter != null)
				{
					_helpcenter.MouseLeave -= new System.EventHandler(helpcenter_MouseLeave);
					_helpcenter.MouseMove -= new System.Windows.Forms.MouseEventHandler(helpcenter_MouseMove);
					_helpcenter.Click -= new System.EventHandler(helpcenter_Click);
				}
				_helpcenter = value;
				if (_helpcenter != null)
				{
					_helpcenter.MouseLeave += new System.EventHandler(helpcenter_MouseLeave);
					_helpcenter.MouseMove += new System.Windows.Forms.MouseEventHandler(helpcenter_MouseMove);
					_helpcenter.Click += new System.EventHandler(helpcenter_Click);
				}
			}
		}

		private System.Windows.Forms.Button _remove;
		internal virtual System.Windows.Forms.Button remove
		{
			get { return _remove; }
			set
			{
				if (_remove != null)
				{
					_remove.Click -= new System.EventHandler(remove_Click);
				}
				_remove = value;
				if (_remove != null)
				{
					_remove.Click += new System.EventHandler(remove_Click);
				}
			}
		}

		private System.Windows.Forms.Button _edit;
		internal virtual System.Windows.Forms.Button edit
		{
			get { return _edit; }
			set
			{
				if (_edit != null)
				{
					_edit.Click -= new System.EventHandler(edit_Click);
				}
				_edit = value;
				if (_edit != null)
				{
					_edit.Click += new System.EventHandler(edit_Click);
				}
			}
		}

		/// <summary>
		/// Columns in order are name (the item text), path, arguments and window state. ChangeIcon,
		/// WriteList and the edit handlers read SubItems[1..3] by position, so the column order
		/// must match.
		/// </summary>
		private System.Windows.Forms.ListView _FileList;
		internal virtual System.Windows.Forms.ListView FileList
		{
			get { return _FileList; }
			set
			{
				if (_FileList != null)
				{
					_FileList.DoubleClick -= new System.EventHandler(FileList_DoubleClick);
					_FileList.SelectedIndexChanged -= new System.EventHandler(FileList_SelectedIndexChanged);
				}
				_FileList = value;
				if (_FileList != null)
				{
					_FileList.DoubleClick += new System.EventHandler(FileList_DoubleClick);
					_FileList.SelectedIndexChanged += new System.EventHandler(FileList_SelectedIndexChanged);
				}
			}
		}

		private ExtractIcon GetIconSys;
		//注册表相应子键
		private Microsoft.Win32.RegistryKey localmachine;
		/// <summary>
		/// Subkeys opened read-only, one level at a time, from the machine hive down to
		/// CurrentVersion\Run. runf is read for autostart values, curf is used in accept_Click to
		/// reopen Run writable, and Dispose closes all of them.
		/// </summary>
		private Microsoft.Win32.RegistryKey software;
		private Microsoft.Win32.RegistryKey microsofts;
		private Microsoft.Win32.RegistryKey winds;
		private Microsoft.Win32.RegistryKey curf;
		private Microsoft.Win32.RegistryKey runf;
		//文件对话框的索引
		private int FileIndex;

		/// <summary>
		/// Windows Forms and common dialogs such as FileChoice require a single-threaded apartment
		/// on the UI thread.
		/// </summary>
		[STAThread]
		public static void Main()
		{
			System.Windows.Forms.Application.Run(new manage());
		}

		/// <summary>
		/// The Load handler is attached first, but manage_Load runs only when the form is about to
		/// be shown, after InitializeComponent has created the controls it uses. OpenSubKey returns
		/// null for a missing key, so if any level is missing the next call in this chain throws
		/// and the form is not created.
		/// </summary>
		public manage() : base()
		{
			Load += new System.EventHandler(manage_Load);

			//找到相应子键
			localmachine = Registry.LocalMachine;
			software = localmachine.OpenSubKey("SOFTWARE");
			microsofts = software.OpenSubKey("Microsoft");
			winds = microsofts.OpenSubKey("Windows");
			curf = winds.OpenSubKey("CurrentVersion");
			runf = curf.OpenSubKey("Run");
			//索引清0
			FileIndex = -1;

			//此调用是 Windows 窗体设计器所必需的。
			InitializeComponent();

		}

		/// <summary>
		/// After the designer components, the subkeys are closed from the innermost outward.
		/// localmachine is the root hive object and is not closed here.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			if (disposing)
			{
				runf.Close();
				curf.Close();
				winds.Close();
				microsofts.Close();
				software.Close();
			}
			base.Dispose(disposing);
		}

		#endregion

		#region  选项存取部分。。。 

		//输入的字符串按值传递：Mono 按原字符数读回 VBByRefStr 的 UTF-8 字节，会截断中文并出错；只有返回缓冲区用 VBByRefStr
		[DllImport("kernel32", EntryPoint = "GetPrivateProfileStringA", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
		private static extern int GetPrivateProfileStringA(string lpApplicationName, string lpKeyName, string lpDefault, [MarshalAs(UnmanagedType.VBByRefStr)]ref string lpReturnedString, int nSize, string lpFileName);
		/// <summary>
		/// Keeps the VB-style ref signature used by every caller, which is why callers copy
		/// constants into locals before each call. Only lpReturnedString comes back changed. The
		/// return value is the number of characters copied, and the callers shown ignore it.
		/// </summary>
		private static int GetPrivateProfileString(ref string lpApplicationName, ref string lpKeyName, ref string lpDefault, ref string lpReturnedString, int nSize, ref string lpFileName)
		{
			return GetPrivateProfileStringA(lpApplicationName, lpKeyName, lpDefault, ref lpReturnedString, nSize, lpFileName);
		}
		[DllImport("kernel32", EntryPoint = "WritePrivateProfileStringA", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
		private static extern int WritePrivateProfileStringA(string lpApplicationName, string lpKeyName, string lpString, string lpFileName);
		/// <summary>
		/// Writes one key with the same ref-style shape and returns 1 on success. accept_Click
		/// catches the IOException and stops saving; WriteList catches it, stops writing the
		/// remaining items and shows a message.
		/// </summary>
		private static int WritePrivateProfileString(ref string lpApplicationName, ref string lpKeyName, ref string lpString, ref string lpFileName)
		{
			//写入失败时返回0，抛出异常交给调用处的出错处理
			if (WritePrivateProfileStringA(lpApplicationName, lpKeyName, lpString, lpFileName) == 0)
				throw new IOException(lpFileName);
			return 1;
		}
		#endregion

		#region  图片操作部分。。。 

		/// <summary>
		/// Resets all five menu labels to the unselected look: regular font, transparent background
		/// and white text. The regular font also clears Bold, and Bold marks the selected label, so
		/// click handlers must set Bold only after this runs.
		/// </summary>
		private void ClearBack()
		{
			updatenow.Font = new Font("新宋体", 9, FontStyle.Regular, GraphicsUnit.Point, 134);
			ManageName.Font = new Font("新宋体", 9, FontStyle.Regular, GraphicsUnit.Point, 134);
			Advanced.Font = new Font("新宋体", 9, FontStyle.Regular, GraphicsUnit.Point, 134);
			helpcenter.Font = new Font("新宋体", 9, FontStyle.Regular, GraphicsUnit.Point, 134);
			AddName.Font = new Font("新宋体", 9, FontStyle.Regular, GraphicsUnit.Point, 134);

			AddName.BackColor = Color.Transparent;
			AddName.ForeColor = Color.White;

			ManageName.BackColor = Color.Transparent;
			ManageName.ForeColor = Color.White;

			Advanced.BackColor = Color.Transparent;
			Advanced.ForeColor = Color.White;

			helpcenter.BackColor = Color.Transparent;
			helpcenter.ForeColor = Color.White;

			updatenow.BackColor = Color.Transparent;
			updatenow.ForeColor = Color.White;
		}

		/// <summary>
		/// Resets every label, then marks p as selected by colouring it like a normal control
		/// surface. The caller sets the bold font afterwards.
		/// </summary>
		private void ClickMenu(Control p)
		{
			ClearBack();
			p.ForeColor = Color.Black;
			p.BackColor = SystemColors.Control;
		}

		/// <summary>
		/// A bold label is the selected one and keeps its black text, so only unselected labels
		/// turn pale and show the hand cursor on hover.
		/// </summary>
		private void MoveMenuIn(Control p)
		{
			if (!p.Font.Bold)
			{
				Cursor.Current = Cursors.Hand;
				p.ForeColor = Color.MistyRose;
			}
		}

		/// <summary>
		/// Restores white text when the mouse leaves, again skipping the bold selected label so the
		/// black colour set by ClickMenu remains.
		/// </summary>
		private void MoveMenuOut(Control p)
		{
			if (!p.Font.Bold)
			{
				p.ForeColor = Color.White;
			}
		}

		#endregion

		#region  菜单项切换部分 
		/// <summary>
		/// Each menu click follows the same order. ClickMenu resets and colours the labels, the
		/// caption and tip are set, and this label's panel (here p3) is brought in front of the
		/// stacked panels. The bold font is set last so ClearBack cannot undo it.
		/// </summary>
		private void AddName_Click(Object sender, System.EventArgs e)
		{
			ClickMenu(AddName);
			//
			cap.Text = AddName.Text;
			tip.Text = "使用SmartRun 的各类向导。";
			p3.BringToFront();
			AddName.Font = new Font("新宋体", 9, FontStyle.Bold, GraphicsUnit.Point, 134);
		}
		private void AddName_MouseMove(Object sender, System.Windows.Forms.MouseEventArgs e)
		{
			MoveMenuIn(AddName);
		}
		private void AddName_MouseLeave(Object sender, System.EventArgs e)
		{
			MoveMenuOut(AddName);
		}

		/// <summary>
		/// Shows p2, the program-list panel holding FileList. save_Click and Button1_Click return
		/// to this same caption, tip and panel.
		/// </summary>
		private void managename_Click(Object sender, System.EventArgs e)
		{
			ClickMenu(ManageName);
			//
			cap.Text = ManageName.Text;
			tip.Text = "察看现有的程序标识，并对其进行修改。";
			p2.BringToFront();
			ManageName.Font = new Font("新宋体", 9, FontStyle.Bold, GraphicsUnit.Point, 134);
		}
		private void managename_MouseMove(Object sender, System.Windows.Forms.MouseEventArgs e)
		{
			MoveMenuIn(ManageName);
		}
		private void managename_MouseLeave(Object sender, System.EventArgs e)
		{
			MoveMenuOut(ManageName);
		}


		/// <summary>
		/// Shows p4, the options panel whose check boxes changecheck fills and accept_Click saves.
		/// </summary>
		private void Advanced_Click(Object sender, System.EventArgs e)
		{
			ClickMenu(Advanced);
			//
			cap.Text = Advanced.Text;
			tip.Text = "更改SmartRun 2003 的各项设置。";
			p4.BringToFront();
			Advanced.Font = new Font("新宋体", 9, FontStyle.Bold, GraphicsUnit.Point, 134);
		}
		private void Advanced_MouseMove(Object sender, System.Windows.Forms.MouseEventArgs e)
		{
			MoveMenuIn(Advanced);
		}
		private void Advanced_MouseLeave(Object sender, System.EventArgs e)
		{
			MoveMenuOut(Advanced);
		}

		/// <summary>
		/// Shows the welcome panel p1. manage_Load repeats these same steps, so the form opens in
		/// this state.
		/// </summary>
		private void helpcenter_Click(Object sender, System.EventArgs e)
		{
			ClickMenu(helpcenter);
			//
			cap.Text = "欢迎使用SmartRun 管理模块";
			tip.Text = "该管理模块帮助您设置SmartRun，以您的方便工作。";
			p1.BringToFront();
			helpcenter.Font = new Font("新宋体", 9, FontStyle.Bold, GraphicsUnit.Point, 134);
		}
		private void helpcenter_MouseMove(Object sender, System.Windows.Forms.MouseEventArgs e)
		{
			MoveMenuIn(helpcenter);
		}
		private void helpcenter_MouseLeave(Object sender, System.EventArgs e)
		{
			MoveMenuOut(helpcenter);
		}

		/// <summary>
		/// Shows panel p5, using the same steps as the other menu labels.
		/// </summary>
		private void updatenow_Click(Object sender, System.EventArgs e)
		{
			ClickMenu(updatenow);
			//
			cap.Text = updatenow.Text;
			tip.Text = "访问SmartRun 的产品主页，察看相关更新。";
			p5.BringToFront();
			updatenow.Font = new Font("新宋体", 9, FontStyle.Bold, GraphicsUnit.Point, 134);
		}
		private void updatenow_MouseMove(Object sender, System.Windows.Forms.MouseEventArgs e)
		{
			MoveMenuIn(updatenow);
		}
		private void updatenow_MouseLeave(Object sender, System.EventArgs e)
		{
			MoveMenuOut(updatenow);
		}
		#endregion

		#region  设置界面及其选项相关函数 




		/// <summary>
		/// Order matters here. changecheck fills the option controls and ReadList fills FileList
		/// and its icons before the menu is set to the welcome state exactly as helpcenter_Click
		/// does. ClickMenu also calls ClearBack, so the separate call only repeats the reset.
		/// </summary>
		private void manage_Load(object sender, System.EventArgs e)
		{

			//默认的起始界面
			p1.BringToFront();
			//载入程序选项
			changecheck();
			//载入列表
			ReadList(true, Application.StartupPath + "\\UserDate\\FileList.srl");

			ClearBack();
			ClickMenu(helpcenter);
			//
			cap.Text = "欢迎使用SmartRun 管理模块";
			tip.Text = "该管理模块帮助您设置SmartRun，以您的方便工作。";
			p1.BringToFront();
			helpcenter.Font = new Font("新宋体", 9, FontStyle.Bold, GraphicsUnit.Point, 134);

		}

		/// <summary>
		/// 读取设置，选中相应的选项
		/// </summary>
		private void changecheck()
		{
			//读取开机启动，选中相应的选项
			string keyvalue;
			string strName;
			// Scans every value under the Run key and checks runcheck as soon as one value's data
			// equals the executable path built from the startup folder. The comparison is ordinal,
			// so it is case-sensitive. Each non-matching value sets the box false until break
			// stops at a match. With no values at all, runcheck keeps its designer state.
			string[] runvalues = this.runf.GetValueNames();
			for (int i = 0; i < runvalues.Length; i++)
			{
				strName = runvalues[i];

                // Convert.ToString turns a null value into an empty string, so such an entry
                // simply fails the comparison.
                keyvalue = Convert.ToString(runf.GetValue(strName));
				if ((string.CompareOrdinal(keyvalue, Application.StartupPath + "\\SmartRun 2003.exe") == 0))
				{
					runcheck.Checked = true;
					break;
				}
				else
				{
					runcheck.Checked = false;
				}
			}

			//读取设置文件中的设置，选中相选项
			try
			{
				//引擎选择
				string engine = new string(' ', 100);
				//显示任务
				string task = new string(' ', 100);
				//查看历史
				string history = new string(' ', 100);
				//播放声音
				string wav = new string(' ', 100);
				//出错合并
				string combine = new string(' ', 100);
				//显示命令行
				string incmd = new string(' ', 100);
				//查看界面透明
				string optask = new string(' ', 100);
				//主界面透明
				string opmain = new string(' ', 100);
				//透明度
				string opvalue = new string(' ', 100);

				// All nine options live in one section of this file. Each option has its own
				// buffer, sized to the 100 characters passed as nSize.
				string settingpath = Application.StartupPath + "\\Settings\\Settings.set";

				//引擎选择
				string keyname1 = "SmartRun 2003";
				string keyname2 = "SearchEngineer";
				string keyvalue1 = "";
				int keylength = 100;
				string KeyIniPath = settingpath;
				GetPrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref engine, keylength, ref KeyIniPath);
				// The call writes the value and a terminating null into the space-padded buffer,
				// and Trim removes only spaces, so the value reads back with a trailing '\0'. That
				// is why the comparison appends one. Example: a six-letter value leaves six
				// letters, '\0' and 93 spaces, which Trim reduces to seven characters.
				if ((string.CompareOrdinal(engine.Trim(), "Google" + '\0') == 0))
				{
					se2check.Checked = true;
				}
				else
				{
					// Any other result selects se1check, including the empty default returned for
					// a missing key or a missing file.
					se1check.Checked = true;
				}

				//显示任务
				keyname1 = "SmartRun 2003";
				keyname2 = "ShowTask";
				keyvalue1 = "";
				keylength = 100;
				KeyIniPath = settingpath;
				GetPrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref task, keylength, ref KeyIniPath);
				// Flags are stored as "1" or "0". Only "1" checks a box, and nothing here unchecks
				// one, so any other value leaves the designer default in place.
				if ((string.CompareOrdinal(task.Trim(), ("1" + '\0')) == 0))
				{
					taskcheck.Checked = true;
				}

				//查看历史
				keyname1 = "SmartRun 2003";
				keyname2 = "History";
				keyvalue1 = "";
				keylength = 100;
				KeyIniPath = settingpath;
				GetPrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref history, keylength, ref KeyIniPath);
				if ((string.CompareOrdinal(history.Trim(), ("1" + '\0')) == 0))
				{
					hischeck.Checked = true;
				}

				//播放声音
				keyname1 = "SmartRun 2003";
				keyname2 = "PlayWave";
				keyvalue1 = "";
				keylength = 100;
				KeyIniPath = settingpath;
				GetPrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref wav, keylength, ref KeyIniPath);
				if ((string.CompareOrdinal(wav.Trim(), ("1" + '\0')) == 0))
				{
					wavcheck.Checked = true;
				}

				//出错合并
				keyname1 = "SmartRun 2003";
				keyname2 = "CombineRun";
				keyvalue1 = "";
				keylength = 100;
				KeyIniPath = settingpath;
				GetPrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref combine, keylength, ref KeyIniPath);
				if ((string.CompareOrdinal(combine.Trim(), ("1" + '\0')) == 0))
				{
					dlgcheck.Checked = true;
				}

				//显示命令行
				keyname1 = "SmartRun 2003";
				keyname2 = "IncludeCmd";
				keyvalue1 = "";
				keylength = 100;
				KeyIniPath = settingpath;
				GetPrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref incmd, keylength, ref KeyIniPath);
				if ((string.CompareOrdinal(incmd.Trim(), ("1" + '\0')) == 0))
				{
					cmdcheck.Checked = true;
				}

				//	查看界面透明
				keyname1 = "SmartRun 2003";
				keyname2 = "TransparentInTask";
				keyvalue1 = "";
				keylength = 100;
				KeyIniPath = settingpath;
				GetPrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref optask, keylength, ref KeyIniPath);
				// Either transparency flag enables opbar; both flags share the single Opacity
				// value read last.
				if ((string.CompareOrdinal(optask.Trim(), ("1" + '\0')) == 0))
				{
					op1check.Checked = true;
					opbar.Enabled = true;
				}
				//主界面透明
				keyname1 = "SmartRun 2003";
				keyname2 = "TransparentInMain";
				keyvalue1 = "";
				keylength = 100;
				KeyIniPath = settingpath;
				GetPrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref opmain, keylength, ref KeyIniPath);
				if ((string.CompareOrdinal(opmain.Trim(), ("1" + '\0')) == 0))
				{
					op2check.Checked = true;
					opbar.Enabled = true;
				}

				//透明度
				keyname1 = "SmartRun 2003";
				keyname2 = "Opacity";
				keyvalue1 = "";
				keylength = 100;
				KeyIniPath = settingpath;
				GetPrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref opvalue, keylength, ref KeyIniPath);
				// A value that does not convert, or that lies outside opbar's Minimum..Maximum,
				// throws into the empty catch. Because Opacity is read last, that leaves only
				// opbar's value unchanged. An exception anywhere in the block skips the reads
				// after it, while options already applied stay set.
				opbar.Value = Convert.ToInt32(opvalue.Trim());
			}
			catch (Exception ex)
			{
			}
		}
		//读取或将列表内容保存到FileList.ini
		//在第一个参数真时，将清空列表框
		private void ReadList(bool ClearALL, string PathList)
		{
			// The file layout read here is the one WriteList writes. Section KeyTree holds
			// KeyCount, which is the index of the last entry, and keys Key0..KeyN, each holding an
			// entry's name. Each name is also a section with Name, Path, Args and WindowState
			// keys. With ClearALL false, the entries read are appended after the existing items.
			try
			{
				//真则清空
				if (ClearALL)
				{
					FileList.Items.Clear();
				}

				//pl指示有几项，从for到next控制读取项到列表
				string pl = new string(' ', 100);
				//写进去的目标
				ListViewItem toAdd;
				//原始读出的信息
				string theKey, keyPath, keyArgs, keyWin, keyname;
				//采用哪个节点
				string KeyIniPath;
				//目标变量
				string KeyIniPath2;


				//预设参数
				string keyname1 = "KeyTree";
				string keyname2 = "KeyCount";
				//还没有列表时按空列表（-1）读
				string keyvalue1 = "-1";
				keyname = new string(' ', 100);
				int keylength = 100;
				KeyIniPath = PathList;
				//读取列表计数值
				GetPrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref pl, keylength, ref KeyIniPath);
				//从0到总数循环写入列表
				for (int num = 0; num <= Convert.ToInt32(pl.Trim()); num++)
				{
					// The loop bound is inclusive: KeyCount 2 reads Key0, Key1 and Key2, and -1
					// reads nothing. Each entry gets fresh padded buffers because every read
					// replaces its buffer. Path and Args get 1024 characters, the others 100.
					toAdd = new ListViewItem();
					keyname = new string(' ', 100);
					keyPath = new string(' ', 1024);
					keyArgs = new string(' ', 1024);
					keyWin = new string(' ', 100);
					theKey = new string(' ', 100);

					// The ref wrapper needs variables, so locals take other roles here. KeyIniPath
					// carries the section name KeyTree and KeyIniPath2 the file path. In the calls
					// below, keyvalue1 carries the file path and keyname2 the empty default.
					KeyIniPath = "KeyTree";
					keyname2 = "Key" + Convert.ToString(num);
					keyvalue1 = "";
					keylength = 100;
					KeyIniPath2 = PathList; //目标变量
					GetPrivateProfileString(ref KeyIniPath, ref keyname2, ref keyvalue1, ref theKey, keylength, ref KeyIniPath2);

					keyname1 = "Name";
					keyname2 = "";
					keylength = 100;
					keyvalue1 = PathList; //目标变量
					// theKey goes in untrimmed as the section name. Native code reads the
					// marshalled string only up to the null that follows the name, so the padding
					// never reaches the lookup. Two entries with the same name share one section
					// and read back identical fields.
					GetPrivateProfileString(ref theKey, ref keyname1, ref keyname2, ref keyname, keylength, ref keyvalue1);

					keyname1 = "Path";
					keyname2 = "";
					keylength = 1024;
					keyvalue1 = PathList; //目标变量
					GetPrivateProfileString(ref theKey, ref keyname1, ref keyname2, ref keyPath, keylength, ref keyvalue1);

					keyname1 = "Args";
					keyname2 = "";
					keylength = 1024;
					keyvalue1 = PathList; //目标变量
					GetPrivateProfileString(ref theKey, ref keyname1, ref keyname2, ref keyArgs, keylength, ref keyvalue1);

					keyname1 = "WindowState";
					keyname2 = "";
					keylength = 100;
					keyvalue1 = PathList; //目标变量
					GetPrivateProfileString(ref theKey, ref keyname1, ref keyname2, ref keyWin, keylength, ref keyvalue1);

					//写入读到的内容
					toAdd.Text = keyname.Trim();
					// The SubItems are added in the FileList column order: path, arguments, window
					// state.
					toAdd.SubItems.Add(keyPath.Trim());
					toAdd.SubItems.Add(keyArgs.Trim());
					toAdd.SubItems.Add(keyWin.Trim());

					//添加
					FileList.Items.Add(toAdd);
				}
			}
			catch (Exception ex)
			{
				// Any exception lands here, for example a KeyCount that does not convert to a
				// number. Items added before the failure stay in the list, and ChangeIcon below
				// still runs.
				MessageBox.Show("SmartRun在试图打开应用程序列表时出现了错误，您的列表文件可能已经被损坏。如果您有备份，请使用导入、导出向导恢复您的程序列表。", "错误", MessageBoxButtons.OK, MessageBoxIcon.Error);
			}

			// Runs after both success and failure, so the icon indexes match whatever items are
			// now shown.
			ChangeIcon();
		}

		// 改变列表显示的图标
		private void ChangeIcon()
		{
			// Rebuilds IconList from scratch in item order so that image i is item i's icon. Item
			// positions change after a removal, which is why remove_Click calls this again.
			int index = 0;

			//清除图标列表
			IconList.Images.Clear();

			for (int i = 0; i <= FileList.Items.Count - 1; i++)
			{
				// The icon comes from the path column. Because index advances together with i, the
				// image count equals the item count when the loop ends.
				Icon Ico = ExtractIcon.GetIcon(FileList.Items[i].SubItems[1].Text, ExtractIcon.IconType.SmallIcon);

				IconList.Images.Add(Ico);
				FileList.Items[i].StateImageIndex = index;
				index = index + 1;

				Ico.Dispose();
			}

		}
		#endregion
		#region  高级模块的函数 
		/// <summary>
		/// Shell with Wait false returns at once and the form stays usable. A missing helper makes
		/// Shell throw, and the catch turns that into a message. Nothing here rereads the list
		/// afterwards, so a change a helper makes to the list file appears only after ReadList runs
		/// again, for example through Button2_Click.
		/// </summary>
		private void bakbutton_Click(System.Object sender, System.EventArgs e)
		{
			try
			{
				//启动备份向导并返回该程序，此结构可两次复用，下同
				Interaction.Shell(Application.StartupPath + "\\BackupWizard.exe", AppWinStyle.NormalFocus, false, -1);

			}
			catch (Exception ex)
			{
				MessageBox.Show("SmartRun 找不到备份/还原向导程序，请重新安装软件。", "错误", MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}
		#endregion
		#region  新建界面函数 
		/// <summary>
		/// Uses the same non-waiting launch pattern as bakbutton_Click, and FileList is likewise
		/// not refreshed when the helper finishes.
		/// </summary>
		private void way1_Click(System.Object sender, System.EventArgs e)
		{
			try
			{
				//启动 向导并返回该程序，此结构可两次复用，下同
				Interaction.Shell(Application.StartupPath + "\\AddWizard.exe", AppWinStyle.NormalFocus, false, -1);

			}
			catch (Exception ex)
			{
				MessageBox.Show("SmartRun 找不到添加新的程序标识程序，请重新安装软件。", "错误", MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		#endregion

		#region  确认退出函数 

		/// <summary>
		/// Exits without saving the option controls. List edits are not affected, because
		/// save_Click and remove_Click have already written the list file.
		/// </summary>
		private void cancel_Click(System.Object sender, System.EventArgs e)
		{
			if ((MessageBox.Show("您确定要退出SmartRun 管理模块么？", "询问", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes))
			{
				System.Windows.Forms.Application.Exit();
			}
		}
		#endregion


		#region  确认修改函数 
		// 确认修改
		private void accept_Click(System.Object sender, System.EventArgs e)
		{
			//开机启动的设置处理
			//读取注册表相应项
			if (runcheck.Checked)
			{
				// runf was opened read-only, so curf reopens Run writable just for this change,
				// and using closes that handle at once. Failures such as missing write access are
				// ignored, and the rest of the save continues.
				try
				{
					//只在写入时以可写方式打开，普通用户也能打开本窗口
					using (RegistryKey run = curf.OpenSubKey("Run", true))
						run.SetValue("SmartRun", Application.StartupPath + "\\SmartRun 2003.exe");
				}
				catch (Exception ex)
				{
				}
			}
			else
			{
				try
				{
					// DeleteValue without a flag throws when the value is absent, for example when
					// autostart was never on. The empty catch absorbs that, so unchecking works
					// either way.
					using (RegistryKey run = curf.OpenSubKey("Run", true))
						run.DeleteValue("SmartRun");
				}
				catch (Exception ex)
				{
				}
			}

			//写入各设置
			try
			{
				// Each option is written as its own key in one section. A failed write throws from
				// WritePrivateProfileString, and keys written before it stay changed.
				string settingpath = Application.StartupPath + "\\Settings\\Settings.set";
				//预设常量
				string keyname1;
				string keyname2;
				string keyvalue1;
				string KeyIniPath;

				// se1check selects one engine value and the other box selects the other.
				// changecheck maps them back by testing only for the second value.
				if ((se1check.Checked == true))
				{
					keyname1 = "SmartRun 2003";
					keyname2 = "SearchEngineer";
					keyvalue1 = "Baidu";
					KeyIniPath = settingpath;
					WritePrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref KeyIniPath);
				}
				else
				{
					keyname1 = "SmartRun 2003";
					keyname2 = "SearchEngineer";
					keyvalue1 = "Google";
					KeyIniPath = settingpath;
					WritePrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref KeyIniPath);
				}

				//写入各项设置
				if ((taskcheck.Checked == true))
				{
					keyname1 = "SmartRun 2003";
					keyname2 = "ShowTask";
					keyvalue1 = "1";
					KeyIniPath = settingpath;
					WritePrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref KeyIniPath);
				}
				else
				{
					keyname1 = "SmartRun 2003";
					keyname2 = "ShowTask";
					keyvalue1 = "0";
					KeyIniPath = settingpath;
					WritePrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref KeyIniPath);
				}

				//写入各项设置
				if ((hischeck.Checked == true))
				{
					keyname1 = "SmartRun 2003";
					keyname2 = "History";
					keyvalue1 = "1";
					KeyIniPath = settingpath;
					WritePrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref KeyIniPath);
				}
				else
				{
					keyname1 = "SmartRun 2003";
					keyname2 = "History";
					keyvalue1 = "0";
					KeyIniPath = settingpath;
					WritePrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref KeyIniPath);
				}

				//写入各项设置
				if ((wavcheck.Checked == true))
				{
					keyname1 = "SmartRun 2003";
					keyname2 = "PlayWave";
					keyvalue1 = "1";
					KeyIniPath = settingpath;
					WritePrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref KeyIniPath);
				}
				else
				{
					keyname1 = "SmartRun 2003";
					keyname2 = "PlayWave";
					keyvalue1 = "0";
					KeyIniPath = settingpath;
					WritePrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref KeyIniPath);
				}

				//写入各项设置
				if ((dlgcheck.Checked == true))
				{
					keyname1 = "SmartRun 2003";
					keyname2 = "CombineRun";
					keyvalue1 = "1";
					KeyIniPath = settingpath;
					WritePrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref KeyIniPath);
				}
				else
				{
					keyname1 = "SmartRun 2003";
					keyname2 = "CombineRun";
					keyvalue1 = "0";
					KeyIniPath = settingpath;
					WritePrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref KeyIniPath);
				}

				//写入各项设置
				if ((cmdcheck.Checked == true))
				{
					keyname1 = "SmartRun 2003";
					keyname2 = "IncludeCmd";
					keyvalue1 = "1";
					KeyIniPath = settingpath;
					WritePrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref KeyIniPath);
				}
				else
				{
					keyname1 = "SmartRun 2003";
					keyname2 = "IncludeCmd";
					keyvalue1 = "0";
					KeyIniPath = settingpath;
					WritePrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref KeyIniPath);
				}

				//写入各项设置
				if ((op2check.Checked == true))
				{
					keyname1 = "SmartRun 2003";
					keyname2 = "TransparentInMain";
					keyvalue1 = "1";
					KeyIniPath = settingpath;
					WritePrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref KeyIniPath);

					keyname1 = "SmartRun 2003";
					keyname2 = "Opacity";
					keyvalue1 = Convert.ToString(opbar.Value);
					KeyIniPath = settingpath;
					WritePrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref KeyIniPath);
				}
				else
				{
					keyname1 = "SmartRun 2003";
					keyname2 = "TransparentInMain";
					keyvalue1 = "0";
					KeyIniPath = settingpath;
					WritePrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref KeyIniPath);
				}
				//写入各项设置
				if ((op1check.Checked == true))
				{
					keyname1 = "SmartRun 2003";
					keyname2 = "TransparentInTask";
					keyvalue1 = "1";
					KeyIniPath = settingpath;
					WritePrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref KeyIniPath);

					keyname1 = "SmartRun 2003";
					keyname2 = "Opacity";
					keyvalue1 = Convert.ToString(opbar.Value);
					KeyIniPath = settingpath;
					WritePrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref KeyIniPath);
				}
				else
				{
					keyname1 = "SmartRun 2003";
					keyname2 = "TransparentInTask";
					keyvalue1 = "0";
					KeyIniPath = settingpath;
					WritePrivateProfileString(ref keyname1, ref keyname2, ref keyvalue1, ref KeyIniPath);
				}
			}
			catch (Exception ex)
			{
				// When a setting write fails, the form stays open and the list is not rewritten,
				// so the user can retry.
				MessageBox.Show("SmartRun在试图写入设置文件时出现了错误。请确定您有读写文件的权利，并保证目标磁盘上有足够的剩余空间。", "错误", MessageBoxButtons.OK, MessageBoxIcon.Error);
				return;
			}
			//改写列表选项
			WriteList(Application.StartupPath + "\\UserDate\\FileList.srl");
			// WriteList handles its own errors and does not throw, so the application exits even
			// if the list could not be saved.
			Application.Exit();
		}
		#endregion

		#region  高级修改界面函数 

		/// <summary>
		/// remove is enabled only while an item is selected (see FileList_SelectedIndexChanged),
		/// and this acts on FocusedItem. Icons are rebuilt because later items shift down one
		/// index: removing the second of three moves the third to index 1. The file is then
		/// rewritten at once.
		/// </summary>
		private void remove_Click(System.Object sender, System.EventArgs e)
		{
			//移除项
			FileList.FocusedItem.Remove();
			//更改目标
			ChangeIcon();

			//改写列表选项
			WriteList(Application.StartupPath + "\\UserDate\\FileList.srl");
		}

		/// <summary>
		/// Remove and edit both act on FocusedItem, so they are enabled only while at least one
		/// item is selected.
		/// </summary>
		private void FileList_SelectedIndexChanged(System.Object sender, System.EventArgs e)
		{
			//何时打开移除按钮与修改按钮
			if ((FileList.SelectedItems.Count != 0))
			{
				remove.Enabled = true;
				edit.Enabled = true;
			}
			else
			{
				remove.Enabled = false;
				edit.Enabled = false;
			}
		}
		//将列表内容写入FileList.ini
		private void WriteList(string WriteTo)
		{
			// Writes into the existing file without clearing it. Sections of removed or renamed
			// entries stay in the file, but ReadList never reaches them because it reads only Key0
			// through KeyCount.
			try
			{
				//循环指示
				int m;
				//列表项
				ListViewItem item;
				//为写入初始化缓冲池
				string sSection = "KeyTree";

				//写入记录数目
				string sKeyName = "KeyCount";
				// KeyCount is the last index, not the count. Three items write "2" and an empty
				// list writes "-1", which ReadList turns back into three reads or none.
				string sKeyTemp = Convert.ToString(FileList.Items.Count - 1);
				string sFile = WriteTo;
				WritePrivateProfileString(ref sSection, ref sKeyName, ref sKeyTemp, ref sFile);

				for (m = 0; m <= FileList.Items.Count - 1; m++)
				{
					//在列表中“Key”+m：决绝对路径
					sSection = "KeyTree";
					// The item name serves both as the KeyN value and as its section name. Two
					// items with the same name therefore write into one section, and the later
					// item's fields win.
					sKeyName = "Key" + Convert.ToString(m);
					item = FileList.Items[m];
					sKeyTemp = item.Text;
					sFile = WriteTo;
					WritePrivateProfileString(ref sSection, ref sKeyName, ref sKeyTemp, ref sFile);

					//写入Name
					sSection = item.Text;
					sKeyName = "Name";
					sKeyTemp = item.Text;
					sFile = WriteTo;
					WritePrivateProfileString(ref sSection, ref sKeyName, ref sKeyTemp, ref sFile);
					//写入Path
					sSection = item.Text;
					sKeyName = "Path";
					sKeyTemp = item.SubItems[1].Text;
					sFile = WriteTo;
					WritePrivateProfileString(ref sSection, ref sKeyName, ref sKeyTemp, ref sFile);

					//写入命令行
					sSection = item.Text;
					sKeyName = "Args";
					sKeyTemp = item.SubItems[2].Text;
					sFile = WriteTo;
					WritePrivateProfileString(ref sSection, ref sKeyName, ref sKeyTemp, ref sFile);

					//写入窗口状态
					sSection = item.Text;
					sKeyName = "WindowState";
					sKeyTemp = item.SubItems[3].Text;
					sFile = WriteTo;
					WritePrivateProfileString(ref sSection, ref sKeyName, ref sKeyTemp, ref sFile);
				}
			}
			catch (Exception ex)
			{
				MessageBox.Show("SmartRun在试图写入应用程序列表时出现了错误。请确定您有读写文件的权利，并保证目标磁盘上有足够的剩余空间。", "错误", MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}
		#endregion

		#region  修改向导函数 
		/// <summary>
		/// Assigning the text boxes fires their TextChanged handlers, which set save's state and
		/// rebuild IconList2 from the path. accept, cancel and the menu labels are disabled, so the
		/// panel can be left only through save_Click or Button1_Click, which re-enable them.
		/// </summary>
		private void edit_Click(System.Object sender, System.EventArgs e)
		{
			//载入修改界面
			p6.BringToFront();

			//将变量代入文本框
			accept.Enabled = false;
			cancel.Enabled = false;
			nameit.Text = FileList.FocusedItem.Text;
			pathit.Text = FileList.FocusedItem.SubItems[1].Text;
			argsit.Text = FileList.FocusedItem.SubItems[2].Text;
			funcit.Text = FileList.FocusedItem.SubItems[3].Text;
			GroupBox1.Text = nameit.Text + "  的属性";
			// This icon is added after any icon pathit_TextChanged already added. iconl shows
			// index 0, the first icon added since the last clear.
			Icon Ico = ExtractIcon.GetIcon(pathit.Text, ExtractIcon.IconType.LargeIcon);
			IconList2.Images.Add(Ico);

			iconl.ImageIndex = 0;
			Ico.Dispose();

			//控件禁用
			cap.Text = edit.Text;
			tip.Text = "重新设置您的标识属性";
			helpcenter.Enabled = false;
			ManageName.Enabled = false;
			AddName.Enabled = false;
			Advanced.Enabled = false;
			updatenow.Enabled = false;
		}

		/// <summary>
		/// Writes the text boxes back into the focused item, the one edit_Click loaded. A blank
		/// arguments box becomes a placeholder text rather than an empty column. The method then
		/// restores the list panel and saves the list file immediately.
		/// </summary>
		private void save_Click(System.Object sender, System.EventArgs e)
		{
			//将文本框中的设置写入列表
			FileList.FocusedItem.Text = nameit.Text;
			FileList.FocusedItem.SubItems[1].Text = pathit.Text;
			if ((string.CompareOrdinal(argsit.Text.Trim(), "") == 0))
			{
				FileList.FocusedItem.SubItems[2].Text = "(无)";
			}
			else
			{
				FileList.FocusedItem.SubItems[2].Text = argsit.Text;
			}
			FileList.FocusedItem.SubItems[3].Text = funcit.Text;

			// Clears the edit preview so the next edit starts again at index 0, and rebuilds
			// FileList's icons because the path may have changed.
			IconList2.Images.Clear();
			ChangeIcon();
			p2.BringToFront();

			accept.Enabled = true;
			cancel.Enabled = true;
			helpcenter.Enabled = true;
			ManageName.Enabled = true;
			AddName.Enabled = true;
			Advanced.Enabled = true;
			updatenow.Enabled = true;

			cap.Text = ManageName.Text;
			tip.Text = "察看现有的程序标识，并对其进行修改。";

			//改写文件存储信息
			WriteList(Application.StartupPath + "\\UserDate\\FileList.srl");
		}

		/// <summary>
		/// Leaves the edit panel without touching the focused item. The text box contents are
		/// simply replaced the next time an edit loads values.
		/// </summary>
		private void Button1_Click(System.Object sender, System.EventArgs e)
		{
			accept.Enabled = true;
			cancel.Enabled = true;
			IconList2.Images.Clear();

			cap.Text = ManageName.Text;
			tip.Text = "察看现有的程序标识，并对其进行修改。";
			helpcenter.Enabled = true;
			ManageName.Enabled = true;
			AddName.Enabled = true;
			Advanced.Enabled = true;
			updatenow.Enabled = true;
			p2.BringToFront();
		}

		/// <summary>
		/// The chosen file goes into pathit, and pathit_TextChanged then updates save and the
		/// preview icon. FileIndex keeps the chosen filter index, which OpenFileDialog counts from
		/// 1.
		/// </summary>
		private void Browse_Click(System.Object sender, System.EventArgs e)
		{
			//在文件对话框按下OK键
			if ((FileChoice.ShowDialog() == DialogResult.OK))
			{
				//提取所得文件的名称
				string name = FileChoice.FileName;
				if ((name.Length != 0))
				{
					//取得索引号
					FileIndex = FileChoice.FilterIndex;
					try
					{
						//填入新的路径
						pathit.Text = name;
					}
					catch (Exception ex)
					{
						MessageBox.Show(string.Format("您选择的文件名称是无效的", name), "错误", MessageBoxButtons.OK, MessageBoxIcon.Warning);
					}
				}
			}
		}

		/// <summary>
		/// Save is disabled while the path is blank or only whitespace. Each of the three box
		/// handlers checks only its own box, so the box changed last decides save's state. The
		/// preview icon is then rebuilt so that iconl's index 0 always shows the current path.
		/// </summary>
		private void pathit_TextChanged(System.Object sender, System.EventArgs e)
		{
			if ((string.CompareOrdinal(pathit.Text.Trim(), "") == 0))
			{
				save.Enabled = false;
			}
			else
			{
				save.Enabled = true;
			}

			//向列表内重新生成图标
			IconList2.Images.Clear();
			Icon Ico = ExtractIcon.GetIcon(pathit.Text, ExtractIcon.IconType.LargeIcon);
			IconList2.Images.Add(Ico);

			iconl.ImageIndex = 0;
			Ico.Dispose();
		}

		/// <summary>
		/// Repeats the blank-path check from pathit_TextChanged on each key release.
		/// </summary>
		private void pathit_KeyUp(System.Object sender, System.Windows.Forms.KeyEventArgs e)
		{
			if ((string.CompareOrdinal(pathit.Text.Trim(), "") == 0))
			{
				save.Enabled = false;
			}
			else
			{
				save.Enabled = true;
			}
		}

		/// <summary>
		/// The window-state box follows the same blank rule. Choosing an entry from the combo box
		/// also changes Text and fires this handler.
		/// </summary>
		private void funcit_TextChanged(System.Object sender, System.EventArgs e)
		{
			if ((string.CompareOrdinal(funcit.Text.Trim(), "") == 0))
			{
				save.Enabled = false;
			}
			else
			{
				save.Enabled = true;
			}
		}
		private void funcit_KeyUp(System.Object sender, System.Windows.Forms.KeyEventArgs e)
		{
			if ((string.CompareOrdinal(funcit.Text.Trim(), "") == 0))
			{
				save.Enabled = false;
			}
			else
			{
				save.Enabled = true;
			}
		}

		/// <summary>
		/// Besides the blank check, this keeps the group box title in step with the typed name.
		/// </summary>
		private void nameit_TextChanged(System.Object sender, System.EventArgs e)
		{
			if ((string.CompareOrdinal(nameit.Text.Trim(), "") == 0))
			{
				save.Enabled = false;
			}
			else
			{
				save.Enabled = true;
			}
			GroupBox1.Text = nameit.Text + "  的属性";
		}
		private void nameit_KeyUp(System.Object sender, System.Windows.Forms.KeyEventArgs e)
		{
			if ((string.CompareOrdinal(nameit.Text.Trim(), "") == 0))
			{
				save.Enabled = false;
			}
			else
			{
				save.Enabled = true;
			}
		}
		#endregion

		#region  设置界面的文件列表函数 
		/// <summary>
		/// Performs the same steps as edit_Click, but only when an item is selected, since a
		/// double-click can land on empty space with nothing selected.
		/// </summary>
		private void FileList_DoubleClick(System.Object sender, System.EventArgs e)
		{
			if ((FileList.SelectedItems.Count != 0))
			{
				//载入修改界面
				p6.BringToFront();

				//代入变量
				accept.Enabled = false;
				cancel.Enabled = false;
				nameit.Text = FileList.FocusedItem.Text;
				pathit.Text = FileList.FocusedItem.SubItems[1].Text;
				argsit.Text = FileList.FocusedItem.SubItems[2].Text;
				funcit.Text = FileList.FocusedItem.SubItems[3].Text;
				GroupBox1.Text = nameit.Text + "  的属性";
				Icon Ico = ExtractIcon.GetIcon(pathit.Text, ExtractIcon.IconType.LargeIcon);
				IconList2.Images.Add(Ico);

				iconl.ImageIndex = 0;
				Ico.Dispose();

				//禁用
				cap.Text = edit.Text;
				tip.Text = "重新设置您的标识属性";
				helpcenter.Enabled = false;
				ManageName.Enabled = false;
				AddName.Enabled = false;
				Advanced.Enabled = false;
				updatenow.Enabled = false;
			}
		}
		#endregion
		/// <summary>
		/// Rereads the list file and replaces every item, dropping in-memory changes that were not
		/// yet written. ReadList also rebuilds the icons.
		/// </summary>
		private void Button2_Click(System.Object sender, System.EventArgs e)
		{
			ReadList(true, Application.StartupPath + "\\UserDate\\FileList.srl");
		}

		/// <summary>
		/// Opens a fixed web address with the shell's default handler.
		/// </summary>
		private void LinkLabel1_LinkClicked(System.Object sender, System.Windows.Forms.LinkLabelLinkClickedEventArgs e)
		{
			System.Diagnostics.Process.Start("http://203.0.113.35/club/smartrun/index.html");
		}

		/// <summary>
		/// Starts the tour helper with the same non-waiting Shell pattern as bakbutton_Click.
		/// </summary>
		private void Button5_Click(System.Object sender, System.EventArgs e)
		{
			try
			{
				//启动帮助向导
				Interaction.Shell(Application.StartupPath + "\\Tour.exe", AppWinStyle.NormalFocus, false, -1);

			}
			catch (Exception ex)
			{
				MessageBox.Show("SmartRun 找不到导游程序，请重新安装软件。", "错误", MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		/// <summary>
		/// Shared by op1check and op2check. The bar is enabled while either transparency option is
		/// on, because both use the single Opacity value. The | operator evaluates both sides,
		/// which here only reads both Checked states.
		/// </summary>
		private void op1check_CheckedChanged(System.Object sender, System.EventArgs e)
		{
			if (op1check.Checked | op2check.Checked)
			{
				opbar.Enabled = true;
			}
			else
			{
				opbar.Enabled = false;
			}
		}

	}
}
