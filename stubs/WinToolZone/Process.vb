' Stand-in for WinToolZone, the Windows CE process library that both programs import (not served
' by NuGet): it lists and ends this machine's processes through System.Diagnostics.

''' <summary>A running process, named as Windows CE names it (NAME.exe).</summary>
Public Class Process
    Public ProcessEXE As String
    Public ProcessID As Integer

    ''' <summary>The processes running now, read afresh on every call.</summary>
    Public Shared Function CEProcessList() As ProcessCollection
        Dim list As New ProcessCollection
        For Each p As System.Diagnostics.Process In System.Diagnostics.Process.GetProcesses()
            Try
                If IsZombie(p.Id) Then Continue For
                Dim name As String = p.ProcessName
                If System.IO.Path.GetExtension(name) = "" Then name &= ".exe"
                list.Add(New Process With {.ProcessEXE = name, .ProcessID = p.Id})
            Catch
                ' The process ended while it was being read.
            End Try
        Next
        Return list
    End Function

    ''' <summary>A process that has ended but that its parent has not reaped yet does not run.</summary>
    Private Shared Function IsZombie(ByVal id As Integer) As Boolean
        Dim stat As String = "/proc/" & id & "/stat"
        If Not System.IO.File.Exists(stat) Then Return False
        Dim text As String = System.IO.File.ReadAllText(stat)
        Return text.Substring(text.LastIndexOf(")"c) + 2, 1) = "Z"
    End Function

    Public Shared Sub Kill(ByVal processID As Integer)
        System.Diagnostics.Process.GetProcessById(processID).Kill()
    End Sub
End Class

Public Class ProcessCollection
    Inherits System.Collections.ObjectModel.Collection(Of Process)
End Class
