/*
 * Drives the backup/restore wizard by clicking its buttons and setting its fields directly, then
 * checks which pages are in front and what ends up in the list file and the .sml file. ToSummary
 * walks either branch to the summary page, and each file test prepares both files before it clicks
 * Finish. Dialog prompts are answered through Ui.Answer, and what it returns is compared with the
 * expected message texts. Every test uses the same two files, so tests run one at a time rather
 * than in parallel.
 */
using System.Linq;
using BackupWizard;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

public class BackWizTests
{
    static readonly string List = Ui.StartupFile("UserDate\\FileList.srl").Replace('\\', '/');
    static readonly string Sml = Ui.StartupFile("list.sml");

    /// <summary>
    /// Shows the form before returning, so the clicks run against a visible form and later checks
    /// of Visible mean something.
    /// </summary>
    static BackWiz Open()
    {
        var w = new BackWiz();
        w.Show();
        return w;
    }

    // Walks from the welcome page to the summary: c1 backs up to patha, c2 restores from pathb with d1 or d2.
    static BackWiz ToSummary(bool backup, string path, bool replace = true)
    {
        var w = Open();
        // The first click leaves the welcome page for step1, where the radio choice decides the
        // branch.
        w.NextBtn.PerformClick();
        (backup ? w.c1 : w.c2).Checked = true;
        w.NextBtn.PerformClick();
        (backup ? w.patha : w.pathb).Text = path;
        // For a backup this click reaches the summary page. For a restore it reaches step3, which
        // needs one more choice and one more click.
        w.NextBtn.PerformClick();
        if (!backup)
        {
            (replace ? w.d1 : w.d2).Checked = true;
            w.NextBtn.PerformClick();
        }
        return w;
    }

    [Fact]
    public void WalksBothBranchesBothWays()
    {
        var w = Open();
        Assert.True(Ui.Front(w.welcome) && Ui.Front(w.pstart));
        Assert.False(w.BackBtn.Enabled);
        Assert.Equal("下一步(&N) >", w.NextBtn.Text);
        w.NextBtn.PerformClick();
        Assert.True(Ui.Front(w.MainP) && Ui.Front(w.step1) && w.tips1.Visible);
        w.NextBtn.PerformClick();
        Assert.True(Ui.Front(w.step2a) && w.tips2a.Visible && !w.NextBtn.Enabled);
        // A path made only of spaces still leaves Next disabled.
        w.patha.Text = "   ";
        Assert.False(w.NextBtn.Enabled);
        // The path is 11 + 30 + 4 = 45 characters, so the summary shows its first 27 characters
        // followed by "...", 30 characters in all.
        var longPath = "/home/user/" + new string('a', 30) + ".sml";
        w.patha.Text = longPath;
        Assert.True(w.NextBtn.Enabled);
        w.NextBtn.PerformClick();
        Assert.True(Ui.Front(w.welcome) && Ui.Front(w.pfinish));
        Assert.Equal("备份当前的程序列表", w.ReArgs.Text);
        Assert.Equal(longPath.Substring(0, 27) + "...", w.RePath.Text);
        Assert.Equal("完成", w.NextBtn.Text);
        w.BackBtn.PerformClick();
        Assert.True(Ui.Front(w.MainP) && Ui.Front(w.step2a));
        Assert.Equal("下一步(&N) >", w.NextBtn.Text);
        w.BackBtn.PerformClick();
        w.c2.Checked = true;
        w.NextBtn.PerformClick();
        Assert.True(Ui.Front(w.step2b) && w.tips2b.Visible && !w.NextBtn.Enabled);
        w.pathb.Text = "b.sml";
        w.NextBtn.PerformClick();
        Assert.True(Ui.Front(w.step3) && w.tips3.Visible);
        w.d2.Checked = true;
        w.NextBtn.PerformClick();
        Assert.True(Ui.Front(w.pfinish));
        // The restore summary joins the step text, a carriage return, the tips3 text and the text
        // of the chosen mode.
        Assert.Equal("从一个选定的.sml 文件还原程序标识\r方式：" + w.d2.Text, w.ReArgs.Text);
        Assert.Equal("b.sml", w.RePath.Text);
        w.BackBtn.PerformClick();
        Assert.True(Ui.Front(w.MainP) && Ui.Front(w.step3));
        Assert.Equal("下一步(&N) >", w.NextBtn.Text);
        // From step3, these three clicks go to step2b, then step1, then the welcome page.
        w.BackBtn.PerformClick();
        w.BackBtn.PerformClick();
        w.BackBtn.PerformClick();
        Assert.True(Ui.Front(w.welcome) && Ui.Front(w.pstart) && !w.BackBtn.Enabled);
        w.Close();
    }

