/*
 * Tests the manage form by driving its controls directly. Each test writes the settings file and
 * the program list, opens the form, and raises events or clicks buttons. It then checks control
 * state, the rewritten files, the machine Run registry key and any child processes, which are
 * found through /proc. Every test rewrites the same two files and registry key, so parallel runs
 * are turned off. Open must write the settings before the form is built so the form starts from
 * those keys.
 */
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Manage;
using Microsoft.Win32;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

public class ManageTests
{
    /// <summary>
    /// The list and settings paths use forward slashes, so they match the paths the form writes
    /// back, as compared in EditEntrySavesOrReturns.
    /// </summary>
    static readonly string List = Ui.StartupFile("UserDate\\FileList.srl").Replace('\\', '/');
    static readonly string Settings = Ui.StartupFile("Settings\\Settings.set").Replace('\\', '/');
    /// <summary>
    /// The exact value the form is expected to store under the SmartRun name when runcheck is saved
    /// checked.
    /// </summary>
    static readonly string RunExe = Application.StartupPath + "\\SmartRun 2003.exe";

    /// <summary>
    /// Opened writable so tests can set and delete values; every caller disposes it with using.
    /// </summary>
    static RegistryKey Run() => Registry.LocalMachine.OpenSubKey("SOFTWARE\\Microsoft\\Windows\\CurrentVersion\\Run", true);

    static manage Open(params string[] settings)
    {
        // The section header always comes first; with no arguments the file holds only the header,
        // so the form sees no keys.
        File.WriteAllLines(Settings, new[] { "[SmartRun 2003]" }.Concat(settings));
        manage w = null;
        // The form is shown inside Ui.Answer, and the test expects Ui.Answer to return nothing,
        // meaning opening the form raises no box.
        Assert.Empty(Ui.Answer("OK", () => (w = new manage()).Show()));
        return w;
    }

