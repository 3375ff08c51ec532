' Lets the user pick which downloaded .ov2 files belong to each numbered "Bouquet" element of the
' shared XmlList document, and writes the choice back to PoiDirList.xml. GetFileList fills the
' check list from the PoiScaricati folder. SetBouquet first saves the bouquet being left through
' MakeList, then ticks the files of the new one through CheckList. Each Bouquet element is read by
' position: child 0 is a flag compared with "0", child 1 the name shown in txtBouquet, child 2 the
' list of Ov2 entries. Ticking an item counts it against the frmCfg limit, which also includes
' files held by other bouquets.
Imports System.IO
Imports System.Xml
Public Class fmrBq
    ''' <summary>
    ''' Index of the Bouquet element being edited; MakeList writes back to this one when the form
    ''' closes or the bouquet changes.
    ''' </summary>
    Dim CurrBouquet As Integer
    ''' <summary>
    ''' Index of the item last activated, so CountMaxPoi can untick it when the limit is passed.
    ''' </summary>
    Dim CurrIndex As Integer

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        ' Saves the ticked files before returning, so the main form's buttons reflect the saved
        ' list.
        MakeList(CurrBouquet)
        frmMain.SetButtons()
        frmMain.Show()
        Me.Hide()
    End Sub

    Public Sub GetFileList()
        Dim fName As String
        Dim nome As ListViewItem
        Dim Files() As String

        Cursor.Current = Cursors.WaitCursor
        lvBq1.Items.Clear()
        Try
            ' Any error, such as a missing folder, ends in the empty Catch, leaving the list empty
            ' or partly filled.
            Files = Directory.GetFiles(GetAppPath() & "\PoiScaricati", "*.ov2")
            Array.Sort(Files)
            For Each fName In Files
                ' Items show file names without the extension; these texts are what MakeList
                ' stores and CheckList matches.
                nome = New ListViewItem(Replace(Path.GetFileName(fName), ".ov2", ""))
                lvBq1.Items.Add(nome)
            Next
        Catch ex As Exception

        End Try
        Cursor.Current = Cursors.Default
    End Sub

    Public Sub SetBouquet(ByVal bq As Integer)
        ' A negative index selects bouquet 0 without saving first; any other value saves the
        ' bouquet being left.
        If bq >= 0 Then
            MakeList(CurrBouquet)
        Else
            bq = 0
        End If
        CurrBouquet = bq
        CheckList(bq)
    End Sub

    Private Sub MakeList(ByVal nBq)
        Dim i As Integer
        Dim nNode As XmlNode = XmlList.GetElementsByTagName("Bouquet").Item(nBq)
        ' Child 1 takes the typed name. Child 2 is emptied and rebuilt only from the ticked items.
        nNode.ChildNodes(1).InnerText = txtBouquet.Text
        nNode.ChildNodes(2).RemoveAll()
        Dim CurrItem As XmlNode
        For i = 0 To lvBq1.Items.Count - 1
            If lvBq1.Items(i).Checked Then
                CurrItem = XmlList.CreateElement("Ov2")
                CurrItem.AppendChild(XmlList.CreateTextNode(lvBq1.Items(i).Text))
                nNode.ChildNodes(2).AppendChild(CurrItem)
                ' Unticking while saving leaves the list clear, so CheckList starts from no ticks.
                lvBq1.Items(i).Checked = False
            End If
        Next
        XmlList.Save(GetAppPath() & "\PoiDirList.xml")
    End Sub

    Private Sub CheckList(ByVal nBq)
        Dim i, j, n As Integer
        Dim CurrNode As XmlNode
        Dim TNode As XmlNode
        Dim TCount As Integer = 0
        ' For bouquet 0, the other-files total is the largest Ov2 count among bouquets whose flag
        ' is not "0". For any other bouquet, it is bouquet 0's count.
        If nBq = 0 Then
            For Each TNode In XmlList.GetElementsByTagName("Bouquet")
                If TNode.ChildNodes(0).InnerText <> "0" Then
                    If TNode.ChildNodes(2).ChildNodes.Count > TCount Then _
                        TCount = TNode.ChildNodes(2).ChildNodes.Count
                End If
            Next
        Else
            TCount = XmlList.GetElementsByTagName("Bouquet").Item(0).ChildNodes(2).ChildNodes.Count
        End If
        CurrNode = XmlList.GetElementsByTagName("Bouquet").Item(nBq)
        txtBouquet.Text = CurrNode.ChildNodes(1).InnerText
        n = CurrNode.ChildNodes(2).ChildNodes.Count
        For i = 0 To lvBq1.Items.Count - 1
            For j = 0 To n - 1
                If lvBq1.Items(i).Text = CurrNode.ChildNodes(2).ChildNodes(j).InnerText Then
                    lvBq1.Items(i).Checked = True
                End If
            Next
        Next
        ' The label reads "own / own + others". With 4 own files and a largest other count of 6,
        ' it shows "4 / 10".
        nrf.Text = n & " / " & CStr(n + TCount)
    End Sub

    Private Function CheckedCount() As Integer
        Dim i, n As Integer
        n = 0
        For i = 0 To lvBq1.Items.Count - 1
            If lvBq1.Items(i).Checked Then
                n = n + 1
            End If
        Next
        Return n
    End Function

    Private Sub lvBq1_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvBq1.ItemActivate
        CurrIndex = lvBq1.FocusedItem.Index
        CountMaxPoi()
    End Sub

    Private Sub CountMaxPoi()
        Dim nCount As Integer
        Dim Max As Integer = 0
        Dim TNode As XmlNode
        If CurrBouquet = 0 Then
            For Each TNode In XmlList.GetElementsByTagName("Bouquet")
                If TNode.ChildNodes(0).InnerText <> "0" Then
                    If TNode.ChildNodes(2).ChildNodes.Count > Max Then _
                        Max = TNode.ChildNodes(2).ChildNodes.Count
                End If
            Next
        Else
            Max = XmlList.GetElementsByTagName("Bouquet").Item(0).ChildNodes(2).ChildNodes.Count
        End If

        nCount = CheckedCount()
        ' The count of ticked files plus the other bouquets' total must not pass txtMaxPoi. With a
        ' limit of 12, 10 other files and 3 ticked, 13 > 12, so the item is unticked and the label
        ' shows "2 / 12".
        If nCount + Max > frmCfg.txtMaxPoi.Text Then
            nCount = nCount - 1
            MsgBox("Massimo " & frmCfg.txtMaxPoi.Text & " Pois !!")
            lvBq1.Items(CurrIndex).Checked = False
        End If
        nrf.Text = nCount & " / " & CStr(nCount + Max)
    End Sub

    Private Sub fmrBq_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
        End If
        If e.KeyCode = Keys.F2 Then

        End If

        If e.KeyCode = Keys.Up Then
        End If
        If e.KeyCode = Keys.Down Then

        End If
        If e.KeyCode = Keys.Left Then
        End If
        If e.KeyCode = Keys.Right Then

        End If
        If e.KeyCode = Keys.Return Then
        End If
        ' KeyPreview lets digit keys 0 to 8 switch bouquets; in the name box they are typed.
        If txtBouquet.Focused Then Exit Sub
        ' Digits 1 to 8 select bouquets 1 to 8, and 0 selects bouquet 0. Each switch saves the
        ' current bouquet first.
        If e.KeyCode = Keys.D1 Then
            SetBouquet(1)
        End If
        If e.KeyCode = Keys.D2 Then
            SetBouquet(2)
        End If
        If e.KeyCode = Keys.D3 Then
            SetBouquet(3)
        End If
        If e.KeyCode = Keys.D4 Then
            SetBouquet(4)
        End If
        If e.KeyCode = Keys.D5 Then
            SetBouquet(5)
        End If
        If e.KeyCode = Keys.D6 Then
            SetBouquet(6)
        End If
        If e.KeyCode = Keys.D7 Then
            SetBouquet(7)
        End If
        If e.KeyCode = Keys.D8 Then
            SetBouquet(8)
        End If
        If e.KeyCode = Keys.D9 Then
        End If
        If e.KeyCode = Keys.F8 Then

        End If
        If e.KeyCode = Keys.D0 Then
            SetBouquet(0)
        End If
        If e.KeyCode = Keys.F9 Then

        End If
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        txtBouquet.Focus()
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        lvBq1.Focus()
    End Sub
End Class