    [Fact]
    public void BackUpSavesTheListToTheChosenFile()
    {
        Ui.WriteList(List, "甲", "乙");
        System.IO.File.Delete(Sml);
        var w = ToSummary(true, Sml);
        Assert.Empty(Ui.Answer("OK", w.NextBtn.PerformClick));
        Assert.Equal(Ui.ReadList(List), Ui.ReadList(Sml));
        // A backup that cannot be written says so rather than exit as if it were done.
        w = ToSummary(true, Ui.StartupFile("UserDate"));
        Assert.Equal(new[] { "SmartRun在试图写入应用程序列表时出现了错误。请确定您有读写文件的权利，并保证目标磁盘上有足够的剩余空间。" },
            Ui.Answer("OK", w.NextBtn.PerformClick));
    }

    [Fact]
    public void RestoreReplacingMakesTheFileTheList()
    {
        Ui.WriteList(List, "甲", "乙");
        Ui.WriteList(Sml, "丙");
        // A path longer than 100 bytes is restored whole.
        System.IO.File.WriteAllText(Sml, System.IO.File.ReadAllText(Sml).Replace("Path=/bin/丙", "Path=" + Ui.LongPath));
        var w = ToSummary(false, Sml, replace: true);
        Assert.Empty(Ui.Answer("OK", w.NextBtn.PerformClick));
        // Each list line holds name|path|command line|window state.
        Assert.Equal(new[] { "丙|" + Ui.LongPath + "|-丙|正常" }, Ui.ReadList(List));
        // A file that cannot be read as a list leaves the list as it is and the wizard open.
        var before = System.IO.File.ReadAllText(List);
        // With the .sml file gone, the restore yields one message and changes nothing.
        System.IO.File.Delete(Sml);
        w = ToSummary(false, Sml, replace: true);
        Assert.Single(Ui.Answer("OK", w.NextBtn.PerformClick));
        Assert.True(w.Visible);
        Assert.Equal(before, System.IO.File.ReadAllText(List));
        w.Close();
    }

    [Fact]
    public void RestoreAddingAppendsTheFileToTheList()
    {
        Ui.WriteList(List, "甲", "乙");
        Ui.WriteList(Sml, "丙");
        var w = ToSummary(false, Sml, replace: false);
        Assert.Empty(Ui.Answer("OK", w.NextBtn.PerformClick));
        // Only the name field before the first '|' is compared: the existing entries keep their
        // order and 丙 is appended after them.
        Assert.Equal(new[] { "甲", "乙", "丙" }, Ui.ReadList(List).Select(e => e.Split('|')[0]));
    }

    [Fact]
    public void BrowseButtonsFillThePathsFromTheirDialogs()
    {
        System.IO.File.Delete(Sml);
        var w = Open();
        // Setting FileName first and answering "Save" makes browse1 copy that name into patha.
        w.SaveList.FileName = Sml;
        Ui.Answer("Save", w.browse1.PerformClick);
        Assert.Equal(Sml, w.patha.Text);
        // The file is created before the Open dialog is answered, since an open dialog checks by
        // default that the file exists.
        Ui.WriteList(Sml, "丙");
        w.FileChoice.FileName = Sml;
        Ui.Answer("Open", w.browse2.PerformClick);
        Assert.Equal(Sml, w.pathb.Text);
        w.Close();
    }

    [Fact]
    public void CancelAsksAndAnEmptySummaryWritesNothing()
    {
        var w = Open();
        // Answering "No" to the cancel prompt keeps the wizard open.
        Assert.Single(Ui.Answer("No", w.CancelBtn.PerformClick));
        Assert.True(w.Visible);
        System.IO.File.Delete(Sml);
        w.Close();
        w = ToSummary(true, Sml);
        // Clearing RePath makes Finish refuse with the completeness message, and no file is
        // written.
        w.RePath.Text = "";
        Assert.Equal(new[] { "备份/还原向导不能完成，请检查您的各项设置的完整性。" }, Ui.Answer("OK", w.NextBtn.PerformClick));
        Assert.False(System.IO.File.Exists(Sml));
        Assert.Single(Ui.Answer("Yes", w.CancelBtn.PerformClick));
        Assert.True(w.IsDisposed);
    }
}
