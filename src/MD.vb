Imports System.Configuration
Imports System.IO

' Shared parts of the program: its language setting and the words that its tools share.
Module MD

    ' Win32: with -1, -1 the process's working set is trimmed as far as possible.
    Private Declare Function SetWorkingSet Lib "kernel32.dll" Alias "SetProcessWorkingSetSize" (ByVal hProcess As IntPtr, ByVal dwMinimumWorkingSetSize As Integer, ByVal dwMaximumWorkingSetSize As Integer) As Integer

    ' The name of the UI language, from the setting "language" in SecureDelete.exe.config.
    ' "Việt Nam" keeps the designer's texts; any other name loads Language\<name>.txt.
    Public language As String = ConfigurationManager.AppSettings("language")

    ' The line break that {ENTER} in a language line stands for.
    Public xd As String = vbCrLf

    Sub SetProcessWorkingSetSize()
        Try
            SetWorkingSet(Process.GetCurrentProcess().Handle, -1, -1)
        Catch ex As TypeLoadException
            ' DllNotFoundException or EntryPointNotFoundException: there is no such API here
            ' (Mono on Linux), and the working set is left as it is.
        End Try
    End Sub

    ' The words shared by the program's tools, from the section [GENERAL] of the language file:
    ' index 0 is the line after the header, the words follow it up to the next section.
    Function loadgeneralword() As String()
        Dim words As New List(Of String)
        Dim st As StreamReader = File.OpenText(My.Application.Info.DirectoryPath & "\Language\" & language & ".txt")
        Dim line As String
        Try
            Do
            Loop Until st.ReadLine().ToUpper() = "[GENERAL]"
            line = st.ReadLine()
            Do Until line Is Nothing OrElse line.StartsWith("[")
                words.Add(line)
                line = st.ReadLine()
            Loop
        Finally
            st.Close()
        End Try
        Return words.ToArray()
    End Function

End Module
