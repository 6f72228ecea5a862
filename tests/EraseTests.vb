Imports System.Reflection
Imports System.Threading

' The erase jobs: each method, renaming, a run over several files, its error paths, Stop, and
' the list and the window while an erase runs.
Public Class EraseTests
    Inherits FormTest

    ' A second name of the file's data, in another folder: it shows what the erase did to the
    ' data after the file's own name is gone.
    Private Function HardLink(file As String) As String
        ' CreateDirectory returns the links folder even if an earlier call already made it, and
        ' the link keeps the file's own name; ln without -s makes a hard link, so the test needs
        ' an ln command on the path.
        Dim link = Path.Combine(Directory.CreateDirectory(Path.Combine(Dir, "links")).FullName, Path.GetFileName(file))
        Process.Start("ln", """" & file & """ """ & link & """").WaitForExit()
        Return link
    End Function

    Private Function RunErase(f As Global.SecureDelete.SecureDelete, ParamArray files As String()) As Boolean
        For Each file In files
            ' Each entry gets a second column of "0", so it has the size column that the list's
            ' other entries have.
            f.LV.Items.Add(file).SubItems.Add("0")
        Next
        f.Butstart.PerformClick()
        ' The result is False when the run has not finished within WaitUntil's default of 30
        ' seconds.
        Return Finished(f)
    End Function

    Private Function Finished(f As Global.SecureDelete.SecureDelete) As Boolean
        ' Both conditions are needed: the "Xong" box can be answered while the worker thread is
        ' still running, and the thread can end before that box is seen.
        Return WaitUntil(Function() Messages.Contains("Xong") AndAlso Not Worker(f).IsAlive)
    End Function

    Private Function Worker(f As Global.SecureDelete.SecureDelete) As Thread
        ' The worker thread is read by reflection from the form's private field named thread.
        Return f.GetType().GetField("thread", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    <Fact>
    Sub QuickTruncatesAndDeletesWithoutRepeatPanel()
        Dim file = NewFile(Path.Combine("files", "a.txt")), link = HardLink(file)
        Dim f = Open()
        f.RB3.Checked = True
        ' Choosing RB3 disables P3, and choosing RB5 at the end enables it again, so the panel
        ' follows the chosen method.
        Assert.False(f.P3.Enabled)

        Assert.True(RunErase(f, file))

        ' A length of 0 through the link shows that the data was truncated, not just unlinked; the
        ' empty folder shows that the name is gone too.
        Assert.Equal(0, New FileInfo(link).Length)
        Assert.Empty(Directory.GetFileSystemEntries(Path.GetDirectoryName(file)))
        Assert.Equal(0, f.PBfile.Value)
        f.RB5.Checked = True
        Assert.True(f.P3.Enabled)
    End Sub

    ' The file bar takes one step of 1000 / passes a pass (a third of that for DoD's three passes).
    <Theory>
    <InlineData("RB4", 3, 999)>
    <InlineData("RB5", 2, 1000)>
    <InlineData("RB6", 2, 1000)>
    Sub OverwriteMethodsRunTheirPassesThenTruncateAndDelete(method As String, passes As Integer, fileBar As Integer)
        Dim file = NewFile(Path.Combine("files", "a.txt"), 5000), link = HardLink(file)
        Dim f = Open()
        ' The method's radio button is looked up by name among GB2's controls, so each InlineData
        ' name must match a control's name.
        CType(f.GB2.Controls(method), RadioButton).Checked = True
        f.NUD.Value = passes

        Assert.True(RunErase(f, file))

        ' With RB4 and 3 passes, each step is 333, and three steps end at 999 rather than 1000;
        ' with 2 passes, 500 + 500 ends at 1000.
        Assert.Equal(fileBar, f.PBfile.Value)
        Assert.Equal(0, New FileInfo(link).Length)
        Assert.False(IO.File.Exists(file))
        Assert.Equal({"Xong"}, Messages)
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Sub RenameBeforeDeleteDeletesTheFileUnderARandomName(rename As Boolean)
        Dim file = NewFile(Path.Combine("files", "a.txt"))
        ' FileSystemWatcher raises its events on another thread, so the names go into a concurrent
        ' queue.
        Dim deleted As New Concurrent.ConcurrentQueue(Of String)
        Dim watcher As New FileSystemWatcher(Path.GetDirectoryName(file)) With {.EnableRaisingEvents = True}
        AddHandler watcher.Deleted, Sub(s, e) deleted.Enqueue(e.Name)
        Dim f = Open()
        f.CBrename.Checked = rename

        Assert.True(RunErase(f, file))

        Assert.Empty(Directory.GetFileSystemEntries(Path.GetDirectoryName(file)))
        ' This waits at most one second for a second deletion; without renaming, only one comes,
        ' and the wait just times out before the count is checked.
        WaitUntil(Function() deleted.Count = 2, 1)
        Assert.Equal(If(rename, 2, 1), deleted.Count)
        Assert.Contains("a.txt", deleted)
    End Sub

    <Fact>
    Sub SeveralFilesAreAllErasedInOneRun()
        Dim files = {NewFile("a"), NewFile("b"), NewFile("c")}
        Dim f = Open()

        Assert.True(RunErase(f, files))

        Assert.Empty(f.LV.Items)
        Assert.Empty(Directory.GetFiles(Dir))
        ' Three files put the total bar at 999, by the same arithmetic as the file bar.
        Assert.Equal(999, f.PBtotal.Value)
        Assert.True(f.Butstart.Enabled)
        Assert.False(f.Butstop.Enabled)
    End Sub

    <Fact>
    Sub StartWithAnEmptyListDoesNothing()
        Dim f = Open()

        f.Butstart.PerformClick()
        WaitUntil(Function() Not Worker(f).IsAlive)
        ' One more pump after the thread ends lets the form finish its queued updates before the
        ' buttons are checked.
        Application.DoEvents()

        Assert.True(f.Butstart.Enabled)
        Assert.False(f.Butstop.Enabled)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Sub MissingAndLockedFilesStayListedWhileTheRestAreErased()
        ' The file gone is never created, and the locked file is opened with FileShare.None so the
        ' erase cannot open it.
        Dim missing = Path.Combine(Dir, "gone"), locked = NewFile("locked"), free = NewFile("free")
        Dim f = Open()
        Using hold = IO.File.Open(locked, FileMode.Open, FileAccess.Read, FileShare.None)

            ' The erase runs inside Using, so the lock holds for the whole run.
            Assert.True(RunErase(f, missing, locked, free))

        End Using
        Assert.Equal({missing, locked}, f.LV.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        ' One of the two boxes is the "Xong" box that Finished waits for, so the two failed files
        ' bring only one other box.
        Assert.Equal(2, Messages.Count)
        Assert.True(IO.File.Exists(locked))
        Assert.False(IO.File.Exists(free))
        Assert.Equal(999, f.PBtotal.Value)
    End Sub

    ' Lists a big file (20 MB, erased in 20 passes) before the other files, starts the erase and
    ' waits until its first pass is done.
    Private Function StartBigErase(f As Global.SecureDelete.SecureDelete, ParamArray more As String()) As String
        ' At 20 MB with 20 passes, the erase runs long enough for a test to act in the middle of
        ' it.
        Dim big = NewFile("big", 20000000)
        f.NUD.Value = 20
        For Each file In {big}.Concat(more)
            f.LV.Items.Add(file).SubItems.Add("0")
        Next
        f.Butstart.PerformClick()
        WaitUntil(Function() f.PBfile.Value > 0)
        Return big
    End Function

    <Fact>
    Sub StopEndsTheEraseAndKeepsTheCurrentFileListedForTheNextStart()
        Dim f = Open()
        Dim file = StartBigErase(f)

        f.Butstop.PerformClick()

        Assert.True(WaitUntil(Function() Not Worker(f).IsAlive))
        Assert.True(f.Butstart.Enabled)
        Assert.False(f.Butstop.Enabled)
        Assert.Equal(file, f.LV.Items(0).Text)
        Assert.True(IO.File.Exists(file))
        ' The big file is still listed, so an erase with no new files, now at 1 pass, removes it.
        f.NUD.Value = 1
        Assert.True(RunErase(f))
        Assert.False(IO.File.Exists(file))
    End Sub

    <Fact>
    Sub TheFormStaysOpenUntilTheEraseEnds()
        Dim f = Open()
        Dim file = StartBigErase(f)

        f.Close()

        ' The form stays visible after Close while the erase is running.
        Assert.True(f.Visible)
        Assert.True(Finished(f))
        Assert.False(IO.File.Exists(file))
    End Sub

    <Fact>
    Sub AFileTakenOffTheListDuringAnEraseIsKept()
        Dim kept = NewFile("kept")
        Dim f = Open()
        Dim big = StartBigErase(f, kept)

        ' Index 0 holds the big file being erased, so index 1 is the file that is still waiting.
        f.LV.Items(1).Selected = True
        f.Butdel.PerformClick()

        Assert.True(Finished(f))
        Assert.False(IO.File.Exists(big))
        Assert.True(IO.File.Exists(kept))
    End Sub
End Class