    // Raises a control's event as the user's click, hover or leave would.
    static void Raise(Control c, string method, EventArgs e) =>
        typeof(Control).GetMethod(method, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(c, new object[] { e });

    /// <summary>
    /// Leaves the item both selected and focused, the state that remove, edit and the double-click
    /// handler then act on.
    /// </summary>
    static void Select(manage w, int index)
    {
        w.FileList.Items[index].Selected = true;
        w.FileList.FocusedItem = w.FileList.Items[index];
    }

    // The line of /proc/N/status that marks a child of this test's process.
    static readonly string OwnChild = "PPid:\t" + System.Diagnostics.Process.GetCurrentProcess().Id;

    // The test's own child processes whose command line names exe.
    static System.Collections.Generic.IEnumerable<System.Diagnostics.Process> Started(string exe) =>
        Directory.GetDirectories("/proc").Where(d => int.TryParse(Path.GetFileName(d), out _))
            .Where(d => { try { return File.ReadAllText(d + "/cmdline").Contains(exe) && File.ReadAllLines(d + "/status").Contains(OwnChild); } catch (IOException) { return false; } })
            .Select(d => System.Diagnostics.Process.GetProcessById(int.Parse(Path.GetFileName(d))));

    [Fact]
    public void StartShowsOptionsRunKeyListAndWelcome()
    {
        // Both values are written before the form opens, so runcheck can find the SmartRun entry
        // among other entries.
        using (var run = Run())
        {
            run.SetValue("SmartRun", RunExe);
            run.SetValue("Other", "/usr/bin/other");
        }
        // Eleven names, 程序0 to 程序10, so the list has a two-digit count.
        var names = Enumerable.Range(0, 11).Select(i => "程序" + i).ToArray();
        Ui.WriteList(List, names);
        // A path longer than 100 bytes comes back whole, not cut or as the read error box.
        File.WriteAllText(List, File.ReadAllText(List).Replace("Path=/bin/程序5\r", "Path=" + Ui.LongPath + "\r"));
        var w = Open("SearchEngineer=Google", "ShowTask=1", "History=0", "PlayWave=1", "CombineRun=0", "IncludeCmd=1", "TransparentInMain=1");
        // Traced from the keys: Google gives se2check, History=0 clears hischeck, CombineRun=0
        // clears dlgcheck, and TransparentInMain=1 checks op2check rather than op1check and
        // enables opbar.
        Assert.Equal(new[] { true, true, false, true, false, true, false, true, true },
            new[] { w.runcheck.Checked, w.se2check.Checked, w.hischeck.Checked, w.wavcheck.Checked, w.dlgcheck.Checked,
                w.cmdcheck.Checked, w.op1check.Checked, w.op2check.Checked, w.opbar.Enabled });
        Assert.True(w.taskcheck.Checked);
        // Item texts are trimmed of trailing NULs before comparing, since the form may fill them
        // from fixed buffers.
        Assert.Equal(names, w.FileList.Items.Cast<ListViewItem>().Select(i => i.Text.TrimEnd('\0')));
        Assert.Equal(Ui.LongPath, w.FileList.Items[5].SubItems[1].Text.TrimEnd('\0'));
        Assert.Same(w.IconList, w.FileList.StateImageList);
        Assert.Equal(11, w.IconList.Images.Count);
        // Each item's state image index equals its position, so there is one icon per entry.
        Assert.Equal(Enumerable.Range(0, 11), w.FileList.Items.Cast<ListViewItem>().Select(i => i.StateImageIndex));
        Assert.True(Ui.Front(w.p1));
        Assert.Equal("欢迎使用SmartRun 管理模块", w.cap.Text);
        w.Close();
        // Cleanup runs only when every assertion above passed.
        using (var run = Run())
        {
            run.DeleteValue("Other");
            run.DeleteValue("SmartRun");
        }
    }

    [Fact]
    public void MenuLabelsSwitchPageAndHeadingWithHighlight()
    {
        Ui.WriteList(List, "甲");
        var w = Open();
        // helpcenter comes last, so the loop ends back on the welcome page p1 with the welcome
        // heading instead of the label text.
        foreach (var (menu, page) in new[] { (w.ManageName, w.p2), (w.AddName, w.p3), (w.Advanced, w.p4), (w.updatenow, w.p5), (w.helpcenter, w.p1) })
        {
            Raise(menu, "OnClick", EventArgs.Empty);
            Assert.True(Ui.Front(page) && menu.Font.Bold);
            Assert.Equal(menu == w.helpcenter ? "欢迎使用SmartRun 管理模块" : menu.Text, w.cap.Text);
            Assert.Equal(new[] { Color.Black, SystemColors.Control }, new[] { menu.ForeColor, menu.BackColor });
        }
        // Only the current menu label stays bold; clicking helpcenter cleared updatenow.
        Assert.False(w.updatenow.Font.Bold);
        // Hovering a label that is not the current page tints it MistyRose, and leaving sets it to
        // white; the current label, helpcenter, stays black under the mouse.
        Raise(w.updatenow, "OnMouseMove", new MouseEventArgs(MouseButtons.None, 0, 1, 1, 0));
        Assert.Equal(Color.MistyRose, w.updatenow.ForeColor);
        Raise(w.updatenow, "OnMouseLeave", EventArgs.Empty);
        Assert.Equal(Color.White, w.updatenow.ForeColor);
        Raise(w.helpcenter, "OnMouseMove", new MouseEventArgs(MouseButtons.None, 0, 1, 1, 0));
        Assert.Equal(Color.Black, w.helpcenter.ForeColor);
        w.Close();
    }

    [Fact]
    public void ListSelectionRemovesAndReloads()
    {
        Ui.WriteList(List, "甲", "乙", "丙");
        var w = Open();
        // Remove and edit stay disabled until an item is selected.
        Assert.False(w.remove.Enabled || w.edit.Enabled);
        Select(w, 1);
        Assert.True(w.remove.Enabled && w.edit.Enabled);
        w.remove.PerformClick();
        // The removal is written to the list file at once; the first '|' field of each entry is
        // the name.
        Assert.Equal(new[] { "甲", "丙" }, Ui.ReadList(List).Select(e => e.Split('|')[0]));
        Assert.Equal(2, w.FileList.Items.Count);
        Ui.WriteList(List, "甲", "乙", "丙", "丁");
        // Button2 reloads the list from the file, picking up the fourth entry written behind the
        // form's back.
        w.Button2.PerformClick();
        Assert.Equal(4, w.FileList.Items.Count);
        w.Close();
    }

    [Fact]
    public void EditEntrySavesOrReturns()
    {
        Ui.WriteList(List, "甲", "乙");
        var w = Open();
        Select(w, 0);
        // Double-clicking opens the edit page p6 and disables accept while editing.
        Raise(w.FileList, "OnDoubleClick", EventArgs.Empty);
        Assert.True(Ui.Front(w.p6) && !w.accept.Enabled);
        Assert.Equal(new[] { "/bin/甲", "-甲", "正常" }, new[] { w.pathit.Text, w.argsit.Text, w.funcit.Text }.Select(t => t.TrimEnd('\0')));
        Assert.Equal(0, w.iconl.ImageIndex);
        Assert.NotEmpty(w.IconList2.Images);
        w.nameit.Text = "新名";
        // Button1 leaves the edit page without saving: the file still holds 甲 and accept is
        // enabled again.
        w.Button1.PerformClick();
        Assert.True(Ui.Front(w.p2) && w.accept.Enabled);
        Assert.Equal("甲", Ui.ReadList(List)[0].Split('|')[0]);
        w.edit.PerformClick();
        // Blanking any of the name, path or window-state fields to a space disables save.
        foreach (var field in new Control[] { w.funcit, w.pathit, w.nameit })
        {
            field.Text = " ";
            Assert.False(w.save.Enabled);
        }
        w.FileChoice.FileName = Settings;
        // Browse shows FileChoice, which is answered with Open, so pathit takes the preset
        // FileName.
        Ui.Answer("Open", w.Browse.PerformClick);
        Assert.Equal(Settings, w.pathit.Text);
        w.funcit.Text = "隐藏";
        w.argsit.Text = "";
        w.nameit.Text = "新名";
        Assert.True(w.save.Enabled);
        w.save.PerformClick();
        Assert.True(Ui.Front(w.p2));
        // An empty command line is stored as (无); each entry is name|path|args|window state.
        Assert.Equal(new[] { "新名|" + Settings + "|(无)|隐藏", "乙|/bin/乙|-乙|正常" }, Ui.ReadList(List));
        w.Close();
    }

    [Fact]
    public void OptionsAcceptSavesAndComeBackCancelAsks()
    {
        Ui.WriteList(List, "甲", "乙");
        var w = Open();
        var boxes = new CheckBox[] { w.runcheck, w.taskcheck, w.hischeck, w.wavcheck, w.dlgcheck, w.cmdcheck, w.op1check, w.op2check };
        foreach (var box in boxes) box.Checked = true;
        w.se2check.Checked = true;
        w.opbar.Value = 55;
        // The list is deleted before accept, and two entries come back afterwards, so accept
        // rewrites the list from FileList.
        File.Delete(List);
        Assert.Empty(Ui.Answer("OK", w.accept.PerformClick));
        Assert.True(w.IsDisposed);
        // Keys are written in this fixed order, with Opacity taken from opbar's value of 55.
        Assert.Equal(new[] { "[SmartRun 2003]", "SearchEngineer=Google", "ShowTask=1", "History=1", "PlayWave=1", "CombineRun=1", "IncludeCmd=1", "TransparentInMain=1", "Opacity=55", "TransparentInTask=1" },
            File.ReadAllLines(Settings));
        using (var run = Run()) Assert.Equal(RunExe, run.GetValue("SmartRun"));
        Assert.Equal(2, Ui.ReadList(List).Count);
        // A fresh form must read back everything that was just saved.
        w = new manage();
        w.Show();
        boxes = new CheckBox[] { w.runcheck, w.taskcheck, w.hischeck, w.wavcheck, w.dlgcheck, w.cmdcheck, w.op1check, w.op2check };
        Assert.All(boxes, box => Assert.True(box.Checked));
        Assert.True(w.se2check.Checked);
        Assert.Equal(55, w.opbar.Value);
        foreach (var box in boxes) box.Checked = false;
        w.se1check.Checked = true;
        Assert.Empty(Ui.Answer("OK", w.accept.PerformClick));
        Assert.Contains("SearchEngineer=Baidu", File.ReadAllLines(Settings));
        // With every box cleared, no key in the file is left at 1.
        Assert.DoesNotContain("=1", File.ReadAllText(Settings));
        // Saving with runcheck cleared removes the SmartRun value from the Run key.
        using (var run = Run()) Assert.Null(run.GetValue("SmartRun"));
        w = new manage();
        w.Show();
        // Cancel asks one question; No keeps the form open and Yes closes it.
        Assert.Single(Ui.Answer("No", w.cancel.PerformClick));
        Assert.True(w.Visible);
        Assert.Single(Ui.Answer("Yes", w.cancel.PerformClick));
        Assert.True(w.IsDisposed);
    }

    [Fact]
    public void WizardsStartFromTheSameFolderOrSayTheyAreMissing()
    {
        Ui.WriteList(List, "甲");
        var w = Open();
        foreach (var (button, exe) in new[] { (w.way1, "AddWizard.exe"), (w.bakbutton, "BackupWizard.exe") })
        {
            Assert.Empty(Ui.Answer("OK", button.PerformClick));
            // Polls for up to 50 × 100 ms, about five seconds, for the wizard to appear as a child
            // process.
            for (int i = 0; i < 50 && !Started(exe).Any(); i++) Thread.Sleep(100);
            var started = Started(exe).ToList();
            Assert.NotEmpty(started);
            // Started wizards are killed so they do not survive the test.
            foreach (var process in started) process.Kill();
        }
        // The wizard is renamed to hide it, and finally restores the name even if the assertion
        // fails.
        File.Move(Ui.StartupFile("AddWizard.exe"), Ui.StartupFile("AddWizard.exe.off"));
        try
        {
            Assert.Equal(new[] { "SmartRun 找不到添加新的程序标识程序，请重新安装软件。" }, Ui.Answer("OK", w.way1.PerformClick));
        }
        finally { File.Move(Ui.StartupFile("AddWizard.exe.off"), Ui.StartupFile("AddWizard.exe")); }
        // The test expects the guide program to be absent from the startup folder, so Button5
        // shows the missing-program box.
        Assert.Equal(new[] { "SmartRun 找不到导游程序，请重新安装软件。" }, Ui.Answer("OK", w.Button5.PerformClick));
        w.Close();
    }

    // KeyCount of one digit leaves "1\0" and spaces in the buffer, which did not parse untrimmed.
    [Fact]
    public void ListOfTwoLoads()
    {
        // Two entries make the stored count a single digit.
        Ui.WriteList(List, "甲", "乙");
        var w = Open();
        Assert.Equal(2, w.FileList.Items.Count);
        w.Close();
    }

    // Opacity was read into a 100-space buffer the same way.
    [Fact]
    public void SliderShowsTheSavedOpacity()
    {
        Ui.WriteList(List, "甲");
        // Only the transparency keys are given, so the slider must show the stored 80 and not a
        // default.
        var w = Open("TransparentInTask=1", "Opacity=80");
        Assert.Equal(80, w.opbar.Value);
        w.Close();
    }

    // accept wrote op1 as TransparentInMain, while changecheck and the notice read it as TransparentInTask.
    [Fact]
    public void TransparencyBoxesComeBackAsSaved()
    {
        Ui.WriteList(List, "甲");
        var w = Open();
        w.op1check.Checked = true;
        Assert.Empty(Ui.Answer("OK", w.accept.PerformClick));
        // op1check must be saved under TransparentInTask, and a fresh form reads it back into
        // op1check alone.
        Assert.Contains("TransparentInTask=1", File.ReadAllLines(Settings));
        w = new manage();
        w.Show();
        Assert.True(w.op1check.Checked && !w.op2check.Checked);
        w.Close();
    }
}
