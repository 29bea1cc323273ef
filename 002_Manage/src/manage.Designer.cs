namespace Manage
{
	partial class manage
	{
		//此调用是 Windows 窗体设计器所必需的；属性形式的控件经属性赋值，事件由属性挂接。
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			this.Panel1 = new System.Windows.Forms.Panel();
			this.helpcenter = new System.Windows.Forms.Label();
			this.ManageName = new System.Windows.Forms.Label();
			this.AddName = new System.Windows.Forms.Label();
			this.Advanced = new System.Windows.Forms.Label();
			this.updatenow = new System.Windows.Forms.Label();
			this.Panel2 = new System.Windows.Forms.Panel();
			this.cap = new System.Windows.Forms.Label();
			this.tip = new System.Windows.Forms.Label();
			this.PictureBox1 = new System.Windows.Forms.PictureBox();
			this.Panel3 = new System.Windows.Forms.Panel();
			this.accept = new System.Windows.Forms.Button();
			this.cancel = new System.Windows.Forms.Button();
			this.Panel5 = new System.Windows.Forms.Panel();
			this.Panel4 = new System.Windows.Forms.Panel();
			this.p1 = new System.Windows.Forms.Panel();
			this.Button5 = new System.Windows.Forms.Button();
			this.PictureBox2 = new System.Windows.Forms.PictureBox();
			this.p2 = new System.Windows.Forms.Panel();
			this.FileList = new System.Windows.Forms.ListView();
			this.ColumnHeader1 = new System.Windows.Forms.ColumnHeader();
			this.ColumnHeader2 = new System.Windows.Forms.ColumnHeader();
			this.ColumnHeader3 = new System.Windows.Forms.ColumnHeader();
			this.ColumnHeader4 = new System.Windows.Forms.ColumnHeader();
			this.IconList = new System.Windows.Forms.ImageList(this.components);
			this.remove = new System.Windows.Forms.Button();
			this.edit = new System.Windows.Forms.Button();
			this.Button2 = new System.Windows.Forms.Button();
			this.p3 = new System.Windows.Forms.Panel();
			this.way1 = new System.Windows.Forms.Button();
			this.bakbutton = new System.Windows.Forms.Button();
			this.PictureBox3 = new System.Windows.Forms.PictureBox();
			this.p4 = new System.Windows.Forms.Panel();
			this.runcheck = new System.Windows.Forms.CheckBox();
			this.GroupBox3 = new System.Windows.Forms.GroupBox();
			this.se1check = new System.Windows.Forms.RadioButton();
			this.se2check = new System.Windows.Forms.RadioButton();
			this.taskcheck = new System.Windows.Forms.CheckBox();
			this.hischeck = new System.Windows.Forms.CheckBox();
			this.wavcheck = new System.Windows.Forms.CheckBox();
			this.dlgcheck = new System.Windows.Forms.CheckBox();
			this.cmdcheck = new System.Windows.Forms.CheckBox();
			this.GroupBox2 = new System.Windows.Forms.GroupBox();
			this.op1check = new System.Windows.Forms.CheckBox();
			this.op2check = new System.Windows.Forms.CheckBox();
			this.Label10 = new System.Windows.Forms.Label();
			this.opbar = new System.Windows.Forms.TrackBar();
			this.p5 = new System.Windows.Forms.Panel();
			this.LinkLabel1 = new System.Windows.Forms.LinkLabel();
			this.p6 = new System.Windows.Forms.Panel();
			this.GroupBox1 = new System.Windows.Forms.GroupBox();
			this.Label21 = new System.Windows.Forms.Label();
			this.nameit = new System.Windows.Forms.TextBox();
			this.Label22 = new System.Windows.Forms.Label();
			this.pathit = new System.Windows.Forms.TextBox();
			this.Browse = new System.Windows.Forms.Button();
			this.Label23 = new System.Windows.Forms.Label();
			this.argsit = new System.Windows.Forms.TextBox();
			this.Label24 = new System.Windows.Forms.Label();
			this.funcit = new System.Windows.Forms.ComboBox();
			this.iconl = new System.Windows.Forms.Label();
			this.IconList2 = new System.Windows.Forms.ImageList(this.components);
			this.save = new System.Windows.Forms.Button();
			this.Button1 = new System.Windows.Forms.Button();
			this.FileChoice = new System.Windows.Forms.OpenFileDialog();
			((System.ComponentModel.ISupportInitialize)(this.opbar)).BeginInit();
			this.SuspendLayout();
			//
			// Panel1: 深色菜单栏
			//
			this.Panel1.BackColor = System.Drawing.Color.FromArgb(36, 60, 110);
			this.Panel1.Controls.Add(this.helpcenter);
			this.Panel1.Controls.Add(this.ManageName);
			this.Panel1.Controls.Add(this.AddName);
			this.Panel1.Controls.Add(this.Advanced);
			this.Panel1.Controls.Add(this.updatenow);
			this.Panel1.Dock = System.Windows.Forms.DockStyle.Left;
			this.Panel1.Name = "Panel1";
			this.Panel1.Size = new System.Drawing.Size(110, 420);
			this.helpcenter.Location = new System.Drawing.Point(0, 24);
			this.helpcenter.Name = "helpcenter";
			this.helpcenter.Text = "帮助中心";
			this.ManageName.Location = new System.Drawing.Point(0, 56);
			this.ManageName.Name = "ManageName";
			this.ManageName.Text = "管理标识";
			this.AddName.Location = new System.Drawing.Point(0, 88);
			this.AddName.Name = "AddName";
			this.AddName.Text = "向导";
			this.Advanced.Location = new System.Drawing.Point(0, 120);
			this.Advanced.Name = "Advanced";
			this.Advanced.Text = "选项";
			this.updatenow.Location = new System.Drawing.Point(0, 152);
			this.updatenow.Name = "updatenow";
			this.updatenow.Text = "更新";
			foreach (System.Windows.Forms.Label menu in new System.Windows.Forms.Label[] { this.helpcenter, this.ManageName, this.AddName, this.Advanced, this.updatenow })
			{
				menu.ForeColor = System.Drawing.Color.White;
				menu.Size = new System.Drawing.Size(110, 26);
				menu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			}
			//
			// Panel2: 标题 cap / tip
			//
			this.Panel2.BackColor = System.Drawing.Color.White;
			this.Panel2.Controls.Add(this.cap);
			this.Panel2.Controls.Add(this.tip);
			this.Panel2.Controls.Add(this.PictureBox1);
			this.Panel2.Dock = System.Windows.Forms.DockStyle.Top;
			this.Panel2.Name = "Panel2";
			this.Panel2.Size = new System.Drawing.Size(450, 60);
			this.cap.Font = new System.Drawing.Font("新宋体", 10.5F, System.Drawing.FontStyle.Bold);
			this.cap.Location = new System.Drawing.Point(16, 10);
			this.cap.Name = "cap";
			this.cap.Size = new System.Drawing.Size(370, 20);
			this.tip.Location = new System.Drawing.Point(16, 34);
			this.tip.Name = "tip";
			this.tip.Size = new System.Drawing.Size(370, 20);
			this.PictureBox1.Dock = System.Windows.Forms.DockStyle.Right;
			this.PictureBox1.Name = "PictureBox1";
			this.PictureBox1.Size = new System.Drawing.Size(60, 60);
			//
			// Panel3: accept / cancel；Panel5 为分隔线
			//
			this.Panel3.Controls.Add(this.accept);
			this.Panel3.Controls.Add(this.cancel);
			this.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.Panel3.Name = "Panel3";
			this.Panel3.Size = new System.Drawing.Size(450, 44);
			this.accept.Location = new System.Drawing.Point(270, 10);
			this.accept.Name = "accept";
			this.accept.Size = new System.Drawing.Size(80, 24);
			this.accept.Text = "确定";
			this.cancel.Location = new System.Drawing.Point(360, 10);
			this.cancel.Name = "cancel";
			this.cancel.Size = new System.Drawing.Size(80, 24);
			this.cancel.Text = "取消";
			this.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.Panel5.Name = "Panel5";
			this.Panel5.Size = new System.Drawing.Size(450, 2);
			//
			// Panel4: 页面 p1..p6 叠放在同一处
			//
			this.Panel4.Controls.Add(this.p1);
			this.Panel4.Controls.Add(this.p2);
			this.Panel4.Controls.Add(this.p3);
			this.Panel4.Controls.Add(this.p4);
			this.Panel4.Controls.Add(this.p5);
			this.Panel4.Controls.Add(this.p6);
			this.Panel4.Dock = System.Windows.Forms.DockStyle.Fill;
			this.Panel4.Name = "Panel4";
			foreach (System.Windows.Forms.Panel page in new System.Windows.Forms.Panel[] { this.p1, this.p2, this.p3, this.p4, this.p5, this.p6 })
			{
				page.Dock = System.Windows.Forms.DockStyle.Fill;
			}
			//
			// p1: 欢迎
			//
			this.p1.Controls.Add(this.Button5);
			this.p1.Controls.Add(this.PictureBox2);
			this.p1.Name = "p1";
			this.Button5.Location = new System.Drawing.Point(24, 24);
			this.Button5.Name = "Button5";
			this.Button5.Size = new System.Drawing.Size(100, 26);
			this.Button5.Text = "导游";
			this.PictureBox2.Location = new System.Drawing.Point(360, 24);
			this.PictureBox2.Name = "PictureBox2";
			this.PictureBox2.Size = new System.Drawing.Size(64, 64);
			//
			// p2: 程序标识列表
			//
			this.p2.Controls.Add(this.FileList);
			this.p2.Controls.Add(this.remove);
			this.p2.Controls.Add(this.edit);
			this.p2.Controls.Add(this.Button2);
			this.p2.Name = "p2";
			this.FileList.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] { this.ColumnHeader1, this.ColumnHeader2, this.ColumnHeader3, this.ColumnHeader4 });
			this.FileList.FullRowSelect = true;
			this.FileList.HideSelection = false;
			this.FileList.Location = new System.Drawing.Point(12, 10);
			this.FileList.MultiSelect = false;
			this.FileList.Name = "FileList";
			this.FileList.Size = new System.Drawing.Size(426, 236);
			this.FileList.StateImageList = this.IconList;
			this.FileList.View = System.Windows.Forms.View.Details;
			this.ColumnHeader1.Text = "名称";
			this.ColumnHeader1.Width = 90;
			this.ColumnHeader2.Text = "路径";
			this.ColumnHeader2.Width = 160;
			this.ColumnHeader3.Text = "命令行";
			this.ColumnHeader3.Width = 80;
			this.ColumnHeader4.Text = "窗口状态";
			this.ColumnHeader4.Width = 80;
			this.IconList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit;
			this.IconList.ImageSize = new System.Drawing.Size(16, 16);
			this.remove.Enabled = false;
			this.remove.Location = new System.Drawing.Point(12, 254);
			this.remove.Name = "remove";
			this.remove.Size = new System.Drawing.Size(80, 24);
			this.remove.Text = "移除";
			this.edit.Enabled = false;
			this.edit.Location = new System.Drawing.Point(100, 254);
			this.edit.Name = "edit";
			this.edit.Size = new System.Drawing.Size(80, 24);
			this.edit.Text = "修改";
			this.Button2.Location = new System.Drawing.Point(358, 254);
			this.Button2.Name = "Button2";
			this.Button2.Size = new System.Drawing.Size(80, 24);
			this.Button2.Text = "刷新";
			//
			// p3: 向导
			//
			this.p3.Controls.Add(this.way1);
			this.p3.Controls.Add(this.bakbutton);
			this.p3.Controls.Add(this.PictureBox3);
			this.p3.Name = "p3";
			this.way1.Location = new System.Drawing.Point(24, 24);
			this.way1.Name = "way1";
			this.way1.Size = new System.Drawing.Size(180, 28);
			this.way1.Text = "添加新的程序标识";
			this.bakbutton.Location = new System.Drawing.Point(24, 64);
			this.bakbutton.Name = "bakbutton";
			this.bakbutton.Size = new System.Drawing.Size(180, 28);
			this.bakbutton.Text = "备份/还原向导";
			this.PictureBox3.Location = new System.Drawing.Point(360, 24);
			this.PictureBox3.Name = "PictureBox3";
			this.PictureBox3.Size = new System.Drawing.Size(64, 64);
			//
			// p4: 选项
			//
			this.p4.Controls.Add(this.runcheck);
			this.p4.Controls.Add(this.GroupBox3);
			this.p4.Controls.Add(this.taskcheck);
			this.p4.Controls.Add(this.hischeck);
			this.p4.Controls.Add(this.wavcheck);
			this.p4.Controls.Add(this.dlgcheck);
			this.p4.Controls.Add(this.cmdcheck);
			this.p4.Controls.Add(this.GroupBox2);
			this.p4.Name = "p4";
			this.runcheck.Location = new System.Drawing.Point(16, 6);
			this.runcheck.Name = "runcheck";
			this.runcheck.Size = new System.Drawing.Size(200, 22);
			this.runcheck.Text = "开机启动";
			this.GroupBox3.Controls.Add(this.se1check);
			this.GroupBox3.Controls.Add(this.se2check);
			this.GroupBox3.Location = new System.Drawing.Point(16, 30);
			this.GroupBox3.Name = "GroupBox3";
			this.GroupBox3.Size = new System.Drawing.Size(420, 46);
			this.GroupBox3.Text = "引擎选择";
			this.se1check.Location = new System.Drawing.Point(12, 18);
			this.se1check.Name = "se1check";
			this.se1check.Size = new System.Drawing.Size(120, 22);
			this.se1check.Text = "Baidu";
			this.se2check.Location = new System.Drawing.Point(150, 18);
			this.se2check.Name = "se2check";
			this.se2check.Size = new System.Drawing.Size(120, 22);
			this.se2check.Text = "Google";
			this.taskcheck.Location = new System.Drawing.Point(16, 82);
			this.taskcheck.Name = "taskcheck";
			this.taskcheck.Text = "显示任务";
			this.hischeck.Location = new System.Drawing.Point(230, 82);
			this.hischeck.Name = "hischeck";
			this.hischeck.Text = "查看历史";
			this.wavcheck.Location = new System.Drawing.Point(16, 106);
			this.wavcheck.Name = "wavcheck";
			this.wavcheck.Text = "播放声音";
			this.dlgcheck.Location = new System.Drawing.Point(230, 106);
			this.dlgcheck.Name = "dlgcheck";
			this.dlgcheck.Text = "出错合并";
			this.cmdcheck.Location = new System.Drawing.Point(16, 130);
			this.cmdcheck.Name = "cmdcheck";
			this.cmdcheck.Text = "显示命令行";
			foreach (System.Windows.Forms.CheckBox option in new System.Windows.Forms.CheckBox[] { this.taskcheck, this.hischeck, this.wavcheck, this.dlgcheck, this.cmdcheck })
			{
				option.Size = new System.Drawing.Size(200, 22);
			}
			this.GroupBox2.Controls.Add(this.op1check);
			this.GroupBox2.Controls.Add(this.op2check);
			this.GroupBox2.Controls.Add(this.Label10);
			this.GroupBox2.Controls.Add(this.opbar);
			this.GroupBox2.Location = new System.Drawing.Point(16, 156);
			this.GroupBox2.Name = "GroupBox2";
			this.GroupBox2.Size = new System.Drawing.Size(420, 110);
			this.op1check.Location = new System.Drawing.Point(12, 16);
			this.op1check.Name = "op1check";
			this.op1check.Size = new System.Drawing.Size(180, 22);
			this.op1check.Text = "查看界面透明";
			this.op2check.Location = new System.Drawing.Point(214, 16);
			this.op2check.Name = "op2check";
			this.op2check.Size = new System.Drawing.Size(180, 22);
			this.op2check.Text = "主界面透明";
			this.Label10.Location = new System.Drawing.Point(12, 50);
			this.Label10.Name = "Label10";
			this.Label10.Size = new System.Drawing.Size(60, 20);
			this.Label10.Text = "透明度：";
			this.opbar.Enabled = false;
			this.opbar.Location = new System.Drawing.Point(76, 44);
			this.opbar.Maximum = 100;
			this.opbar.Name = "opbar";
			this.opbar.Size = new System.Drawing.Size(330, 45);
			this.opbar.TickFrequency = 10;
			//
			// p5: 更新
			//
			this.p5.Controls.Add(this.LinkLabel1);
			this.p5.Name = "p5";
			this.LinkLabel1.Location = new System.Drawing.Point(24, 24);
			this.LinkLabel1.Name = "LinkLabel1";
			this.LinkLabel1.Size = new System.Drawing.Size(300, 20);
			this.LinkLabel1.Text = "SmartRun 的产品主页";
			//
			// p6: 标识属性
			//
			this.p6.Controls.Add(this.GroupBox1);
			this.p6.Controls.Add(this.save);
			this.p6.Controls.Add(this.Button1);
			this.p6.Name = "p6";
			this.GroupBox1.Controls.Add(this.Label21);
			this.GroupBox1.Controls.Add(this.nameit);
			this.GroupBox1.Controls.Add(this.Label22);
			this.GroupBox1.Controls.Add(this.pathit);
			this.GroupBox1.Controls.Add(this.Browse);
			this.GroupBox1.Controls.Add(this.Label23);
			this.GroupBox1.Controls.Add(this.argsit);
			this.GroupBox1.Controls.Add(this.Label24);
			this.GroupBox1.Controls.Add(this.funcit);
			this.GroupBox1.Controls.Add(this.iconl);
			this.GroupBox1.Location = new System.Drawing.Point(12, 8);
			this.GroupBox1.Name = "GroupBox1";
			this.GroupBox1.Size = new System.Drawing.Size(426, 236);
			this.Label21.Location = new System.Drawing.Point(12, 28);
			this.Label21.Name = "Label21";
			this.Label21.Text = "名称：";
			this.nameit.Location = new System.Drawing.Point(90, 26);
			this.nameit.Name = "nameit";
			this.nameit.Size = new System.Drawing.Size(220, 21);
			this.Label22.Location = new System.Drawing.Point(12, 64);
			this.Label22.Name = "Label22";
			this.Label22.Text = "路径：";
			this.pathit.Location = new System.Drawing.Point(90, 62);
			this.pathit.Name = "pathit";
			this.pathit.Size = new System.Drawing.Size(220, 21);
			this.Browse.Location = new System.Drawing.Point(318, 60);
			this.Browse.Name = "Browse";
			this.Browse.Size = new System.Drawing.Size(72, 24);
			this.Browse.Text = "浏览...";
			this.Label23.Location = new System.Drawing.Point(12, 100);
			this.Label23.Name = "Label23";
			this.Label23.Text = "命令行：";
			this.argsit.Location = new System.Drawing.Point(90, 98);
			this.argsit.Name = "argsit";
			this.argsit.Size = new System.Drawing.Size(220, 21);
			this.Label24.Location = new System.Drawing.Point(12, 136);
			this.Label24.Name = "Label24";
			this.Label24.Text = "窗口状态：";
			foreach (System.Windows.Forms.Label caption in new System.Windows.Forms.Label[] { this.Label21, this.Label22, this.Label23, this.Label24 })
			{
				caption.Size = new System.Drawing.Size(76, 20);
			}
			this.funcit.Items.AddRange(new object[] { "最大化", "最小化", "正常", "隐藏" });
			this.funcit.Location = new System.Drawing.Point(90, 134);
			this.funcit.Name = "funcit";
			this.funcit.Size = new System.Drawing.Size(120, 21);
			this.iconl.ImageList = this.IconList2;
			this.iconl.Location = new System.Drawing.Point(340, 120);
			this.iconl.Name = "iconl";
			this.iconl.Size = new System.Drawing.Size(40, 40);
			this.IconList2.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit;
			this.IconList2.ImageSize = new System.Drawing.Size(32, 32);
			this.save.Location = new System.Drawing.Point(270, 254);
			this.save.Name = "save";
			this.save.Size = new System.Drawing.Size(80, 24);
			this.save.Text = "保存";
			this.Button1.Location = new System.Drawing.Point(358, 254);
			this.Button1.Name = "Button1";
			this.Button1.Size = new System.Drawing.Size(80, 24);
			this.Button1.Text = "返回";
			this.FileChoice.Filter = "程序 (*.exe)|*.exe|所有文件 (*.*)|*.*";
			//
			// manage
			//
			this.ClientSize = new System.Drawing.Size(560, 420);
			this.Controls.Add(this.Panel4);
			this.Controls.Add(this.Panel5);
			this.Controls.Add(this.Panel3);
			this.Controls.Add(this.Panel2);
			this.Controls.Add(this.Panel1);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			this.MaximizeBox = false;
			this.Name = "manage";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "SmartRun 2003 管理模块";
			((System.ComponentModel.ISupportInitialize)(this.opbar)).EndInit();
			this.ResumeLayout(false);
		}
	}
}
