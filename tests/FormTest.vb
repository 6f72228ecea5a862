Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' What each test shares: a folder of its own, the form opened as the program opens it, and a
' user's hand that answers the windows the form opens (message boxes, file and folder dialogs).
Public MustInherit Class FormTest
    Implements IDisposable

    Protected ReadOnly Dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    ' The texts of the message boxes answered so far.
    Protected ReadOnly Messages As New List(Of String)
    ' What the user does in the next file or folder dialog, before pressing its OK button.
    Protected InDialog As Action(Of Form)
    Private WithEvents Hand As New Timer With {.Interval = 50}
    Private ReadOnly answered As New HashSet(Of Form)
    Private ReadOnly language As String = MD.language

    Protected Function Open(Optional language As String = "English") As Global.SecureDelete.SecureDelete
        MD.language = language
        Hand.Start()
        Dim f As New Global.SecureDelete.SecureDelete()
        f.Show()
        Return f
    End Function

    Protected Function NewFile(name As String, Optional size As Integer = 100) As String
        Dim file = Path.Combine(Dir, name)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.WriteAllBytes(file, Enumerable.Repeat(CByte(65), size).ToArray())
        Return file
    End Function

    ' Pumps the form's messages, as its message loop does, until done or the seconds have passed.
    Protected Function WaitUntil(done As Func(Of Boolean), Optional seconds As Double = 30) As Boolean
        Dim limit = Now.AddSeconds(seconds)
        Do Until done() OrElse Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return done()
    End Function

    Private Sub Hand_Tick(sender As Object, e As EventArgs) Handles Hand.Tick
        For Each w As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If answered.Contains(w) Then Continue For
            If w.GetType().Name = "MessageBoxForm" Then
                ' Mono's message box keeps its text in a private field.
                Messages.Add(w.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(w))
                answered.Add(w)
                w.BeginInvoke(New MethodInvoker(AddressOf w.Close))
            ElseIf InDialog IsNot Nothing AndAlso w.AcceptButton IsNot Nothing Then
                InDialog(w)
                InDialog = Nothing
                w.AcceptButton.PerformClick()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each w As Form In Application.OpenForms.Cast(Of Form).ToArray()
            w.Close()
        Next
        Hand.Stop()
        MD.language = language
        Directory.Delete(Dir, True)
    End Sub
End Class
