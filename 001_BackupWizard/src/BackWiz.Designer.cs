namespace BackupWizard
{
    partial class BackWiz
    {
        // Windows 窗体设计器所必需的；控件经属性赋值，事件由属性挂接。
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.CmdPanel = new System.Windows.Forms.Panel();
            this.BackBtn = new System.Windows.Forms.Button();
            this.NextBtn = new System.Windows.Forms.Button();
            this.CancelBtn = new System.Windows.Forms.Button();
            this.welcome = new System.Windows.Forms.Panel();
            this.pstart = new System.Windows.Forms.Panel();
            this.PictureBox1 = new System.Windows.Forms.PictureBox();
            this.Label1 = new System.Windows.Forms.Label();
            this.pfinish = new System.Windows.Forms.Panel();
            this.PictureBox4 = new System.Windows.Forms.PictureBox();
            this.Label14 = new System.Windows.Forms.Label();
            this.Label15 = new System.Windows.Forms.Label();
            this.ReArgs = new System.Windows.Forms.Label();
            this.Label16 = new System.Windows.Forms.Label();
            this.RePath = new System.Windows.Forms.Label();
            this.MainP = new System.Windows.Forms.Panel();
            this.Panel3 = new System.Windows.Forms.Panel();
            this.PictureBox2 = new System.Windows.Forms.PictureBox();
            this.tips1 = new System.Windows.Forms.Label();
            this.tips2a = new System.Windows.Forms.Label();
            this.tips2b = new System.Windows.Forms.Label();
            this.tips3 = new System.Windows.Forms.Label();
            this.step1 = new System.Windows.Forms.Panel();
            this.Label4 = new System.Windows.Forms.Label();
            this.c1 = new System.Windows.Forms.RadioButton();
            this.c2 = new System.Windows.Forms.RadioButton();
            this.step2a = new System.Windows.Forms.Panel();
            this.Label6 = new System.Windows.Forms.Label();
            this.patha = new System.Windows.Forms.TextBox();
            this.browse1 = new System.Windows.Forms.Button();
            this.step2b = new System.Windows.Forms.Panel();
            this.Label10 = new System.Windows.Forms.Label();
            this.pathb = new System.Windows.Forms.TextBox();
            this.browse2 = new System.Windows.Forms.Button();
            this.step3 = new System.Windows.Forms.Panel();
            this.PictureBox3 = new System.Windows.Forms.PictureBox();
            this.d1 = new System.Windows.Forms.RadioButton();
            this.d2 = new System.Windows.Forms.RadioButton();
            this.FileList = new System.Windows.Forms.ListView();
            this.FileName = new System.Windows.Forms.ColumnHeader();
            this.FilePath = new System.Windows.Forms.ColumnHeader();
            this.FileArg = new System.Windows.Forms.ColumnHeader();
            this.FileWin = new System.Windows.Forms.ColumnHeader();
            this.FileChoice = new System.Windows.Forms.OpenFileDialog();
            this.SaveList = new System.Windows.Forms.SaveFileDialog();
            this.SuspendLayout();
            //
            // CmdPanel
            //
            this.CmdPanel.Controls.Add(this.BackBtn);
            this.CmdPanel.Controls.Add(this.NextBtn);
            this.CmdPanel.Controls.Add(this.CancelBtn);
            this.CmdPanel.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.CmdPanel.Name = "CmdPanel";
            this.CmdPanel.Size = new System.Drawing.Size(480, 46);
            this.BackBtn.Enabled = false;
            this.BackBtn.Location = new System.Drawing.Point(208, 12);
            this.BackBtn.Name = "BackBtn";
            this.BackBtn.Size = new System.Drawing.Size(84, 24);
            this.BackBtn.Text = "< 上一步(&B)";
            this.NextBtn.Location = new System.Drawing.Point(292, 12);
            this.NextBtn.Name = "NextBtn";
            this.NextBtn.Size = new System.Drawing.Size(84, 24);
            this.NextBtn.Text = "下一步(&N) >";
            this.CancelBtn.Location = new System.Drawing.Point(388, 12);
            this.CancelBtn.Name = "CancelBtn";
            this.CancelBtn.Size = new System.Drawing.Size(80, 24);
            this.CancelBtn.Text = "取消";
            //
            // welcome: pstart（欢迎）与 pfinish（摘要）
            //
            this.welcome.Controls.Add(this.pstart);
            this.welcome.Controls.Add(this.pfinish);
            this.welcome.Dock = System.Windows.Forms.DockStyle.Fill;
            this.welcome.Name = "welcome";
            this.pstart.BackColor = System.Drawing.Color.White;
            this.pstart.Controls.Add(this.Label1);
            this.pstart.Controls.Add(this.PictureBox1);
            this.pstart.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pstart.Name = "pstart";
            this.PictureBox1.Dock = System.Windows.Forms.DockStyle.Left;
            this.PictureBox1.Name = "PictureBox1";
            this.PictureBox1.Size = new System.Drawing.Size(160, 294);
            this.Label1.Font = new System.Drawing.Font("新宋体", 12F, System.Drawing.FontStyle.Bold);
            this.Label1.Location = new System.Drawing.Point(176, 20);
            this.Label1.Name = "Label1";
            this.Label1.Size = new System.Drawing.Size(290, 24);
            this.Label1.Text = "备份/还原向导";
            this.pfinish.BackColor = System.Drawing.Color.White;
            this.pfinish.Controls.Add(this.Label14);
            this.pfinish.Controls.Add(this.Label15);
            this.pfinish.Controls.Add(this.ReArgs);
            this.pfinish.Controls.Add(this.Label16);
            this.pfinish.Controls.Add(this.RePath);
            this.pfinish.Controls.Add(this.PictureBox4);
            this.pfinish.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pfinish.Name = "pfinish";
            this.PictureBox4.Dock = System.Windows.Forms.DockStyle.Left;
            this.PictureBox4.Name = "PictureBox4";
            this.PictureBox4.Size = new System.Drawing.Size(160, 294);
            this.Label14.Font = new System.Drawing.Font("新宋体", 12F, System.Drawing.FontStyle.Bold);
            this.Label14.Location = new System.Drawing.Point(176, 20);
            this.Label14.Name = "Label14";
            this.Label14.Size = new System.Drawing.Size(290, 24);
            this.Label14.Text = "备份/还原向导";
            this.Label15.Location = new System.Drawing.Point(176, 70);
            this.Label15.Name = "Label15";
            this.Label15.Size = new System.Drawing.Size(50, 20);
            this.Label15.Text = "操作：";
            this.ReArgs.Location = new System.Drawing.Point(230, 70);
            this.ReArgs.Name = "ReArgs";
            this.ReArgs.Size = new System.Drawing.Size(236, 40);
            this.Label16.Location = new System.Drawing.Point(176, 120);
            this.Label16.Name = "Label16";
            this.Label16.Size = new System.Drawing.Size(50, 20);
            this.Label16.Text = "路径：";
            this.RePath.Location = new System.Drawing.Point(230, 120);
            this.RePath.Name = "RePath";
            this.RePath.Size = new System.Drawing.Size(236, 20);
            //
            // MainP: Panel3 为标题（tips1 / tips2a / tips2b / tips3），其下为各步
            //
            this.MainP.Controls.Add(this.step1);
            this.MainP.Controls.Add(this.step2a);
            this.MainP.Controls.Add(this.step2b);
            this.MainP.Controls.Add(this.step3);
            this.MainP.Controls.Add(this.Panel3);
            this.MainP.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MainP.Name = "MainP";
            this.Panel3.BackColor = System.Drawing.Color.White;
            this.Panel3.Controls.Add(this.tips1);
            this.Panel3.Controls.Add(this.tips2a);
            this.Panel3.Controls.Add(this.tips2b);
            this.Panel3.Controls.Add(this.tips3);
            this.Panel3.Controls.Add(this.PictureBox2);
            this.Panel3.Dock = System.Windows.Forms.DockStyle.Top;
            this.Panel3.Name = "Panel3";
            this.Panel3.Size = new System.Drawing.Size(480, 56);
            this.PictureBox2.Dock = System.Windows.Forms.DockStyle.Right;
            this.PictureBox2.Name = "PictureBox2";
            this.PictureBox2.Size = new System.Drawing.Size(56, 56);
            this.tips1.Location = new System.Drawing.Point(16, 18);
            this.tips1.Name = "tips1";
            this.tips1.Size = new System.Drawing.Size(380, 20);
            this.tips1.Text = "备份/还原";
            this.tips2a.Location = new System.Drawing.Point(16, 18);
            this.tips2a.Name = "tips2a";
            this.tips2a.Size = new System.Drawing.Size(380, 20);
            this.tips2a.Text = "备份当前的程序列表";
            this.tips2a.Visible = false;
            this.tips2b.Location = new System.Drawing.Point(16, 18);
            this.tips2b.Name = "tips2b";
            this.tips2b.Size = new System.Drawing.Size(380, 20);
            this.tips2b.Text = "从一个选定的.sml 文件还原程序标识";
            this.tips2b.Visible = false;
            this.tips3.Location = new System.Drawing.Point(16, 18);
            this.tips3.Name = "tips3";
            this.tips3.Size = new System.Drawing.Size(380, 20);
            this.tips3.Text = "方式：";
            this.tips3.Visible = false;
            //
            // step1: c1 备份 / c2 还原
            //
            this.step1.Controls.Add(this.Label4);
            this.step1.Controls.Add(this.c1);
            this.step1.Controls.Add(this.c2);
            this.step1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.step1.Name = "step1";
            this.Label4.Location = new System.Drawing.Point(40, 24);
            this.Label4.Name = "Label4";
            this.Label4.Size = new System.Drawing.Size(400, 20);
            this.Label4.Text = "操作：";
            this.c1.Checked = true;
            this.c1.Location = new System.Drawing.Point(56, 56);
            this.c1.Name = "c1";
            this.c1.Size = new System.Drawing.Size(380, 24);
            this.c1.TabStop = true;
            this.c1.Text = "备份当前的程序列表";
            this.c2.Location = new System.Drawing.Point(56, 88);
            this.c2.Name = "c2";
            this.c2.Size = new System.Drawing.Size(380, 24);
            this.c2.Text = "从一个选定的.sml 文件还原程序标识";
            //
            // step2a: 备份到 patha
            //
            this.step2a.Controls.Add(this.Label6);
            this.step2a.Controls.Add(this.patha);
            this.step2a.Controls.Add(this.browse1);
            this.step2a.Dock = System.Windows.Forms.DockStyle.Fill;
            this.step2a.Name = "step2a";
            this.Label6.Location = new System.Drawing.Point(40, 60);
            this.Label6.Name = "Label6";
            this.Label6.Size = new System.Drawing.Size(60, 20);
            this.Label6.Text = "路径：";
            this.patha.Location = new System.Drawing.Point(100, 58);
            this.patha.Name = "patha";
            this.patha.Size = new System.Drawing.Size(260, 21);
            this.browse1.Location = new System.Drawing.Point(368, 56);
            this.browse1.Name = "browse1";
            this.browse1.Size = new System.Drawing.Size(72, 24);
            this.browse1.Text = "浏览...";
            //
            // step2b: 从 pathb 还原
            //
            this.step2b.Controls.Add(this.Label10);
            this.step2b.Controls.Add(this.pathb);
            this.step2b.Controls.Add(this.browse2);
            this.step2b.Dock = System.Windows.Forms.DockStyle.Fill;
            this.step2b.Name = "step2b";
            this.Label10.Location = new System.Drawing.Point(40, 60);
            this.Label10.Name = "Label10";
            this.Label10.Size = new System.Drawing.Size(60, 20);
            this.Label10.Text = "路径：";
            this.pathb.Location = new System.Drawing.Point(100, 58);
            this.pathb.Name = "pathb";
            this.pathb.Size = new System.Drawing.Size(260, 21);
            this.browse2.Location = new System.Drawing.Point(368, 56);
            this.browse2.Name = "browse2";
            this.browse2.Size = new System.Drawing.Size(72, 24);
            this.browse2.Text = "浏览...";
            //
            // step3: d1 替换 / d2 添加
            //
            this.step3.Controls.Add(this.d1);
            this.step3.Controls.Add(this.d2);
            this.step3.Controls.Add(this.PictureBox3);
            this.step3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.step3.Name = "step3";
            this.d1.Checked = true;
            this.d1.Location = new System.Drawing.Point(56, 56);
            this.d1.Name = "d1";
            this.d1.Size = new System.Drawing.Size(380, 24);
            this.d1.TabStop = true;
            this.d1.Text = "替换当前的程序列表";
            this.d2.Location = new System.Drawing.Point(56, 88);
            this.d2.Name = "d2";
            this.d2.Size = new System.Drawing.Size(380, 24);
            this.d2.Text = "添加到当前的程序列表";
            this.PictureBox3.Location = new System.Drawing.Point(400, 180);
            this.PictureBox3.Name = "PictureBox3";
            this.PictureBox3.Size = new System.Drawing.Size(48, 48);
            //
            // FileList: 只存放列表，不显示
            //
            this.FileList.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] { this.FileName, this.FilePath, this.FileArg, this.FileWin });
            this.FileList.Name = "FileList";
            this.FileList.View = System.Windows.Forms.View.Details;
            this.FileList.Visible = false;
            this.FileName.Text = "名称";
            this.FilePath.Text = "路径";
            this.FileArg.Text = "命令行";
            this.FileWin.Text = "窗口状态";
            //
            // FileChoice / SaveList: .sml 文件
            //
            this.FileChoice.Filter = "SmartRun 列表 (*.sml)|*.sml";
            this.SaveList.DefaultExt = "sml";
            this.SaveList.Filter = "SmartRun 列表 (*.sml)|*.sml";
            //
            // BackWiz
            //
            this.ClientSize = new System.Drawing.Size(480, 340);
            this.Controls.Add(this.welcome);
            this.Controls.Add(this.MainP);
            this.Controls.Add(this.FileList);
            this.Controls.Add(this.CmdPanel);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.Name = "BackWiz";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "备份/还原向导";
            this.ResumeLayout(false);
        }
    }
}
