/*
 * Builds a Halo CE install under a temp folder for each test, points the registry value "EXE Path"
 * at it, then drives mainWindow by clicking its menu items, toolbar items and buttons, and checks
 * the list views and files that result. Controls are found by Name: Controls.Find for nested
 * controls, a recursive walk for tool strip items. WaitFor polls while running the message loop,
 * so work the window finishes after a click can complete. Answering handles modal dialogs with a
 * timer, because a click that opens one does not return until it closes.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Threading;
using System.Windows.Forms;
using HaloMapsManager;
using ICSharpCode.SharpZipLib.Zip;
using Microsoft.Win32;
using Xunit;

// Each job through mainWindow as a user starts it (menu, toolbar, buttons), on a Halo CE install made
// in a temp folder; the registry is Mono's, kept in that folder too.
public class MainWindowTests : IDisposable
{
    /// <summary>
    /// Registry.SetValue takes the full key path with its hive and creates the key if it is
    /// missing, so no key has to exist beforehand.
    /// </summary>
    const string HaloCEKey = @"HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Microsoft Games\Halo CE";
    /// <summary>
    /// Static, so all tests in this class share one Root per run; the per-test installs and the
    /// registry folder both sit under it.
    /// </summary>
    static readonly string Root = Path.Combine(Path.GetTempPath(), "HaloMapsManager.Tests-" + Guid.NewGuid().ToString("N"));
    /// <summary>
    /// A new folder for each test instance, so maps left by one test never show up in another;
    /// Dispose deletes it recursively.
    /// </summary>
    readonly string install = Path.Combine(Root, Guid.NewGuid().ToString("N"));
    /// <summary>
    /// maps is the folder the active list shows; sleep, its Sleep subfolder, holds the maps the
    /// inactive list shows, as the move test checks on disk.
    /// </summary>
    readonly string maps, sleep;
    mainWindow window;
    // The tests of 010 and 011 run stand-in games; while this lock is held they start none.
    readonly FileStream gameLock = new FileStream(Path.Combine(Path.GetTempPath(), "haloce-tests.lock"),
                                                  FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite);

    /// <summary>
    /// Runs before the first instance is built, so the registry folder is chosen before any test
    /// touches Registry.
    /// </summary>
    static MainWindowTests()
    {
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Root, "registry"));
    }

    public MainWindowTests()
    {
        maps = Path.Combine(install, "maps");
        sleep = Path.Combine(maps, "Sleep");
        Directory.CreateDirectory(maps);
        // Written before the window opens, since the window reads it to find the install; one test
        // deletes the value again to see the refusal.
        Registry.SetValue(HaloCEKey, "EXE Path", install);
        // Another suite's stand-in game may be running: the jobs refuse to work until it ends.
        Assert.True(WaitFor(() => { try { gameLock.Lock(0, 1); return true; } catch (IOException) { return false; } }, 120));
        // Lock throws IOException while another holder has the byte, so the wait above retries
        // until it is free; this one then waits up to 120 seconds until no process named haloce is
        // left.
        Assert.True(WaitFor(() => Process.GetProcessesByName("haloce").Length == 0, 120));
    }

    /// <summary>
    /// Closes the window before deleting its install, and releases the lock last, so a waiting
    /// suite starts its game only after this test's files are gone.
    /// </summary>
    public void Dispose()
    {
        if (window != null) window.Close();
        Directory.Delete(install, true);
        gameLock.Dispose();
    }

    /// <summary>
    /// Creates the parent folders and a file of the given size with no written content; 5 gives 5 ×
    /// 1048576 = 5242880 bytes, which the window shows as "5.00MB". The long literal keeps the
    /// product from overflowing int.
    /// </summary>
    string MakeFile(string path, int megabytes)
    {
        Directory.CreateDirectory(Path.GetDirectoryName(path));
        using (FileStream f = File.Create(path)) f.SetLength(megabytes * 1048576L);
        return path;
    }

    /// <summary>
    /// Showing the form runs its Load, so tests create their files before calling this.
    /// </summary>
    mainWindow Open()
    {
        window = new mainWindow();
        window.Show();
        return window;
    }

    /// <summary>
    /// Searches nested controls too; throws if no control has that name.
    /// </summary>
    ListView List(string name)
    {
        return (ListView)window.Controls.Find(name, true)[0];
    }

    /// <summary>
    /// Item texts sorted and joined by spaces, e.g. "bloodgulch.map new.map zipped.map", so tests
    /// don't depend on list order; an empty list gives "".
    /// </summary>
    string Names(string list)
    {
        List<string> names = new List<string>();
        foreach (ListViewItem item in List(list).Items) names.Add(item.Text);
        names.Sort();
        return string.Join(" ", names.ToArray());
    }

    /// <summary>
    /// Looks in the main menu first, then in the toolbar named mainToolstrip; yields null if
    /// neither holds the name.
    /// </summary>
    ToolStripItem Item(string name)
    {
        return Item(window.MainMenuStrip.Items, name) ?? Item(((ToolStrip)window.Controls.Find("mainToolstrip", true)[0]).Items, name);
    }

    static ToolStripItem Item(ToolStripItemCollection items, string name)
    {
        foreach (ToolStripItem item in items) {
            // Depth-first: an item whose name matches wins, otherwise a drop-down item's children
            // are searched; the first match in collection order is returned.
            ToolStripItem found = item.Name == name ? item : item is ToolStripDropDownItem ? Item(((ToolStripDropDownItem)item).DropDownItems, name) : null;
            if (found != null) return found;
        }
        return null;
    }

    void ShowTab(int index)
    {
        ((TabControl)window.Controls.Find("mapCenter", true)[0]).SelectedIndex = index;
    }

    /// <summary>
    /// Checks done every 20 ms, running pending window messages in between, and asks once more
    /// after the deadline so a condition met right at timeout still counts; the default wait is 10
    /// seconds.
    /// </summary>
    static bool WaitFor(Func<bool> done, int seconds = 10)
    {
        DateTime end = DateTime.Now.AddSeconds(seconds);
        while (!done() && DateTime.Now < end) {
            Application.DoEvents();
            Thread.Sleep(20);
        }
        return done();
    }

    // Runs a click and answers each modal dialog it opens in turn; returns each dialog's message
    // (a message box) or Name.
    static List<string> Answering(Action click, params Action<Form>[] answers)
    {
        List<string> seen = new List<string>();
        System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer();
        timer.Interval = 100;
        // A WinForms timer ticks on the UI thread inside the dialog's own modal loop, which is how
        // this runs while click is still blocked.
        timer.Tick += delegate {
            foreach (Form f in Application.OpenForms) {
                // Skips non-modal or hidden forms, and stops handling once every answer has been
                // used; further dialogs are left alone.
                if (!f.Modal || !f.Visible || seen.Count == answers.Length) continue;
                // msgbox_text is a private instance field found by reflection; forms that have it
                // record its text, all others record their Name.
                var text = f.GetType().GetField("msgbox_text", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
                seen.Add(text != null ? (string)text.GetValue(f) : f.Name);
                answers[seen.Count - 1](f);
                break;
            }
        };
        timer.Start();
        click();
        timer.Stop();
        return seen;
    }

    /// <summary>
    /// Setting DialogResult on a modal form closes it and makes ShowDialog return that value.
    /// </summary>
    static Action<Form> Answer(DialogResult result)
    {
        return f => f.DialogResult = result;
    }

    // Picks files in the open-file dialog by their full paths.
    static Action<Form> Choose(params string[] files)
    {
        return f => {
            Control name = null;
            // Takes the topmost ComboBox among the dialog's direct controls as the file name box;
            // throws a null reference if there is none.
            foreach (Control c in f.Controls) if (c.GetType() == typeof(ComboBox) && (name == null || c.Top < name.Top)) name = c;
            // Each path is quoted and the quoted paths are joined by spaces, so paths a and b
            // become "a" "b" with the quotes, picking several files at once.
            name.Text = "\"" + string.Join("\" \"", files) + "\"";
            foreach (Control c in f.Controls) if (c is Button && c.Text == "Open") ((Button)c).PerformClick();
        };
    }

    [Fact]
    public void Load_ListsMapsWithSizes_KeepsSystemMapsOutOfTheActiveList_AndMakesSleep()
    {
        // Only bloodgulch.map may appear: ui.map must stay out of the active list and readme.txt
        // is not a map.
        MakeFile(Path.Combine(maps, "bloodgulch.map"), 5);
        MakeFile(Path.Combine(maps, "ui.map"), 1);
        MakeFile(Path.Combine(maps, "readme.txt"), 1);
        Open();
        Assert.Equal("bloodgulch.map", Names("lsvActiveMaps"));
        Assert.Equal("5.00MB", List("lsvActiveMaps").Items[0].SubItems[1].Text);
        Assert.Equal("", Names("lsvInactiveMaps"));
        Assert.True(Directory.Exists(sleep));
    }

    [Fact]
    public void Import_MovesMaps_SkipsNamesAlreadyThere_AndTakesMapsOutOfZips()
    {
        MakeFile(Path.Combine(maps, "bloodgulch.map"), 5);
        string from = Path.Combine(install, "download");
        string map = MakeFile(Path.Combine(from, "new.map"), 1);
        // This 1 MiB file has the same name as the 5 MiB map already installed.
        string same = MakeFile(Path.Combine(from, "bloodgulch.map"), 1);
        MakeFile(Path.Combine(from, "zip", "inside", "zipped.map"), 1);
        MakeFile(Path.Combine(from, "zip", "readme.txt"), 1);
        string zip = Path.Combine(from, "maps.zip");
        // The zip holds inside/zipped.map, nested in a folder, and readme.txt; FastZip recurses
        // into subfolders with no file filter.
        new FastZip().CreateZip(zip, Path.Combine(from, "zip"), true, null);
        Open();
        // Exactly one dialog opens, the file picker, which is given all three paths at once.
        Assert.Single(Answering(() => Item("mnu301_ImportMaps").PerformClick(), Choose(map, same, zip)));
        Assert.True(WaitFor(() => Names("lsvActiveMaps") == "bloodgulch.map new.map zipped.map"));
        Assert.False(File.Exists(map));
        // The clashing file stays where it was and the installed map keeps its 5 MiB length, so
        // nothing was overwritten.
        Assert.True(File.Exists(same));
        Assert.Equal(5 * 1048576L, new FileInfo(Path.Combine(maps, "bloodgulch.map")).Length);
        Assert.False(File.Exists(Path.Combine(maps, "readme.txt")));
    }

    [Fact]
    public void Delete_AfterYes_RemovesCheckedMapsButNotSystemMaps()
    {
        MakeFile(Path.Combine(sleep, "a.map"), 1);
        MakeFile(Path.Combine(sleep, "b.map"), 1);
        MakeFile(Path.Combine(sleep, "ui.map"), 1);
        Open();
        ShowTab(1);
        // Checks a.map and ui.map but not b.map, so the result shows both that checked maps go and
        // that ui.map survives though checked.
        foreach (ListViewItem item in List("lsvInactiveMaps").Items) item.Checked = item.Text != "b.map";
        List<string> asked = Answering(() => Item("mnu303_DeleteMaps").PerformClick(), Answer(DialogResult.Yes));
        Assert.Equal("Are you sure you wanto permanently delete the checked maps(s)?", asked[0]);
        Assert.True(WaitFor(() => Names("lsvInactiveMaps") == "b.map ui.map"));
        Assert.False(File.Exists(Path.Combine(sleep, "a.map")));
    }

    [Fact]
    public void Move_SetsCheckedMapsInactive_AndBackActive()
    {
        MakeFile(Path.Combine(maps, "a.map"), 1);
        MakeFile(Path.Combine(maps, "b.map"), 1);
        Open();
        // Items may come in either order, so the index of a.map is found before checking it.
        List("lsvActiveMaps").Items[List("lsvActiveMaps").Items[0].Text == "a.map" ? 0 : 1].Checked = true;
        ((Button)window.Controls.Find("bnMoveInactive", true)[0]).PerformClick();
        Assert.True(WaitFor(() => Names("lsvInactiveMaps") == "a.map"));
        Assert.Equal("b.map", Names("lsvActiveMaps"));
        Assert.True(File.Exists(Path.Combine(sleep, "a.map")));
        ShowTab(1);
        List("lsvInactiveMaps").Items[0].Checked = true;
        ((Button)window.Controls.Find("bnMoveActive", true)[0]).PerformClick();
        Assert.True(WaitFor(() => Names("lsvActiveMaps") == "a.map b.map"));
        Assert.Equal("", Names("lsvInactiveMaps"));
    }

    [Fact]
    public void CheckAll_And_UncheckAll_WorkOnTheShownList()
    {
        MakeFile(Path.Combine(maps, "a.map"), 1);
        MakeFile(Path.Combine(maps, "b.map"), 1);
        MakeFile(Path.Combine(sleep, "c.map"), 1);
        Open();
        // With the first tab showing, CheckAll checks only the active list; c.map in the inactive
        // list stays unchecked.
        Item("mnu305_CheckAll").PerformClick();
        Assert.Equal(2, List("lsvActiveMaps").CheckedItems.Count);
        Assert.Empty(List("lsvInactiveMaps").CheckedItems);
        Item("mnu306_UncheckAll").PerformClick();
        Assert.Empty(List("lsvActiveMaps").CheckedItems);
    }

    [Fact]
    public void RunHalo_StartsHaloceWithTheChosenArguments_InTheInstallFolder()
    {
        string log = Path.Combine(install, "started.txt");
        // A shell script named haloce.exe writes its working folder and its arguments to
        // started.txt, showing how the window launched it.
        File.WriteAllText(Path.Combine(install, "haloce.exe"), "#!/bin/sh\necho \"$PWD $*\" > '" + log + "'\n");
        Process.Start("chmod", "+x " + Path.Combine(install, "haloce.exe")).WaitForExit();
        Open();
        ((ToolStripComboBox)Item("stripCommands")).Text = "-console -devmode";
        Item("stripLaunch").PerformClick();
        Assert.True(WaitFor(() => File.Exists(log) && File.ReadAllText(log).Length > 0));
        // Working folder is the install and the arguments from stripCommands come through
        // unchanged, followed by the newline echo adds.
        Assert.Equal(install + " -console -devmode\n", File.ReadAllText(log));
    }

    [Fact]
    public void RunHalo_WithoutAnInstall_IsRefusedWithAMessage()
    {
        Registry.LocalMachine.OpenSubKey(@"SOFTWARE\Microsoft\Microsoft Games\Halo CE", true).DeleteValue("EXE Path");
        Open();
        // One message box is shown and answered, and the window stays open after it.
        Assert.Single(Answering(() => Item("stripLaunch").PerformClick(), Answer(DialogResult.OK)));
        Assert.True(window.Visible);
    }

    [Fact]
    public void WhileHaloRuns_ImportDeleteMoveAndRunHaloAreRefused()
    {
        MakeFile(Path.Combine(maps, "a.map"), 1);
        string game = Path.Combine(install, "haloce");
        // A copy of /bin/sleep named haloce, so GetProcessesByName("haloce") finds it; started
        // with 30 it runs for 30 seconds unless killed.
        File.Copy("/bin/sleep", game);
        Process.Start("chmod", "+x " + game).WaitForExit();
        Open();
        // All maps are checked, so delete and move would have something to act on if they were not
        // refused.
        Item("mnu305_CheckAll").PerformClick();
        using (Process running = Process.Start(game, "30")) {
            Assert.True(WaitFor(() => Process.GetProcessesByName("haloce").Length > 0));
            Assert.Equal(new[] { "You cannot import maps while Halo is running." }, Answering(() => Item("mnu301_ImportMaps").PerformClick(), Answer(DialogResult.OK)));
            Assert.Equal(new[] { "You cannot delete maps while Halo is running." }, Answering(() => Item("mnu303_DeleteMaps").PerformClick(), Answer(DialogResult.OK)));
            Assert.Equal(new[] { "You cannot move maps while Halo is running." }, Answering(() => ((Button)window.Controls.Find("bnMoveInactive", true)[0]).PerformClick(), Answer(DialogResult.OK)));
            Assert.Equal(new[] { "Halo is already running." }, Answering(() => Item("stripLaunch").PerformClick(), Answer(DialogResult.OK)));
            // Killed and waited for inside the using, so the next test's wait for no haloce
            // process does not run out.
            running.Kill();
            running.WaitForExit();
        }
        Assert.True(File.Exists(Path.Combine(maps, "a.map")));
    }

    [Fact]
    public void About_ShowsTheAboutBox()
    {
        Open();
        // The about box is not a message box, so its Name "About" is what Answering records.
        Assert.Equal(new[] { "About" }, Answering(() => Item("mnu401_About").PerformClick(), Answer(DialogResult.OK)));
    }

    [Fact]
    public void WhatsMyCDKey_ShowsTheKeyTheGameKeepsInTheRegistry()
    {
        Registry.SetValue(HaloCEKey, "CDKey", "ABCDE-FGHIJ-KLMNO-PQRST");
        Open();
        string shown = null;
        // The dialog's first control holds the key text, read before the dialog is closed.
        Answering(() => Item("mnu403_MyKeyIs").PerformClick(), f => { shown = f.Controls[0].Text; f.DialogResult = DialogResult.OK; });
        Assert.Equal("ABCDE-FGHIJ-KLMNO-PQRST", shown);
    }

    [Fact]
    public void OpenCEFolder_OpensTheMapsFolderInExplorer()
    {
        string bin = Path.Combine(install, "bin"), log = Path.Combine(install, "explorer.txt");
        Directory.CreateDirectory(bin);
        // A script named explorer.exe that writes its arguments to explorer.txt is put first on
        // PATH, so the window's launch of explorer runs it.
        File.WriteAllText(Path.Combine(bin, "explorer.exe"), "#!/bin/sh\necho \"$*\" > '" + log + "'\n");
        Process.Start("chmod", "+x " + Path.Combine(bin, "explorer.exe")).WaitForExit();
        string path = Environment.GetEnvironmentVariable("PATH");
        Environment.SetEnvironmentVariable("PATH", bin + ":" + path);
        try {
            Open();
            Item("mnu101_Open").PerformClick();
            Assert.True(WaitFor(() => File.Exists(log) && File.ReadAllText(log).Length > 0));
            Assert.Equal(maps + "/\n", File.ReadAllText(log));
        } finally {
            // PATH is process-wide, so it is put back even when the test fails.
            Environment.SetEnvironmentVariable("PATH", path);
        }
    }
}
