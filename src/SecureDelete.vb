' Erases the files listed on the form: each can be overwritten in place for a chosen number of
' passes, cut to zero bytes, optionally renamed to a random name in its folder, and then deleted.
' Files reach the list through the add button's file or folder dialog or by drag and drop, and the
' delete button takes selected ones off it. Butstart_Click runs startdel on a separate thread, and
' startdel reads the mode, pass count and rename choice from the controls and hands each file to
' one of delquick, delfile0, delfilerd or delfileDoD. The thread field is shared by the start,
' stop and closing handlers, and loadlanguage replaces the control texts when the form loads.
Imports System.threading
Imports System.IO
Public Class SecureDelete

    ''' <summary>
    ''' Holds the latest erase thread, which Butstop_Click aborts and SecureDelete_FormClosing
    ''' checks for being alive; it is Nothing until the first start.
    ''' </summary>
    Dim thread As Thread
    Private Sub Butstart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butstart.Click
        ' Start stays disabled until startdel finishes or Butstop is clicked, so one erase thread
        ' runs at a time.
        Butstart.Enabled = False
        Butstop.Enabled = True

        ' The erase runs on its own thread so the form stays responsive. Butstop aborts this
        ' thread. It reads and changes the controls and shows its messages through Invoke, on the
        ' form's thread, which owns them and runs the list's add and remove handlers.
        thread = New Thread(AddressOf startdel)
        thread.start()


    End Sub
    Sub startdel()
        Invoke(New MethodInvoker(Sub() PBtotal.Value = 0))

        Dim file As String

        Dim rename As Boolean        'bool
        Dim repeat As Integer   'int
        ' Every control is read through Invoke because this runs on the erase thread. With an
        ' empty list the buttons are reset and the method ends without the closing message.
        Dim t As Integer = Invoke(New Func(Of Integer)(Function() LV.Items.Count))
        If t = 0 Then

            Invoke(New MethodInvoker(Sub() Butstart.Enabled = True))
            Invoke(New MethodInvoker(Sub() Butstop.Enabled = False))
            Exit Sub
        End If
        ' Step is an Integer, so Maximum / t is rounded: with 3 items 1000 / 3 becomes 333 and the
        ' bar ends at 999. Missing files still take their step.
        Invoke(New MethodInvoker(Sub() PBtotal.Step = PBtotal.Maximum / t))

        rename = Invoke(New Func(Of Boolean)(Function() CBrename.Checked))
        ' NUD's Decimal becomes an Integer with banker's rounding, so 2.5 passes becomes 2 and 3.5
        ' becomes 4.
        repeat = Invoke(New Func(Of Decimal)(Function() NUD.Value))

        ' A copy of the list is walked, since removing an item changes LV.Items as it goes.
        For Each item As ListViewItem In Invoke(New Func(Of ArrayList)(Function() New ArrayList(LV.Items)))
            Invoke(New MethodInvoker(Sub() PBfile.Value = 0))
            ' An item that Butdel has taken off the list since the start is skipped, as a missing
            ' file is.
            file = Invoke(New Func(Of String)(Function() If(LV.Items.Contains(item), item.Text, "")))

            If My.Computer.FileSystem.FileExists(file) Then
                Try
                    ' The first checked of RB3 to RB6 picks the method. When none is checked
                    ' nothing is written, yet the item is still taken off the list below.
                    If Invoke(New Func(Of Boolean)(Function() RB3.Checked)) Then
                        delquick(file, rename)
                    ElseIf Invoke(New Func(Of Boolean)(Function() RB4.Checked)) Then
                        delfile0(file, repeat, rename)
                    ElseIf Invoke(New Func(Of Boolean)(Function() RB5.Checked)) Then
                        delfilerd(file, repeat, rename)
                    ElseIf Invoke(New Func(Of Boolean)(Function() RB6.Checked)) Then
                        delfileDoD(file, repeat, rename)
                    End If
                    ' The item leaves the list only when its method returned without an exception;
                    ' a failed file stays listed after its error message and can be started again.
                    Invoke(New MethodInvoker(AddressOf item.Remove))

                Catch ex As Exception
                    Invoke(New MethodInvoker(Sub() MessageBox.Show(ex.Message)))
                End Try

            End If
            Invoke(New MethodInvoker(AddressOf PBtotal.PerformStep))
        Next

        Invoke(New MethodInvoker(Sub() Butstart.Enabled = True))
        Invoke(New MethodInvoker(Sub() Butstop.Enabled = False))
        ' Reached only when the loop finishes; an aborted thread never gets here, so Butstop_Click
        ' resets the buttons itself.
        Invoke(New MethodInvoker(Sub() MessageBox.Show("Xong")))
    End Sub

    Sub delquick(ByVal file As String, ByVal rename As Boolean)
        ' Opening with Truncate cuts the file to zero bytes before the rename and delete; this
        ' mode overwrites no data.
        System.IO.File.Open(file, System.IO.FileMode.Truncate).Close()

        If rename = True Then
            Dim tmp As String
            tmp = System.IO.Path.GetRandomFileName()
            ' RenameFile takes only the new name, so the path for the delete is rebuilt from the
            ' old folder plus the random name.
            My.Computer.FileSystem.RenameFile(file, tmp)
            file = System.IO.Path.GetDirectoryName(file) + "\" + tmp
        End If

        My.Computer.FileSystem.DeleteFile(file)
    End Sub
    Sub delfile0(ByVal file As String, ByVal repeat As Integer, ByVal rename As Boolean)
        ' The length is read once; each pass reopens the file at byte 0 and writes exactly that
        ' many bytes, so the size never changes. A 0-byte file gets no writes but still steps
        ' through its passes.
        Dim length As Long = My.Computer.FileSystem.GetFileInfo(file).Length
        ' Each pass is one step of the per-file bar: with a Maximum of 100 and 3 passes the step
        ' is 33 and the bar ends at 99.
        Invoke(New MethodInvoker(Sub() PBfile.Step = PBfile.Maximum / repeat))
        Dim stream As FileStream

        For i As Integer = 1 To repeat
            stream = System.IO.File.Open(file, FileMode.Open, FileAccess.Write)

            Try
                For j As Long = 0 To length - 1
                    stream.WriteByte(0)
                Next
                ' Flush sends the buffered bytes to the file before the next pass reopens it, and
                ' Finally closes the stream even when a write fails, so the error still reaches
                ' startdel's handler.
                stream.Flush()
            Finally
                stream.Close()
            End Try
            Invoke(New MethodInvoker(AddressOf PBfile.PerformStep))

        Next
        ' Cutting the file to zero bytes after the passes leaves none of the overwritten content
        ' for the rename and delete.
        System.IO.File.Open(file, System.IO.FileMode.Truncate).Close()
        If rename = True Then
            Dim tmp As String
            tmp = System.IO.Path.GetRandomFileName()
            My.Computer.FileSystem.RenameFile(file, tmp)
            file = System.IO.Path.GetDirectoryName(file) + "\" + tmp
        End If

        My.Computer.FileSystem.DeleteFile(file)
    End Sub

    ''' <summary>
    ''' Same steps as delfile0, but the bytes come from one Random created once per file, so its
    ''' sequence runs on from pass to pass.
    ''' </summary>
    Sub delfilerd(ByVal file As String, ByVal repeat As Integer, ByVal rename As Boolean)
        Dim length As Long = My.Computer.FileSystem.GetFileInfo(file).Length
        Invoke(New MethodInvoker(Sub() PBfile.Step = PBfile.Maximum / repeat))
        Dim rd As New Random
        Dim stream As FileStream

        For i As Integer = 1 To repeat
            stream = System.IO.File.Open(file, FileMode.Open, FileAccess.Write)

            Try
                For j As Long = 0 To length - 1
                    stream.WriteByte(CType(rd.Next(255), Byte))
                Next
                stream.Flush()
            Finally
                stream.Close()
            End Try
            Invoke(New MethodInvoker(AddressOf PBfile.PerformStep))

        Next

        System.IO.File.Open(file, System.IO.FileMode.Truncate).Close()
        If rename = True Then
            Dim tmp As String
            tmp = System.IO.Path.GetRandomFileName()
            My.Computer.FileSystem.RenameFile(file, tmp)
            file = System.IO.Path.GetDirectoryName(file) + "\" + tmp
        End If

        My.Computer.FileSystem.DeleteFile(file)
    End Sub

    Sub delfileDoD(ByVal file As String, ByVal repeat As Integer, ByVal rename As Boolean)
        Dim length As Long = My.Computer.FileSystem.GetFileInfo(file).Length
        ' Each repeat runs three passes, zeros, then 255, then random bytes, each one a step: with
        ' a Maximum of 100 and 2 repeats the step is 100 / 2 / 3 = 16.67, rounded to 17, and the
        ' sixth step is held at the Maximum.
        Invoke(New MethodInvoker(Sub() PBfile.Step = PBfile.Maximum / repeat / 3))
        Dim rd As New Random
        Dim stream As FileStream
        For i As Integer = 1 To repeat
            stream = System.IO.File.Open(file, FileMode.Open, FileAccess.Write)

            Try
                For j As Long = 0 To length - 1
                    stream.WriteByte(0)
                Next
                stream.Flush()
            Finally
                stream.Close()
            End Try
            Invoke(New MethodInvoker(AddressOf PBfile.PerformStep))

            ' Each of the three passes reopens the file so its writes start again at byte 0.
            stream = System.IO.File.Open(file, FileMode.Open, FileAccess.Write)

            Try
                For j As Long = 0 To length - 1
                    stream.WriteByte(255)
                Next
                stream.Flush()
            Finally
                stream.Close()
            End Try
            Invoke(New MethodInvoker(AddressOf PBfile.PerformStep))

            stream = System.IO.File.Open(file, FileMode.Open, FileAccess.Write)

            Try
                For j As Long = 0 To length - 1
                    stream.WriteByte(CType(rd.Next(255), Byte))
                Next
                stream.Flush()
            Finally
                stream.Close()
            End Try
            Invoke(New MethodInvoker(AddressOf PBfile.PerformStep))
        Next
        System.IO.File.Open(file, System.IO.FileMode.Truncate).Close()
        If rename = True Then
            Dim tmp As String
            tmp = System.IO.Path.GetRandomFileName()
            My.Computer.FileSystem.RenameFile(file, tmp)
            file = System.IO.Path.GetDirectoryName(file) + "\" + tmp
        End If

        My.Computer.FileSystem.DeleteFile(file)
    End Sub


    Private Sub Butadd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butadd.Click
        ' RB1 picks single files; otherwise a folder is picked and every file in it and all its
        ' subfolders is added. The second column holds the size in bytes when added. A path added
        ' twice is found missing once its first copy is erased, and is skipped.
        If RB1.Checked = True Then
            If OFD.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then
                Dim item As ListViewItem
                For Each s As String In OFD.FileNames

                    item = LV.Items.Add(s)
                    item.SubItems.Add(My.Computer.FileSystem.GetFileInfo(s).Length)

                Next
            End If
        Else
            If FBD.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then
                Dim item As ListViewItem
                For Each s As String In Directory.GetFiles(FBD.SelectedPath, "*.*", SearchOption.AllDirectories)

                    item = LV.Items.Add(s)
                    item.SubItems.Add(My.Computer.FileSystem.GetFileInfo(s).Length)

                Next
            End If
        End If
    End Sub

    Private Sub Butdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butdel.Click
        ' If an erase is running, a removed item is skipped, since startdel checks that each item
        ' is still listed before reading its path.
        For Each item As ListViewItem In LV.SelectedItems
            item.Remove()
        Next

    End Sub

    ''' <summary>
    ''' RB3 selects delquick, which takes no pass count, and P3 is disabled only while RB3 is
    ''' checked.
    ''' </summary>
    Private Sub RB3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB3.CheckedChanged
        If RB3.Checked = True Then
            P3.Enabled = False
        Else
            P3.Enabled = True
        End If
    End Sub

    Private Sub SecureDelete_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MD.SetProcessWorkingSetSize()

        Me.Icon = My.Resources.securedelete

        ' The designer texts are kept when MD.language equals this value; any other value loads a
        ' language file, and a failure to load it is shown in a message while the form still
        ' opens.
        If MD.language <> "Việt Nam" Then
            Try

                loadlanguage()

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

    End Sub

    Sub loadlanguage()
        Dim st As StreamReader

        ' The file is named after MD.language in a Language folder beside the program; a missing
        ' file throws here, before the Try, and reaches SecureDelete_Load's handler.
        st = System.IO.File.OpenText(My.Application.Info.DirectoryPath & "\Language\" & MD.language & ".txt")
        Try
            ' Lines are skipped up to the section header, matched without regard to case, and the
            ' line after it is skipped too. If the header is absent, ReadLine returns Nothing and
            ' the exception reaches SecureDelete_Load's handler, after the file is closed.
            Do
            Loop Until st.ReadLine().ToUpper() = "[SECURE DELETE]"
            st.ReadLine()

            Dim ctr As Object
            ' The lines after the header go to these eight controls in this order, so the language
            ' file must list its texts the same way; ctr is an Object, so .text is late-bound.
            Dim tmp = New Object() {GB2, RB3, RB4, RB5, RB6, CBrename, Lb1, Lb2}

            For Each ctr In tmp
                ctr.text = st.ReadLine().Replace("{ENTER}", MD.xd)
            Next
        Finally
            st.Close()
        End Try


        ' The shared word list is read by position, and a(1) labels both RB1 and the first column.
        Dim a() As String = MD.loadgeneralword()

        RB2.Text = a(2)
        RB1.Text = a(1)
        Butadd.Text = a(5)
        Butdel.Text = a(6)
        Butstart.Text = a(23)
        Butstop.Text = a(21)
        LV.Columns(0).Text = a(1)
        LV.Columns(1).Text = a(24)
        ' Lb1's text was replaced above, so NUD moves to 6 pixels past Lb1's current right edge on
        ' the same row.
        NUD.Location = New Point(Lb1.Location.X + Lb1.Width + 6, Lb1.Location.Y)
    End Sub

    Private Sub LV_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles LV.DragEnter
        ' Only drags carrying file paths get the Copy effect; anything else shows as not droppable
        ' and no DragDrop follows.
        If e.Data.GetDataPresent(DataFormats.FileDrop, True) = True Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub LV_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles LV.DragDrop
        ' Each dropped path is added with its size in bytes, as Butadd_Click does.
        Dim files = CType(e.Data.GetData(DataFormats.FileDrop), String())
        Dim item As ListViewItem
        For Each s As String In files

            item = LV.Items.Add(s)
            item.SubItems.Add(My.Computer.FileSystem.GetFileInfo(s).Length)

        Next
    End Sub

    ' The erase thread shows its progress and messages on the form through Invoke, which fails
    ' once the form is closed, so the form stays open until the erase ends or Butstop ends it.
    Private Sub SecureDelete_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = thread IsNot Nothing AndAlso thread.IsAlive
    End Sub

    Private Sub Butstop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butstop.Click
        ' Abort stops the thread wherever it is, so a file can be left partly overwritten and
        ' still listed, and startdel's closing code never runs, which is why the buttons are reset
        ' here.
        thread.Abort()
        Butstart.Enabled = True
        Butstop.Enabled = False
    End Sub
End Class
