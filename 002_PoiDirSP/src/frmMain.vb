' On load, the form reads PoiDirList.xml into the shared XmlList and loads the configuration. It
' then fills the list view with one coloured item per enabled Bouquet element. Activating an item
' first empties the map folder of its .ov2/.bmp pairs, saving any missing or newer ones back into
' PoiScaricati. It then copies the categories of the first Bouquet and of the chosen Bouquet from
' PoiScaricati into the map folder. The remaining menu items open the other forms.
Imports System
Imports System.IO
Imports System.Xml

Partial Public Class frmMain

#Region " Sub Form  "

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Shared Sub Main()
        Application.Run(My.Forms.frmMain)
    End Sub

#End Region

#Region " FrmLoad  "
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cursor.Current = Cursors.WaitCursor

        ' The Boolean result is ignored here; a failed load still leads to the configuration being
        ' read and the list being rebuilt.
        LoadList(GetAppPath() + "\PoiDirList.xml")

        Cursor.Current = Cursors.Default
    End Sub


#End Region

#Region "   Function "
    ''' <summary>
    ''' Load errors are caught and turned into False; the config load and the list rebuild still run
    ''' afterwards, so the list view shows whatever XmlList then holds.
    ''' </summary>
    Public Function LoadList(ByVal Path As String) As Boolean
        Dim bRet As Boolean = False

        Try
            XmlList.Load(Path)
            bRet = True
        Catch ex As Exception
            bRet = False
        End Try

        frmCfg.LoadData(GetAppPath() + "\PoiDirCfg.txt")

        SetButtons()

        Return bRet
    End Function
    ''' <summary>
    ''' In each Bouquet, child 0 is an enabled flag ("0" hides it) and child 1 is the item text. nBq
    ''' counts every Bouquet, so Tag stays the element index that XCopy needs. n counts only shown
    ''' items and picks the colour: with flags 1,0,1 the items get Tag 0 and Tag 2, coloured Tomato
    ''' and Yellow. From the ninth shown item on, no case matches, so the default colour stays.
    ''' </summary>
    Public Sub SetButtons()
        Dim XmlN As System.Xml.XmlNode
        Dim n As Int32 = 0
        Dim nBq As Int32 = 0
        Dim sItem As Windows.Forms.ListViewItem

        lv1.Items.Clear()

        For Each XmlN In XmlList.GetElementsByTagName("Bouquet")

            If Not (XmlN.ChildNodes.Item(0).InnerText = "0") Then
                sItem = New Windows.Forms.ListViewItem(XmlN.ChildNodes.Item(1).InnerText)
                sItem.Tag = nBq

                Select Case n
                    Case 0
                        sItem.BackColor = Color.Tomato
                    Case 1
                        sItem.BackColor = Color.Yellow
                    Case 2
                        sItem.BackColor = Color.Chartreuse
                    Case 3
                        sItem.BackColor = Color.Violet
                    Case 4
                        sItem.BackColor = Color.DeepSkyBlue
                    Case 5
                        sItem.BackColor = Color.PeachPuff
                    Case 6
                        sItem.BackColor = Color.Orange
                    Case 7
                        sItem.BackColor = Color.CornflowerBlue
                End Select

                lv1.Items.Add(sItem)
                n += 1
            End If
            nBq += 1
        Next

    End Sub
