namespace AddWizard
{
    partial class Addwizard
    {
        // Windows 窗体设计器所必需的；控件经属性赋值，事件由属性挂接。
        // 窗体没有 Load 事件，welcome / pstart 先加入，故在最前。
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.CtlPanel = new System.Windows.Forms.Panel();
            this.BackBtn = new System.Windows.Forms.Button();
            this.NextBtn = new System.Windows.Forms.Button();
            this.CancelBtn = new System.Windows.Forms.Button();
            this.welcome = new System.Windows.Forms.Panel();
            this.pstart = new System.Windows.Forms.Panel();
            this.PictureBox1 = new System.Windows.Forms.PictureBox();
            this.Label1 = new System.Windows.Forms.Label();
            this.pfinish = new System.Windows.Forms.Panel();
            this.PictureBox4 = new System.Windows.Forms.PictureBox();
            this.Label17 = new System.Windows.Forms.Label();
            this.GroupBox1 = new System.Windows.Forms.GroupBox();
            this.Label14 = new System.Windows.Forms.Label();
            this.repath = new System.Windows.Forms.Label();
            this.Label15 = new System.Windows.Forms.Label();
            this.reargs = new System.Windows.Forms.Label();
            this.Label16 = new System.Windows.Forms.Label();
            this.refunc = new System.Windows.Forms.Label();
            this.MainP = new System.Windows.Forms.Panel();
            this.Panel1 = new System.Windows.Forms.Panel();
            this.PictureBox2 = new System.Windows.Forms.PictureBox();
            this.tips1 = new System.Windows.Forms.Label();
            this.tips2 = new System.Windows.Forms.Label();
            this.tips3 = new System.Windows.Forms.Label();
            this.tips4 = new System.Windows.Forms.Label();
            this.step1 = new System.Windows.Forms.Panel();
            this.Label4 = new System.Windows.Forms.Label();
            this.path = new System.Windows.Forms.TextBox();
            this.browse2 = new System.Windows.Forms.Button();
            this.step2 = new System.Windows.Forms.Panel();
            this.Label6 = new System.Windows.Forms.Label();
            this.args = new System.Windows.Forms.TextBox();
            this.step3 = new System.Windows.Forms.Panel();
            this.c1 = new System.Windows.Forms.RadioButton();
            this.c2 = new System.Windows.Forms.RadioButton();
            this.c3 = new System.Windows.Forms.RadioButton();
            this.c4 = new System.Windows.Forms.RadioButton();
            this.step4 = new System.Windows.Forms.Panel();
            this.Label10 = new System.Windows.Forms.Label();
            this.NameIt = new System.Windows.Forms.TextBox();
            this.PictureBox3 = new System.Windows.Forms.PictureBox();
            this.FileList = new System.Windows.Forms.ListView();
            this.FileName = new System.Windows.Forms.ColumnHeader();
            this.FilePath = new System.Windows.Forms.ColumnHeader();
            this.FileArg = new System.Windows.Forms.ColumnHeader();
            this.FileWin = new System.Windows.Forms.ColumnHeader();
            this.FileChoice = new System.Windows.Forms.OpenFileDialog();
            this.SuspendLayout();
            //
            // CtlPanel
            //
            this.CtlPanel.Controls.Add(this.BackBtn);
            this.CtlPanel.Controls.Add(this.NextBtn);
            this.CtlPanel.Controls.Add(this.CancelBtn);
            this.CtlPanel.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.CtlPanel.Name = "CtlPanel";
            this.CtlPanel.Size = new System.Drawing.Size(480, 46);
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
            this.Label1.Text = "添加新标识向导";
            this.pfinish.BackColor = System.Drawing.Color.White;
            this.pfinish.Controls.Add(this.Label17);
            this.pfinish.Controls.Add(this.GroupBox1);
            this.pfinish.Controls.Add(this.PictureBox4);
            this.pfinish.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pfinish.Name = "pfinish";
            this.PictureBox4.Dock = System.Windows.Forms.DockStyle.Left;
            this.PictureBox4.Name = "PictureBox4";
            this.PictureBox4.Size = new System.Drawing.Size(160, 294);
            this.Label17.Font = new System.Drawing.Font("新宋体", 12F, System.Drawing.FontStyle.Bold);
            this.Label17.Location = new System.Drawing.Point(176, 20);
            this.Label17.Name = "Label17";
            this.Label17.Size = new System.Drawing.Size(290, 24);
            this.Label17.Text = "添加新标识向导";
            //
            // GroupBox1: 名称为标题，路径、命令行、窗口状态
            //
            this.GroupBox1.Controls.Add(this.Label14);
            this.GroupBox1.Controls.Add(this.repath);
            this.GroupBox1.Controls.Add(this.Label15);
            this.GroupBox1.Controls.Add(this.reargs);
            this.GroupBox1.Controls.Add(this.Label16);
            this.GroupBox1.Controls.Add(this.refunc);
            this.GroupBox1.Location = new System.Drawing.Point(176, 60);
            this.GroupBox1.Name = "GroupBox1";
            this.GroupBox1.Size = new System.Drawing.Size(290, 130);
            this.Label14.Location = new System.Drawing.Point(10, 24);
            this.Label14.Name = "Label14";
            this.Label14.Size = new System.Drawing.Size(70, 20);
            this.Label14.Text = "路径：";
            this.repath.Location = new System.Drawing.Point(80, 24);
            this.repath.Name = "repath";
            this.repath.Size = new System.Drawing.Size(200, 20);
            this.Label15.Location = new System.Drawing.Point(10, 54);
            this.Label15.Name = "Label15";
            this.Label15.Size = new System.Drawing.Size(70, 20);
            this.Label15.Text = "命令行：";
            this.reargs.Location = new System.Drawing.Point(80, 54);
            this.reargs.Name = "reargs";
            this.reargs.Size = new System.Drawing.Size(200, 20);
            this.Label16.Location = new System.Drawing.Point(10, 84);
            this.Label16.Name = "Label16";
            this.Label16.Size = new System.Drawing.Size(70, 20);
            this.Label16.Text = "窗口状态：";
            this.refunc.Location = new System.Drawing.Point(80, 84);
            this.refunc.Name = "refunc";
            this.refunc.Size = new System.Drawing.Size(200, 20);
            //
            // MainP: Panel1 为标题（tips1..tips4），其下为各步
            //
            this.MainP.Controls.Add(this.step1);
            this.MainP.Controls.Add(this.step2);
            this.MainP.Controls.Add(this.step3);
            this.MainP.Controls.Add(this.step4);
            this.MainP.Controls.Add(this.Panel1);
            this.MainP.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MainP.Name = "MainP";
            this.Panel1.BackColor = System.Drawing.Color.White;
            this.Panel1.Controls.Add(this.tips1);
            this.Panel1.Controls.Add(this.tips2);
            this.Panel1.Controls.Add(this.tips3);
            this.Panel1.Controls.Add(this.tips4);
            this.Panel1.Controls.Add(this.PictureBox2);
            this.Panel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.Panel1.Name = "Panel1";
            this.Panel1.Size = new System.Drawing.Size(480, 56);
            this.PictureBox2.Dock = System.Windows.Forms.DockStyle.Right;
            this.PictureBox2.Name = "PictureBox2";
            this.PictureBox2.Size = new System.Drawing.Size(56, 56);
            this.tips1.Location = new System.Drawing.Point(16, 18);
            this.tips1.Name = "tips1";
            this.tips1.Size = new System.Drawing.Size(380, 20);
            this.tips1.Text = "路径";
            this.tips2.Location = new System.Drawing.Point(16, 18);
            this.tips2.Name = "tips2";
            this.tips2.Size = new System.Drawing.Size(380, 20);
            this.tips2.Text = "命令行";
            this.tips2.Visible = false;
            this.tips3.Location = new System.Drawing.Point(16, 18);
            this.tips3.Name = "tips3";
            this.tips3.Size = new System.Drawing.Size(380, 20);
            this.tips3.Text = "窗口状态";
            this.tips3.Visible = false;
            this.tips4.Location = new System.Drawing.Point(16, 18);
            this.tips4.Name = "tips4";
            this.tips4.Size = new System.Drawing.Size(380, 20);
            this.tips4.Text = "名称";
            this.tips4.Visible = false;
            //
            // step1: path 与 browse2
            //
            this.step1.Controls.Add(this.Label4);
            this.step1.Controls.Add(this.path);
            this.step1.Controls.Add(this.browse2);
            this.step1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.step1.Name = "step1";
            this.Label4.Location = new System.Drawing.Point(40, 60);
            this.Label4.Name = "Label4";
            this.Label4.Size = new System.Drawing.Size(60, 20);
            this.Label4.Text = "路径：";
            this.path.Location = new System.Drawing.Point(100, 58);
            this.path.Name = "path";
            this.path.Size = new System.Drawing.Size(260, 21);
            this.browse2.Location = new System.Drawing.Point(368, 56);
            this.browse2.Name = "browse2";
            this.browse2.Size = new System.Drawing.Size(72, 24);
            this.browse2.Text = "浏览...";
            //
            // step2: args
            //
            this.step2.Controls.Add(this.Label6);
            this.step2.Controls.Add(this.args);
            this.step2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.step2.Name = "step2";
            this.Label6.Location = new System.Drawing.Point(40, 60);
            this.Label6.Name = "Label6";
            this.Label6.Size = new System.Drawing.Size(60, 20);
            this.Label6.Text = "命令行：";
            this.args.Location = new System.Drawing.Point(100, 58);
            this.args.Name = "args";
            this.args.Size = new System.Drawing.Size(340, 21);
            //
            // step3: c1 最大化 / c2 最小化 / c3 正常 / c4 隐藏
            //
            this.step3.Controls.Add(this.c1);
            this.step3.Controls.Add(this.c2);
            this.step3.Controls.Add(this.c3);
            this.step3.Controls.Add(this.c4);
            this.step3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.step3.Name = "step3";
            this.c1.Location = new System.Drawing.Point(56, 50);
            this.c1.Name = "c1";
            this.c1.Size = new System.Drawing.Size(200, 24);
            this.c1.Text = "最大化";
            this.c2.Location = new System.Drawing.Point(56, 78);
            this.c2.Name = "c2";
            this.c2.Size = new System.Drawing.Size(200, 24);
            this.c2.Text = "最小化";
            this.c3.Checked = true;
            this.c3.Location = new System.Drawing.Point(56, 106);
            this.c3.Name = "c3";
            this.c3.Size = new System.Drawing.Size(200, 24);
            this.c3.TabStop = true;
            this.c3.Text = "正常";
            this.c4.Location = new System.Drawing.Point(56, 134);
            this.c4.Name = "c4";
            this.c4.Size = new System.Drawing.Size(200, 24);
            this.c4.Text = "隐藏";
            //
            // step4: NameIt
            //
            this.step4.Controls.Add(this.Label10);
            this.step4.Controls.Add(this.NameIt);
            this.step4.Controls.Add(this.PictureBox3);
            this.step4.Dock = System.Windows.Forms.DockStyle.Fill;
            this.step4.Name = "step4";
            this.Label10.Location = new System.Drawing.Point(40, 60);
            this.Label10.Name = "Label10";
            this.Label10.Size = new System.Drawing.Size(60, 20);
            this.Label10.Text = "名称：";
            this.NameIt.Location = new System.Drawing.Point(100, 58);
            this.NameIt.Name = "NameIt";
            this.NameIt.Size = new System.Drawing.Size(340, 21);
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
            // FileChoice: 程序
            //
            this.FileChoice.Filter = "程序 (*.exe)|*.exe|所有文件 (*.*)|*.*";
            //
            // Addwizard
            //
            this.ClientSize = new System.Drawing.Size(480, 340);
            this.Controls.Add(this.welcome);
            this.Controls.Add(this.MainP);
            this.Controls.Add(this.FileList);
            this.Controls.Add(this.CtlPanel);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.Name = "Addwizard";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "添加新标识向导";
            this.ResumeLayout(false);
        }
    }
}
