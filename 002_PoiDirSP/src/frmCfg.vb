''' <summary>
''' Saves and restores the settings form's fields as a text file with one value per line. The order
''' is target, user, password, icons, sync, max POI, TTN. LoadData and SaveData must keep that same
''' order. Both copy the trimmed target text into mTargetDir. The menu handler saves to the
''' application folder, then shows frmMain.
''' </summary>
Public Class frmCfg

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        ' Saving comes first, so mTargetDir is already updated when frmMain is shown.
        SaveData(GetAppPath() & "\PoiDirCfg.txt")
        frmMain.Show()
        Me.Hide()
    End Sub

    'function per il caricamento dati dal file
    Function LoadData(ByVal Path As String) As Boolean
        Dim ret As Boolean = False
        Try
            ' If the file has fewer lines, ReadLine returns Nothing, so the later fields are
            ' cleared and the result is still True.
            Dim sr As New System.IO.StreamReader(Path, System.Text.Encoding.Default)
            'input da file
            txtTarget.Text = sr.ReadLine()
            txtUser.Text = sr.ReadLine
            txtPasswd.Text = sr.ReadLine
            cbIcons.Text = sr.ReadLine
            cbSync.Text = sr.ReadLine
            txtMaxPoi.Text = sr.ReadLine
            txtTTN.Text = sr.ReadLine
            sr.Close()
            ret = True
        Catch ex As Exception
            ret = False
        End Try
        ' This runs even after a failed read, and then uses whatever the target box already held.
        mTargetDir = Trim(txtTarget.Text)
        Return ret
    End Function

    'funtion per il salvataggio dei dati nel file
    Function SaveData(ByVal Path As String) As Boolean
        Dim Ret As Boolean = False
        Try
            Dim sw As System.IO.StreamWriter
            ' Passing False as the second argument overwrites the file instead of appending.
            sw = New System.IO.StreamWriter(Path, False, System.Text.Encoding.Default)
            sw.WriteLine(txtTarget.Text)
            sw.WriteLine(txtUser.Text)
            sw.WriteLine(txtPasswd.Text)
            sw.WriteLine(cbIcons.Text)
            sw.WriteLine(cbSync.Text)
            sw.WriteLine(txtMaxPoi.Text)
            sw.WriteLine(txtTTN.Text)
            sw.Close()
            Ret = True
        Catch
            Ret = False
        End Try
        mTargetDir = Trim(txtTarget.Text)
        Return Ret
    End Function
End Class
