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
                Dim name As String = p.ProcessName
                If System.IO.Path.GetExtension(name) = "" Then name &= ".exe"
                list.Add(New Process With {.ProcessEXE = name, .ProcessID = p.Id})
            Catch ex As InvalidOperationException
                ' The process ended while it was being read.
            End Try
        Next
        Return list
    End Function

    Public Shared Sub Kill(ByVal processID As Integer)
        System.Diagnostics.Process.GetProcessById(processID).Kill()
    End Sub
End Class

Public Class ProcessCollection
    Inherits System.Collections.ObjectModel.Collection(Of Process)
End Class
