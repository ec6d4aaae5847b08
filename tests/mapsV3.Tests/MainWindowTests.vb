' Each test builds a fresh Halo CE install under a temp folder, records it in a Mono registry kept
' in that folder, opens MainWindow and drives it through its menu, toolbar and buttons. The
' constructor must finish before Open, and Open must run before Find, Item, Names or CheckMap,
' which all search the live window. Modal dialogs are answered from a WinForms timer inside
' Answering while the click that opened them is still blocked. A cross-process file lock and a
' wait for any haloce process keep these tests from overlapping with game runs elsewhere; Dispose
' closes the window, deletes the install and releases the lock.
Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.IO
Imports System.Threading
Imports Microsoft.Win32
Imports Xunit

' Each job through MainWindow as a user starts it (menu, toolbar, buttons), on a Halo CE install
' made in a temp folder; the registry is Mono's, kept in that folder too.
Public Class MainWindowTests
    Implements IDisposable

    ''' <summary>
    ''' The constructor writes the install folder here; the no-registry test instead points its
    ''' program at an empty registry folder.
    ''' </summary>
    Const HaloCEKey = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Microsoft Games\Halo CE"
    ''' <summary>
    ''' Root is shared by every instance in the run and also holds the registry, while install is
    ''' per instance, so tests never share map folders but do share registry values.
    ''' </summary>
    Shared ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "mapsV3.Tests-" & Guid.NewGuid().ToString("N"))
    ReadOnly install As String = Path.Combine(Root, Guid.NewGuid().ToString("N"))
    ReadOnly maps As String = Path.Combine(install, "maps")
    ReadOnly sleep As String = Path.Combine(maps, "Sleep")
    Dim window As mapsV3.MainWindow
    ' The tests of 010 and 011 run stand-in games; while this lock is held they start none.
    ReadOnly gameLock As New FileStream(Path.Combine(Path.GetTempPath(), "haloce-tests.lock"), FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)

    ''' <summary>
    ''' Runs once, before any Registry call, so every registry write lands under Root rather than in
    ''' the user's registry store.
    ''' </summary>
    Shared Sub New()
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Root, "registry"))
    End Sub

    Public Sub New()
        Directory.CreateDirectory(maps)
        ' Without haloce.exe the form warns of it when it loads.
        MakeFile(Path.Combine(install, "haloce.exe"), 0)
        ' Each test overwrites the same value with its own install folder.
        Registry.SetValue(HaloCEKey, "EXE Path", install)
        ' Another suite's stand-in game may be running: the jobs refuse to work until it ends.
        Assert.True(WaitFor(Function()
                                Try
                                    ' Lock(0, 1) takes an exclusive lock on one byte and throws
                                    ' IOException while another process holds it; WaitFor retries
                                    ' for up to 120 seconds, and the lock is held until Dispose.
                                    gameLock.Lock(0, 1)
                                    Return True
                                Catch ex As IOException
                                    Return False
                                End Try
                            End Function, 120))
        ' Another process named haloce would make the window refuse to import, delete or move, so
        ' setup waits until none is left.
        Assert.True(WaitFor(Function() Process.GetProcessesByName("haloce").Length = 0, 120))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The window is closed before its install folder is deleted; Root and the registry under
        ' it are left in place.
        If window IsNot Nothing Then window.Close()
        Directory.Delete(install, True)
        ' Disposing the stream drops the byte lock, letting other suites start their games again.
        gameLock.Dispose()
    End Sub

    ''' <summary>
    ''' SetLength gives a file of exactly that size with no data written; 5 gives 5 × 1048576 =
    ''' 5242880 bytes, and 0 gives an empty file. The Long literal keeps the product from
    ''' overflowing Integer.
    ''' </summary>
    Function MakeFile(file As String, megabytes As Integer) As String
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        Using f = IO.File.Create(file)
            f.SetLength(megabytes * 1048576L)
        End Using
        Return file
    End Function

    Sub MakeScript(file As String, body As String)
        IO.File.WriteAllText(file, "#!/bin/sh" & vbLf & body & vbLf)
        ' The chmod is waited for so the script is executable before the test starts it.
        Process.Start("chmod", "+x " & file).WaitForExit()
    End Sub

    Sub Open()
        ' With this context on the test thread, anything the form posts back through
        ' SynchronizationContext runs whenever WaitFor or a dialog pumps messages.
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        window = New mapsV3.MainWindow()
        window.Show()
    End Sub

    Function Find(Of T As Control)(name As String) As T
        ' The search covers nested controls; no match throws at (0), and a control of another type
        ' throws in CType.
        Return CType(window.Controls.Find(name, True)(0), T)
    End Function

    Function Names(list As String) As String
        Dim all As New List(Of String)
        For Each item As ListViewItem In Find(Of ListView)(list).Items
            all.Add(item.Text)
        Next
        ' Sorting makes the result independent of list order, so "b.map a.map" compares as "a.map
        ' b.map"; an empty list gives "".
        all.Sort()
        Return String.Join(" ", all.ToArray())
    End Function

    Sub CheckMap(list As String, name As String)
        For Each map As ListViewItem In Find(Of ListView)(list).Items
            If map.Text = name Then map.Checked = True
        Next
    End Sub

    Function Item(name As String) As ToolStripItem
        Dim found = Item(Find(Of ToolStrip)("MainMenu").Items, name)
        ' The menu is searched before the toolbar, and Nothing comes back when neither has the
        ' name.
        Return If(found, Item(Find(Of ToolStrip)("MainToolbar").Items, name))
    End Function

    Shared Function Item(items As ToolStripItemCollection, name As String) As ToolStripItem
        For Each i As ToolStripItem In items
            ' Searching is depth-first through drop-down items, and the first match wins.
            Dim found = If(i.Name = name, i, If(TypeOf i Is ToolStripDropDownItem, Item(CType(i, ToolStripDropDownItem).DropDownItems, name), Nothing))
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Shared Function WaitFor(done As Func(Of Boolean), Optional seconds As Integer = 10) As Boolean
        Dim ends = DateTime.Now.AddSeconds(seconds)
        While Not done() AndAlso DateTime.Now < ends
            ' Pumping messages lets the form handle clicks, timers and refreshes while the test
            ' waits; with the default 10 seconds that is about 500 polls of 20 ms.
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        ' Checking once more after the deadline means a condition met at the last moment still
        ' counts.
        Return done()
    End Function

    ' Runs a click and answers each modal dialog it opens in turn; returns each dialog's message
    ' (a message box) or Name.
    Shared Function Answering(click As Action, ParamArray answers As Action(Of Form)()) As List(Of String)
        Dim seen As New List(Of String)
        ' A WinForms timer ticks on this thread whenever messages are pumped, including by a modal
        ' dialog's own loop, so it fires while click() is blocked inside ShowDialog.
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       ' seen.Count both indexes answers and stops the ticks once
                                       ' every answer is used, so the second dialog gets
                                       ' answers(1) and any extra dialog stays open.
                                       If Not f.Modal OrElse Not f.Visible OrElse seen.Count = answers.Length Then Continue For
                                       ' A form with a non-public msgbox_text field reports that
                                       ' text; any other form reports its Name.
                                       Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                       seen.Add(If(text IsNot Nothing, CStr(text.GetValue(f)), f.Name))
                                       answers(seen.Count - 1)(f)
                                       ' Only one dialog is answered per tick, so a dialog still
                                       ' closing is not answered twice.
                                       Exit For
                                   Next
                               End Sub
        timer.Start()
        click()
        ' Dialogs opened after click() returns are not answered.
        timer.Stop()
        Return seen
    End Function

    Shared Function Answer(result As DialogResult) As Action(Of Form)
        ' Setting DialogResult on a modal form closes it with that result.
        Return Sub(f) f.DialogResult = result
    End Function

    ' Picks files in the open-file dialog by their full paths.
    Shared Function Choose(ParamArray files As String()) As Action(Of Form)
        Return Sub(f)
                   Dim name As Control = Nothing
                   For Each c As Control In f.Controls
                       ' The topmost ComboBox is taken as the file-name box; without one, name
                       ' stays Nothing and the next line throws.
                       If c.GetType() Is GetType(ComboBox) AndAlso (name Is Nothing OrElse c.Top < name.Top) Then name = c
                   Next
                   ' Each path is quoted and the quotes are joined by spaces, so files a and b
                   ' become "a" "b".
                   name.Text = """" & String.Join(""" """, files) & """"
                   For Each c As Control In f.Controls
                       If TypeOf c Is Button AndAlso c.Text = "Open" Then CType(c, Button).PerformClick()
                   Next
               End Sub
    End Function

    <Fact>
    Public Sub Load_ListsMapsLowerCasedWithSizes_KeepsSystemMapsOutOfTheActiveList_AndMakesSleep()
        ' The mixed-case name should be listed lower-cased, ui.map should stay out of the active
        ' list, and readme.txt should not be listed at all.
        MakeFile(Path.Combine(maps, "BloodGulch.MAP"), 5)
        MakeFile(Path.Combine(maps, "ui.map"), 1)
        MakeFile(Path.Combine(maps, "readme.txt"), 1)
        Open()
        Assert.Equal("bloodgulch.map", Names("lsv_Active"))
        Assert.Equal("5.00MB", Find(Of ListView)("lsv_Active").Items(0).SubItems(1).Text)
        Assert.Equal("", Names("lsv_Inactive"))
        Assert.True(Directory.Exists(sleep))
    End Sub

    <Fact>
    Public Sub Import_MovesMapsIntoMaps_AndSkipsNamesAlreadyThere()
        MakeFile(Path.Combine(maps, "bloodgulch.map"), 5)
        Dim map = MakeFile(Path.Combine(install, "download", "new.map"), 1)
        Dim same = MakeFile(Path.Combine(install, "download", "bloodgulch.map"), 1)
        Open()
        ' The first answer picks both files in the open dialog and the second closes the message
        ' about the duplicate name; told(1) is that message.
        Dim told = Answering(Sub()
                                 Item("ma_Import").PerformClick()
                                 ' Waiting inside the click keeps the timer running until the list
                                 ' has refreshed.
                                 WaitFor(Function() Names("lsv_Active") = "bloodgulch.map new.map")
                             End Sub, Choose(map, same), Answer(DialogResult.OK))
        Assert.Equal("bloodgulch.map: ", told(1).Substring(0, 16))
        Assert.Equal("bloodgulch.map new.map", Names("lsv_Active"))
        Assert.False(IO.File.Exists(map))
        ' The duplicate stays in the download folder, and the 5 MB map in maps is not replaced by
        ' the 1 MB one.
        Assert.True(IO.File.Exists(same))
        Assert.Equal(5 * 1048576L, New FileInfo(Path.Combine(maps, "bloodgulch.map")).Length)
    End Sub

    <Fact>
    Public Sub Delete_AfterYes_RemovesTheCheckedMaps()
        MakeFile(Path.Combine(sleep, "a.map"), 1)
        MakeFile(Path.Combine(sleep, "b.map"), 1)
        Open()
        ' Index 1 shows the inactive list, where the checked map is deleted.
        Find(Of TabControl)("tab_Halo").SelectedIndex = 1
        CheckMap("lsv_Inactive", "a.map")
        Dim asked = Answering(Sub() Item("ma_Delete").PerformClick(), Answer(DialogResult.Yes))
        Assert.Equal("You are sure you want to DELETE ALL CHECKED MAP(S)?", asked(0))
        Assert.Equal("b.map", Names("lsv_Inactive"))
        Assert.False(IO.File.Exists(Path.Combine(sleep, "a.map")))
    End Sub

    <Fact>
    Public Sub Move_SetsCheckedMapsInactive_AndBackActive()
        MakeFile(Path.Combine(maps, "a.map"), 1)
        MakeFile(Path.Combine(maps, "b.map"), 1)
        Open()
        CheckMap("lsv_Active", "a.map")
        Find(Of Button)("But_SetInactive").PerformClick()
        Assert.Equal("a.map", Names("lsv_Inactive"))
        Assert.Equal("b.map", Names("lsv_Active"))
        Assert.True(IO.File.Exists(Path.Combine(sleep, "a.map")))
        Find(Of TabControl)("tab_Halo").SelectedIndex = 1
        ' Only a.map is inactive here, so item 0 is a.map.
        Find(Of ListView)("lsv_Inactive").Items(0).Checked = True
        Find(Of Button)("But_SetActive").PerformClick()
        Assert.Equal("a.map b.map", Names("lsv_Active"))
        Assert.Equal("", Names("lsv_Inactive"))
    End Sub

    <Fact>
    Public Sub CheckAll_And_UncheckAll_WorkOnTheShownList()
        MakeFile(Path.Combine(maps, "a.map"), 1)
        MakeFile(Path.Combine(maps, "b.map"), 1)
        MakeFile(Path.Combine(sleep, "c.map"), 1)
        Open()
        Item("ma_Check").PerformClick()
        Assert.Equal(2, Find(Of ListView)("lsv_Active").CheckedItems.Count)
        ' Only the shown active list is checked; c.map in the inactive list stays unchecked.
        Assert.Empty(Find(Of ListView)("lsv_Inactive").CheckedItems)
        Item("ma_Uncheck").PerformClick()
        Assert.Empty(Find(Of ListView)("lsv_Active").CheckedItems)
    End Sub

    <Fact>
    Public Sub RunHalo_StartsHaloceWithTheChosenArguments_InTheInstallFolder()
        Dim log = Path.Combine(install, "started.txt")
        ' The script writes its working directory and arguments to the log, which shows both where
        ' and how the game was started.
        MakeScript(Path.Combine(install, "haloce.exe"), "echo ""$PWD $*"" > '" & log & "'")
        Open()
        Item("tb_HaloArgs").Text = "-console -devmode"
        Item("tbn_RunHalo").PerformClick()
        Assert.True(WaitFor(Function() IO.File.Exists(log) AndAlso IO.File.ReadAllText(log).Length > 0))
        Assert.Equal(install & " -console -devmode" & vbLf, IO.File.ReadAllText(log))
    End Sub

    <Fact>
    Public Sub WhileHaloRuns_ImportDeleteAndMoveAreRefused()
        MakeFile(Path.Combine(maps, "a.map"), 1)
        Dim game = Path.Combine(install, "haloce")
        ' A copy of sleep named haloce gives a process of that name, and its argument 30 keeps it
        ' running for 30 seconds.
        IO.File.Copy("/bin/sleep", game)
        Process.Start("chmod", "+x " & game).WaitForExit()
        Open()
        Item("ma_Check").PerformClick()
        Using running = Process.Start(game, "30")
            Assert.True(WaitFor(Function() Process.GetProcessesByName("haloce").Length > 0))
            Assert.Equal({"You cannot Import maps while Halo is running!"}, Answering(Sub() Item("ma_Import").PerformClick(), Answer(DialogResult.OK)))
            Assert.Equal({"You cannot Delete maps while Halo is running!"}, Answering(Sub() Item("ma_Delete").PerformClick(), Answer(DialogResult.OK)))
            Assert.Equal({"You cannot move maps while Halo is running!"}, Answering(Sub() Find(Of Button)("But_SetInactive").PerformClick(), Answer(DialogResult.OK)))
            ' The process is killed and waited for so the next test's constructor does not wait
            ' for it.
            running.Kill()
            running.WaitForExit()
        End Using
        ' The map is still in maps, so the refused move changed nothing.
        Assert.True(IO.File.Exists(Path.Combine(maps, "a.map")))
    End Sub

    <Fact>
    Public Sub About_ShowsTheAboutBox()
        Open()
        Assert.Equal({"About"}, Answering(Sub() Item("mh_About").PerformClick(), Answer(DialogResult.OK)))
    End Sub

    <Fact>
    Public Sub OpenCEFolder_OpensTheMapsFolderInExplorer()
        Dim bin = Path.Combine(install, "bin"), log = Path.Combine(install, "explorer.txt")
        Directory.CreateDirectory(bin)
        MakeScript(Path.Combine(bin, "explorer.exe"), "echo ""$*"" > '" & log & "'")
        Dim searched = Environment.GetEnvironmentVariable("PATH")
        ' The script's folder goes first on PATH, so the window starts it by the name
        ' explorer.exe.
        Environment.SetEnvironmentVariable("PATH", bin & ":" & searched)
        Try
            Open()
            Item("mf_Open").PerformClick()
            Assert.True(WaitFor(Function() IO.File.Exists(log) AndAlso IO.File.ReadAllText(log).Length > 0))
            ' The expected argument ends in a backslash: install & "\maps\".
            Assert.Equal(install & "\maps\" & vbLf, IO.File.ReadAllText(log))
        Finally
            ' PATH is restored even when an assert fails, so later tests search the usual folders.
            Environment.SetEnvironmentVariable("PATH", searched)
        End Try
    End Sub

    ' The message ends the program, so it runs on its own and is answered through the X display.
    <Fact>
    Public Sub WithoutTheInstallInTheRegistry_ItSaysSoAndCloses()
        Dim start As New ProcessStartInfo("mono", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "mapsV3.exe")) With {.UseShellExecute = False}
        ' Pointing the separate program at a folder that does not exist leaves the Halo CE key
        ' missing.
        start.EnvironmentVariables("MONO_REGISTRY_PATH") = Path.Combine(install, "no registry")
        Using program = Process.Start(start)
            ' xdotool waits for a visible window with this title and presses Return in it; exit
            ' code 0 means the window was found and answered.
            Dim answer = Process.Start("xdotool", "search --sync --onlyvisible --name ""HaloCE Maps Manager V3"" key --window %1 Return")
            Assert.True(answer.WaitForExit(20000) AndAlso answer.ExitCode = 0)
            ' After the message is answered the program should end within 20 seconds.
            Assert.True(program.WaitForExit(20000))
        End Using
    End Sub
End Class
