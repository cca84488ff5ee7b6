' Stand-in for WMI's GetObject("WinMgmts:"), which Mono cannot bind. InstancesOf("Win32_Process")
' lists this machine's processes from /proc, each with the Description Windows gives: the file
' name of the program (for a program that mono runs, the .exe it runs). Other monikers go on to
' the VB runtime's GetObject. Being at the global level, this binds before the project imports.
Public Module WinMgmts
    Public Function GetObject(Optional ByVal PathName As String = Nothing, Optional ByVal [Class] As String = Nothing) As Object
        If PathName IsNot Nothing AndAlso PathName.Equals("WinMgmts:", StringComparison.OrdinalIgnoreCase) Then
            Return New WmiService
        End If
        Return Interaction.GetObject(PathName, [Class])
    End Function

    Public Class WmiService
        Public Function InstancesOf(ByVal className As String) As List(Of Win32Process)
            If Not className.Equals("Win32_Process", StringComparison.OrdinalIgnoreCase) Then
                Throw New NotSupportedException(className)
            End If
            Dim list As New List(Of Win32Process)
            For Each dir As String In IO.Directory.GetDirectories("/proc")
                If IsNumeric(IO.Path.GetFileName(dir)) Then
                    Try
                        list.Add(New Win32Process(dir))
                    Catch ex As Exception
                    End Try
                End If
            Next
            Return list
        End Function
    End Class

    Public Class Win32Process
        Public ReadOnly Description As String

        Public Sub New(ByVal procDir As String)
            Dim args As String() = IO.File.ReadAllText(procDir & "/cmdline").Split(ChrW(0))
            Dim program As String = IO.Path.GetFileName(args(0))
            If program.StartsWith("mono") OrElse program = "cli" Then
                Dim exe As String = args.FirstOrDefault(Function(a) a.EndsWith(".exe", StringComparison.OrdinalIgnoreCase))
                If exe IsNot Nothing Then program = IO.Path.GetFileName(exe)
            End If
            If program = "" Then program = IO.File.ReadAllText(procDir & "/comm").Trim()
            Description = program
        End Sub
    End Class
End Module
