Imports System.Reflection

' The jobs of the form itself: start, language, and the list of files to erase.
Public Class FormTests
    Inherits FormTest

    <Fact>
    Sub StartOpensTheMainWindowWithItsIconAndVietnameseTexts()
        ' The program's own application object starts the form the way the program starts it, with
        ' no arguments.
        Dim app As New Global.SecureDelete.My.MyApplication()
        Dim main As Form = Nothing
        Dim look As New Timer With {.Interval = 100}
        ' The timer stops itself on its first tick, so it takes and closes the first open form
        ' once; Run returns only after that form is closed.
        AddHandler look.Tick, Sub()
                                  look.Stop()
                                  main = Application.OpenForms(0)
                                  main.Close()
                              End Sub
        look.Start()
        app.Run(New String() {})

        ' After closing, the form's properties can still be read to check what the start set up.
        Dim f = CType(main, Global.SecureDelete.SecureDelete)
        Assert.Equal(32, f.Icon.Width)
        Assert.Equal("Ghi đè lên tập tin bằng dữ liệu 0", f.RB4.Text)
        Assert.Equal("Bắt đầu", f.Butstart.Text)
    End Sub

    <Fact>
    Sub EnglishSettingLoadsEveryTextFromTheLanguageFile()
        Dim f = Open("English")

        Assert.Equal({"Erase method", "Overwrite the file with zeros", "Overwrite with random data", "Times to repeat the erase"}, {f.GB2.Text, f.RB4.Text, f.RB5.Text, f.Lb1.Text})
        ' The trailing line break shows that a line break in the language line reaches the radio
        ' button's text.
        Assert.Equal("US DoD 5220.22-M" & vbCrLf & "Several times slower, safer" & vbCrLf, f.RB6.Text)
        Assert.StartsWith("Very fast.", f.RB3.Text)
        Assert.StartsWith("Rename", f.CBrename.Text)
        Assert.Equal("Total progress" & vbCrLf & vbCrLf & "Current file", f.Lb2.Text)
        Assert.Equal({"File", "Folder", "Add", "Remove", "Start", "Stop", "File", "Size"}, {f.RB1.Text, f.RB2.Text, f.Butadd.Text, f.Butdel.Text, f.Butstart.Text, f.Butstop.Text, f.LV.Columns(0).Text, f.LV.Columns(1).Text})
        ' After the longer English label, NUD is placed 6 pixels to the right of Lb1.
        Assert.Equal(f.Lb1.Right + 6, f.NUD.Left)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Sub LanguageFileWithoutItsHeaderShowsAnErrorAndTheFormStillOpens()
        ' The Language folder beside the test assembly is where the loader looks for name.txt.
        Dim folder = Path.Combine(Path.GetDirectoryName(GetType(MD).Assembly.Location), "Language")
        ' Broken.txt holds only a [GENERAL] section with one word, and loading fails with one
        ' message box while the designer texts stay.
        IO.File.WriteAllText(Path.Combine(folder, "Broken.txt"), "[GENERAL]" & vbCrLf & "File" & vbCrLf)
        Try
            Dim f = Open("Broken")
            Assert.Single(Messages)
            Assert.True(f.Visible)
            Assert.Equal("Bắt đầu", f.Butstart.Text)
        Finally
            ' Finally deletes the file even when an assertion fails.
            IO.File.Delete(Path.Combine(folder, "Broken.txt"))
        End Try
    End Sub

    <Fact>
    Sub AddFilesListsEachChosenFileWithItsSize()
        Dim a = NewFile("a.txt", 3), b = NewFile("b.txt", 6)
        Dim f = Open()
        ' Mono's file dialog takes several files as quoted names, separated by spaces, in its
        ' editable combo box.
        InDialog = Sub(w) w.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = """" & a & """ """ & b & """"

        f.Butadd.PerformClick()

        Assert.Equal({a & " 3", b & " 6"}, Listed(f))
    End Sub

    <Fact>
    Sub AddFolderListsEveryFileInItAndItsSubfolders()
        Dim a = NewFile("a.txt", 3), b = NewFile(Path.Combine("sub", "b.txt"), 6)
        Dim f = Open()
        f.RB2.Checked = True
        ' The folder dialog starts at Dir, and InDialog does nothing, so pressing OK chooses Dir.
        f.FBD.SelectedPath = Dir
        InDialog = Sub(w)
                   End Sub

        f.Butadd.PerformClick()

        ' The folder's files are sorted before comparing, since the order in which they are listed
        ' is not fixed.
        Assert.Equal({a & " 3", b & " 6"}, Listed(f).OrderBy(Function(s) s))
    End Sub

    <Fact>
    Sub DroppedFilesAreListedWithTheirSize()
        Dim a = NewFile("a.txt", 3), b = NewFile("b.txt", 6)
        Dim f = Open()
        ' The drop offers all effects and starts at None, so the effect checked later comes from
        ' the form's handler.
        Dim drop As New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {a, b}), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)

        For Each name In {"OnDragEnter", "OnDragDrop"}
            ' The protected OnDragEnter and OnDragDrop are invoked by reflection on LV, raising
            ' the events that a real drop raises.
            GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.LV, {drop})
        Next

        Assert.Equal(DragDropEffects.Copy, drop.Effect)
        Assert.Equal({a & " 3", b & " 6"}, Listed(f))
    End Sub

    <Fact>
    Sub RemoveTakesTheSelectedEntriesOffTheList()
        Dim f = Open()
        For Each name In {"a", "b", "c", "d"}
            f.LV.Items.Add(name).SubItems.Add("1")
        Next
        f.LV.Items(0).Selected = True
        f.LV.Items(1).Selected = True
        f.LV.Items(3).Selected = True

        f.Butdel.PerformClick()

        Assert.Equal({"c 1"}, Listed(f))
    End Sub

    Private Function Listed(f As Global.SecureDelete.SecureDelete) As IEnumerable(Of String)
        ' Each entry is shown as its text and its size column, joined by a space.
        Return f.LV.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & i.SubItems(1).Text).ToArray()
    End Function
End Class
