using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

// Shared by the C# parts' tests: answers the dialogs that a job opens as a user would, and reads
// and writes the product's list files.
static class Ui
{
    public static string StartupFile(string name) => Path.Combine(Application.StartupPath, name);

    // Runs action; each message box or file dialog that opens meanwhile is answered by a click on the
    // button that reads answer. Returns the texts of the message boxes (the titles of other dialogs).
    public static List<string> Answer(string answer, Action action)
    {
        var shown = new List<string>();
        var timer = new Timer { Interval = 100 };
        timer.Tick += (s, e) =>
        {
            foreach (Form f in Application.OpenForms)
            {
                var button = f.Modal && f.Visible ? f.Controls.OfType<Button>().FirstOrDefault(b => b.Text == answer) : null;
                if (button == null) continue;
                var text = f.GetType().GetField("msgbox_text", BindingFlags.Instance | BindingFlags.NonPublic);
                shown.Add(text != null ? (string)text.GetValue(f) : f.Text);
                button.PerformClick();
                return;
            }
        };
        timer.Start();
        try { action(); }
        finally { timer.Dispose(); }
        Application.DoEvents(); // takes the quit message that Application.Exit leaves queued
        return shown;
    }

    public static bool Front(Control c) => c.Parent.Controls.GetChildIndex(c) == 0;

    // A path of 118 UTF-8 bytes, longer than the 100-byte buffers that the list was once read into.
    public const string LongPath = "/home/用户/文档/常用工具/某某公司出品的软件/某某软件二零零三版/程序目录/启动程序.exe";

    // A list file as the programs write it: [KeyTree] with KeyCount and KeyN, a section per entry.
    public static void WriteList(string path, params string[] names)
    {
        var text = "[KeyTree]\r\nKeyCount=" + (names.Length - 1) + "\r\n"
            + string.Concat(names.Select((n, i) => "Key" + i + "=" + n + "\r\n"))
            + string.Concat(names.Select(n => "[" + n + "]\r\nName=" + n + "\r\nPath=/bin/" + n + "\r\nArgs=-" + n + "\r\nWindowState=正常\r\n"));
        File.WriteAllText(path, text);
    }

    // The entries of a list file, each "Name|Path|Args|WindowState".
    public static List<string> ReadList(string path)
    {
        var sections = new Dictionary<string, Dictionary<string, string>>(StringComparer.OrdinalIgnoreCase);
        Dictionary<string, string> section = null;
        foreach (var line in File.ReadAllLines(path).Select(l => l.Trim()))
        {
            if (line.StartsWith("["))
                sections[line.Trim('[', ']')] = section = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            else if (line.Contains("="))
                section[line.Substring(0, line.IndexOf('='))] = line.Substring(line.IndexOf('=') + 1);
        }
        var tree = sections["KeyTree"];
        return Enumerable.Range(0, int.Parse(tree["KeyCount"]) + 1).Select(i => sections[tree["Key" + i]])
            .Select(s => s["Name"] + "|" + s["Path"] + "|" + s["Args"] + "|" + s["WindowState"]).ToList();
    }
}