#End Region
#Region "   Menu  "
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Dim Rs As System.Windows.Forms.DialogResult

        Rs = MessageBox.Show("Exit from PoiDirSP ?", "Exit", System.Windows.Forms.MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

        If Rs = Windows.Forms.DialogResult.OK Then
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Each item's Tag holds the index of its Bouquet element; the first Bouquet element is the
    ''' base group that XCopy copies on every selection.
    ''' </summary>
    Private Sub lv1_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles lv1.ItemActivate
        ' Tag holds a boxed Int32, which VB converts implicitly to XCopy's parameter type.
        XCopy(lv1.FocusedItem.Tag)
    End Sub
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        fmrBq.GetFileList()
        fmrBq.SetBouquet(-1)
        fmrBq.Show()
    End Sub
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        frmCfg.Show()
    End Sub
#End Region

#Region " XCopy "
    ''' <summary>
    ''' When the map folder exists, XDelete runs first, so the old category files are cleared and
    ''' newer map copies are saved before anything is overwritten. Copies use no overwrite flag, and
    ''' every failure is swallowed. A failed .ov2 copy also skips that category's .bmp, since both
    ''' copies share one Try. Choosing the item with Tag 0 copies the first Bouquet twice; the
    ''' second pass throws "already exists" on every file, and those errors are ignored.
    ''' </summary>
    Private Sub XCopy(ByVal nBq As Int32)
        Dim dTDir As String = Module1.mTargetDir + "\"
        Dim dCDir As String = GetAppPath() + "\PoiScaricati\"
        Dim i As Int32
        Dim Cat As String
        Dim Ndx As Int32

        If System.IO.Directory.Exists(Module1.mTargetDir) Then
            Cursor.Current = Cursors.WaitCursor
            XDelete()

            Dim n As Xml.XmlNode = XmlList.GetElementsByTagName("Bouquet").Item(0)

            ' Child 2 of a Bouquet lists category names, and each name stands for a
            ' Cat.ov2/Cat.bmp pair.
            Ndx = n.ChildNodes(2).ChildNodes.Count

            For i = 0 To Ndx - 1
                Cat = n.ChildNodes(2).ChildNodes(i).InnerText

                Try
                    System.IO.File.Copy(dCDir + Cat + ".ov2", dTDir + Cat + ".ov2")
                    System.IO.File.Copy(dCDir + Cat + ".bmp", dTDir + Cat + ".bmp")
                Catch ex As Exception
                End Try
            Next

            n = XmlList.GetElementsByTagName("Bouquet").Item(nBq)

            Ndx = n.ChildNodes(2).ChildNodes.Count

            For i = 0 To Ndx - 1
                Cat = n.ChildNodes(2).ChildNodes(i).InnerText

                Try
                    System.IO.File.Copy(dCDir + Cat + ".ov2", dTDir + Cat + ".ov2")
                    System.IO.File.Copy(dCDir + Cat + ".bmp", dTDir + Cat + ".bmp")
                Catch ex As Exception
                End Try
            Next

        Else
            MsgBox("Cartella Mappa non Trovata, Controllare Config !")
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' For each .ov2 file in the map folder, the file's name and dates are shown on Panel1. The
    ''' file is copied back to PoiScaricati when it is absent there, or when the PoiScaricati copy
    ''' is older and the sync setting is "Automatica" or the user agrees. Both the .ov2 and its
    ''' same-named .bmp are then deleted. Any exception ends the whole loop, and files already
    ''' handled stay deleted.
    ''' </summary>
    Private Sub XDelete()
        Dim xTDir As String = Module1.mTargetDir + "\"
        Dim xCDir As String = GetAppPath() + "\PoiScaricati\"
        Dim xRet As Boolean = True
        Dim xSyncCat As Boolean = False

        Cursor.Current = Cursors.WaitCursor
        Panel1.Visible = True
        nCategoria.Text = ""
        DtMappa.Text = ""
        DtPoiS.Text = ""
        ' The work runs on the UI thread without pumping messages, so Update forces the panel
        ' labels to repaint.
        Me.Update()

        Try
            For Each xFil As String In Directory.GetFiles(mTargetDir, "*.ov2")
                Dim oFil As FileInfo = New FileInfo(xFil)
                Dim xNom As String = Path.GetFileName(xFil)

                nCategoria.Text = xNom
                DtMappa.Text = CStr(oFil.LastWriteTime)
                DtPoiS.Text = ""
                Me.Update()

                If System.IO.File.Exists(xCDir + oFil.Name) Then
                    Dim oFil1 As FileInfo = New FileInfo(xCDir + oFil.Name)

                    DtPoiS.Text = CStr(oFil1.LastWriteTime)
                    Me.Update()

                    ' Only a strictly older copy triggers sync; equal timestamps leave
                    ' PoiScaricati untouched.
                    If oFil1.LastWriteTime < oFil.LastWriteTime Then
                        If Not (My.Forms.frmCfg.cbSync.Text = "Automatica") Then
                            Dim rs As DialogResult
                            rs = MessageBox.Show("La Categoria in Mappa e' piu' Recente, Vuoi Sovrascrivere quella in PoiScaricati ?", "Sincronizza", System.Windows.Forms.MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

                            If rs = Windows.Forms.DialogResult.Yes Then
                                xSyncCat = True
                            Else
                                xSyncCat = False
                            End If

                        Else
                            xSyncCat = True
                        End If
                    Else
                        xSyncCat = False
                    End If
                Else 'new file not present in PoiScaricati
                    xSyncCat = True
                End If

                If xSyncCat Then
                    System.IO.File.Copy(xTDir + xNom, xCDir + xNom, True)
                End If

                System.IO.File.Delete(xFil)

                ' A text compare matches the extension in any letter case, so NAME.OV2 becomes
                ' NAME.bmp.
                xFil = Replace(xFil, ".ov2", ".bmp", Compare:=CompareMethod.Text)

                If System.IO.File.Exists(xFil) Then
                    xNom = Path.GetFileName(xFil)

                    If xSyncCat Then
                        System.IO.File.Copy(xTDir + xNom, xCDir + xNom, True)
                    End If

                    System.IO.File.Delete(xFil)
                End If
            Next

        Catch ex As Exception
            xRet = False
        End Try
        Cursor.Current = Cursors.Default
        Panel1.Visible = False
        Me.Update()

        ' xRet is False only when an exception left the loop early.
        If Not xRet Then MsgBox("Operazione Non Completa !!(TomTom Attivo ?)")

    End Sub
#End Region

#Region "Menu 2"
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        frmDnload.LoadPoiList(GetAppPath() + "\Poi.xml")
        frmDnload.Show()
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Taskman.PsList()
        Taskman.Show()
    End Sub
#End Region
End Class
