/*
 * Drives the add wizard form page by page, clicking its buttons and filling its fields, then
 * checks which panel is in front, the buttons' states and the summary texts. Tests that finish or
 * cancel fill the list file next to the executable, click with Ui.Answer so that any dialog gets
 * answered, and read the file back with Ui.ReadList. Parallel runs are off because every test
 * shares that one list file and the open forms.
 */
using System.IO;
using System.Linq;
using AddWizard;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

public class AddwizardTests
{
    /// <summary>
    /// The backslash in the relative name is turned into a slash, which is the path separator under
    /// Mono.
    /// </summary>
    static readonly string List = Ui.StartupFile("UserDate\\FileList.srl").Replace('\\', '/');

    /// <summary>
    /// The form is shown so that PerformClick and the Visible checks act on a live window.
    /// </summary>
    static Addwizard Open()
    {
        var w = new Addwizard();
        w.Show();
        return w;
    }

    // Walks to the summary with the default window state (正常) and no arguments.
    static Addwizard ToSummary(string path, string name)
    {
        var w = Open();
        // The first click leaves the welcome page. Later clicks pass the path page, the arguments
        // page with none entered, the window-state page with its default, and the name page.
        w.NextBtn.PerformClick();
        w.path.Text = path;
        w.NextBtn.PerformClick();
        w.NextBtn.PerformClick();
        w.NextBtn.PerformClick();
        w.NameIt.Text = name;
        w.NextBtn.PerformClick();
        return w;
    }

    [Fact]
    public void WalksForwardAndBack()
    {
        var w = Open();
        // On the first page the welcome panel and the start page are in front, and Back is
        // disabled.
        Assert.True(Ui.Front(w.welcome) && Ui.Front(w.pstart) && !w.BackBtn.Enabled);
        Assert.Equal("下一步(&N) >", w.NextBtn.Text);
        w.NextBtn.PerformClick();
        Assert.True(Ui.Front(w.MainP) && Ui.Front(w.step1) && w.tips1.Visible && !w.NextBtn.Enabled);
        w.path.Text = "  ";
        Assert.False(w.NextBtn.Enabled);
        w.path.Text = "/usr/bin/gedit";
        w.NextBtn.PerformClick();
        Assert.True(Ui.Front(w.step2) && w.tips2.Visible);
        w.args.Text = "-s";
        w.NextBtn.PerformClick();
        Assert.True(Ui.Front(w.step3) && w.tips3.Visible);
        // Checking c4 is what makes the summary's window state read 隐藏.
        w.c4.Checked = true;
        w.NextBtn.PerformClick();
        Assert.True(Ui.Front(w.step4) && w.tips4.Visible && !w.NextBtn.Enabled);
        w.NameIt.Text = " ";
        Assert.False(w.NextBtn.Enabled);
        w.NameIt.Text = "编辑器";
        w.NextBtn.PerformClick();
        Assert.True(Ui.Front(w.welcome) && Ui.Front(w.pfinish));
        Assert.Equal(new[] { "编辑器", "/usr/bin/gedit", "-s", "隐藏", "完成" },
            new[] { w.GroupBox1.Text, w.repath.Text, w.reargs.Text, w.refunc.Text, w.NextBtn.Text });
        // Back from the summary returns to the name page and restores the Next caption. The second
        // Back goes to the window-state page.
        w.BackBtn.PerformClick();
        Assert.True(Ui.Front(w.MainP) && Ui.Front(w.step4));
        Assert.Equal("下一步(&N) >", w.NextBtn.Text);
        w.BackBtn.PerformClick();
        w.c1.Checked = true;
        w.NextBtn.PerformClick();
        // Empty arguments show in the summary as (无).
        w.args.Text = "";
        w.NextBtn.PerformClick();
        Assert.Equal(new[] { "(无)", "最大化" }, new[] { w.reargs.Text, w.refunc.Text });
        w.Close();
    }

    [Fact]
    public void FinishAppendsTheEntryToAThousandAndOneAndExits()
    {
        // 1001 names give KeyCount=1000, a count of four digits.
        var names = Enumerable.Range(0, 1001).Select(i => "程序" + i).ToArray();
        Ui.WriteList(List, names);
        // A path longer than 100 bytes is written back whole.
        File.WriteAllText(List, File.ReadAllText(List).Replace("Path=/bin/程序5\r", "Path=" + Ui.LongPath + "\r"));
        var before = Ui.ReadList(List);
        var w = ToSummary("/usr/bin/bc", "计算器");
        // No message box appears, so the list is empty. Finishing closes the form.
        Assert.Empty(Ui.Answer("OK", w.NextBtn.PerformClick));
        Assert.Equal(before.Concat(new[] { "计算器|/usr/bin/bc|(无)|正常" }), Ui.ReadList(List));
        Assert.True(w.IsDisposed);
    }

    [Fact]
    public void BrowseFillsThePath()
    {
        var w = Open();
        w.FileChoice.FileName = List;
        // The file dialog's Open button accepts the preset FileName.
        Ui.Answer("Open", w.browse2.PerformClick);
        Assert.Equal(List, w.path.Text);
        w.Close();
    }

    [Fact]
    public void CancelAsksAndAnEmptyNameWritesNothing()
    {
        Ui.WriteList(List, "甲", "乙");
        var w = ToSummary("/usr/bin/bc", "计算器");
        // Answering No to the cancel question keeps the wizard open.
        Assert.Single(Ui.Answer("No", w.CancelBtn.PerformClick));
        Assert.True(w.Visible);
        // With the summary's name cleared, finishing shows the completeness message and writes
        // nothing.
        w.GroupBox1.Text = "";
        Assert.Equal(new[] { "添加向导不能完成，请检查您的各项设置的完整性。" }, Ui.Answer("OK", w.NextBtn.PerformClick));
        Assert.Equal(2, Ui.ReadList(List).Count);
        Assert.Single(Ui.Answer("Yes", w.CancelBtn.PerformClick));
        Assert.True(w.IsDisposed);
    }

    // KeyCount of one digit leaves "1\0" and spaces in the buffer, which did not parse untrimmed. A
    // list that cannot be read is left as it is.
    [Fact]
    public void FinishKeepsTwoEntriesAndLeavesADamagedList()
    {
        Ui.WriteList(List, "甲", "乙");
        var w = ToSummary("/usr/bin/bc", "计算器");
        Assert.Empty(Ui.Answer("OK", w.NextBtn.PerformClick));
        Assert.Equal(new[] { "甲", "乙", "计算器" }, Ui.ReadList(List).Select(e => e.Split('|')[0]));
        // A KeyCount of x cannot be read, so finishing shows one message, stays open and leaves
        // the file unchanged.
        File.WriteAllText(List, File.ReadAllText(List).Replace("KeyCount=2", "KeyCount=x"));
        var damaged = File.ReadAllText(List);
        w = ToSummary("/usr/bin/bc", "计算器");
        Assert.Single(Ui.Answer("OK", w.NextBtn.PerformClick));
        Assert.True(w.Visible);
        Assert.Equal(damaged, File.ReadAllText(List));
        w.Close();
    }
}
