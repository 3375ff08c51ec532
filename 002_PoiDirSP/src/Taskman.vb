' Shows running processes by executable name in a list view, and lets the user call CreateProcess
' on the focused name or kill the processes that carry it. PsActiva and PsKill each walk the
' process list again and match names exactly.
Imports WinToolZone

Public Class Taskman

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        frmMain.Show()
        Me.Hide()
    End Sub

    Public Sub PsList()
        Cursor.Current = Cursors.WaitCursor
        ' Clearing first keeps repeated calls from adding duplicate rows.
        Me.lvTskm.Items.Clear()
        Dim ps As Process
        For Each ps In Process.CEProcessList

            Dim it As New ListViewItem(ps.ProcessEXE)
            lvTskm.Items.Add(it)
        Next
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        ' FocusedItem is Nothing when no row has focus, so returning here avoids a null reference.
        If lvTskm.FocusedItem Is Nothing Then Return
        PsActiva(lvTskm.Items.Item(lvTskm.FocusedItem.Index).Text)
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        If lvTskm.FocusedItem Is Nothing Then Return
        PsKill(lvTskm.Items.Item(lvTskm.FocusedItem.Index).Text)
    End Sub

    Public Sub PsActiva(ByVal psname As String)
        Dim ps As Process

        ' CreateProcess runs once for each match, so two running copies mean two calls and no
        ' match means none.
        For Each ps In Process.CEProcessList
            If ps.ProcessEXE = psname Then

                Dim _pi As ProcessInfo = New ProcessInfo()
                Dim cmdLine As String = ""
                CreateProcess(psname, cmdLine, IntPtr.Zero, IntPtr.Zero, _
                                            0, 0, IntPtr.Zero, IntPtr.Zero, New Byte(128) {}, _pi)
            End If
        Next
    End Sub

    Public Sub PsKill(ByVal psname As String)
        Dim ps As Process
        For Each ps In Process.CEProcessList
            If ps.ProcessEXE = psname Then
                ' Every matching process is killed, and the list is not refreshed until PsList
                ' runs again.
                Process.Kill(ps.ProcessID)
            End If
        Next
    End Sub
End Class
