Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Net
Imports System.IO
Imports System.Xml
Imports WinToolZone


''' <summary>
''' Main and only form of the program, with these tabs: index 1 edits the bouquet lists, 2 browses
''' and downloads the catalog, 3 holds the settings, 4 manages the trash. Start-up loads the
''' settings text file, the bouquet XML and the colour ini file in that order. Each numbered button
''' copies bouquet 0 plus one chosen bouquet into the target folder, then starts the program at the
''' configured path and closes the form.
''' </summary>
Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Sequential layout makes the four integer fields marshal in their declared order into the
    ''' process-information argument of CreateProcess. StartTTN creates an instance only to pass it,
    ''' and never reads it afterwards.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Class ProcessInfo
        Public Process As Integer
        Public Thread As Integer
        Public ProcessID As Integer
        Public ThreadID As Integer
    End Class

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub
#End Region

    ''' <summary>
    ''' Declared without a type, so it is an Object holding the trimmed target-folder text. LoadData
    ''' and SaveData refresh it, and XCopy and XDelete build their map-folder paths from it.
    ''' </summary>
    Private mTargetDir
    ''' <summary>
    ''' Index of the tab shown before the current change. The tab handler uses it to decide what to
    ''' commit when that tab is left.
    ''' </summary>
    Private LastPage As Integer
    ''' <summary>
    ''' Index of the bouquet whose checks ListView1 currently shows. MakeList writes the list back
    ''' to this index before another bouquet is displayed.
    ''' </summary>
    Private LastBouquet As Integer
    ''' <summary>
    ''' Bouquet index passed to the last XCopy. It is stored as the eighth line of the settings
    ''' file, and SetButtons uses it to highlight the matching icon and button.
    ''' </summary>
    Private LastSaved As Integer
    ''' <summary>
    ''' Bouquet document, read by position. Each Bouquet element has child 0 as its number (0 means
    ''' no button), child 1 as its name, and child 2 as a container of Ov2 elements whose text is a
    ''' base file name without extension.
    ''' </summary>
    Private XmlList As New System.Xml.XmlDocument
    ''' <summary>
    ''' Download catalog, read by position. In each poi element, child 0 is the group, 1 a label
    ''' ending in a ten-character date, 3 the data file URL, 4 the map name and 6 the icon URL.
    ''' </summary>
    Private XmlPoiList As New System.Xml.XmlDocument

    ''' <summary>
    ''' Both arrays are used 1-based: Form1_Load fills slots 1 to 8, while slots 0 and 9 stay
    ''' Nothing. A bouquet number taken from the XML can therefore index its control directly.
    ''' </summary>
    Private arIcons(9) As PictureBox
    Private arButtons(9) As Button
    Private Const URL As String = "http://www.telrovia.com"
    ''' <summary>
    ''' Set by the stop button. DownloadFileList polls it between items, and the button click can
    ''' only run because that loop calls DoEvents.
    ''' </summary>
    Private BreakDnld As Boolean

    ''' <summary>
    ''' Native process launch from coredll. The Byte() parameter takes the startup-information slot,
    ''' and StartTTN passes a zeroed 129-byte array there.
    ''' </summary>
    Private Declare Function CreateProcess Lib "coredll.Dll" Alias "CreateProcess" ( _
       ByVal strImageName As String, _
       ByVal strCmdLine As String, _
       ByVal pProcessAttributes As IntPtr, _
       ByVal pThreadAttributes As IntPtr, _
       ByVal bInheritsHandle As Integer, _
       ByVal dwCreationFlags As Integer, _
       ByVal pEnvironment As IntPtr, _
       ByVal pCurrentDir As IntPtr, _
       ByVal bArray As Byte(), _
       ByVal oProc As ProcessInfo) _
           As Integer


    ''' <summary>
    ''' The control arrays must be filled before SetButtons indexes them. LoadData must run before
    ''' SetButtons because the highlight uses LastSaved. Loadini runs last, so its colours are
    ''' applied over the designer colours. A failure in XmlList.Load is not caught here.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LastPage = 0

        arIcons(1) = PictureBox1
        arIcons(2) = PictureBox2
        arIcons(3) = PictureBox3
        arIcons(4) = PictureBox4
        arIcons(5) = PictureBox5
        arIcons(6) = PictureBox6
        arIcons(7) = PictureBox7
        arIcons(8) = PictureBox8

        arButtons(1) = Button1
        arButtons(2) = Button2
        arButtons(3) = Button3
        arButtons(4) = Button4
        arButtons(5) = Button5
        arButtons(6) = Button6
        arButtons(7) = Button7
        arButtons(8) = Button8

        '----Splash
        Splash.Size = New Size(240, 320)
        ' A missing or unreadable splash image is ignored, and the splash area simply stays blank.
        Try
            Splash.Image = New Bitmap(Path.Combine(GetAppPath(), "Splash.jpg"))
        Catch
        End Try
        ' Forces a repaint so the splash appears before the synchronous loading below blocks the
        ' UI thread.
        Me.Update()

        Cursor.Current = Cursors.WaitCursor
        CheckTTN()

        LoadData(GetAppPath() + "\PoiDirCfg.txt")
        XmlList.Load(GetAppPath() + "\PoiDirList.xml")
        SetButtons()

        Loadini(GetAppPath() + "\PoiDirCfg.ini")

        Splash.Hide()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Loads the cached catalog file and rebuilds the map and group combos from it. Any exception,
    ''' whether from loading or from FillDlMappa, makes it return False without a message.
    ''' </summary>
    Function LoadPoiList(ByVal Path As String) As Boolean
        LoadPoiList = False
        Cursor.Current = Cursors.WaitCursor
        Try
            XmlPoiList.Load(Path)
            FillDlMappa()
            LoadPoiList = True
        Catch ex As Exception
            LoadPoiList = False
        End Try
        Cursor.Current = Cursors.Default
    End Function

    ''' <summary>
    ''' Rebuilds the file list from disk, then shows bouquet index 0. SetButtons runs last and
    ''' resets LastBouquet to 0, which matches the bouquet just shown.
    ''' </summary>
    Sub LoadList()
        GetFileList()
        CheckList(0)
        SetButtons()
    End Sub

    ''' <summary>
    ''' Labels each numbered bouquet's button with its name, and sets the icon from the .bmp of its
    ''' first listed file, falling back to default.bmp. Every bouquet name, including number-0
    ''' entries, goes into ComboBox1 in document order. Combo index N therefore means Bouquet
    ''' element N.
    ''' </summary>
    Sub SetButtons()
        Dim occ As XmlNode
        Dim arBuq As New ArrayList

        For Each occ In XmlList.GetElementsByTagName("Bouquet")
            ' The number text is implicitly converted and used as the array index, so only values
            ' 1 to 8 reach a control.
            If occ.ChildNodes(0).InnerText <> "0" Then
                ' Clearing first means a bouquet with no files, or with both bitmaps missing,
                ' shows no icon instead of keeping the previous one.
                arIcons(occ.ChildNodes(0).InnerText).Image = Nothing
                arButtons(occ.ChildNodes(0).InnerText).Text = occ.ChildNodes(1).InnerText
                If occ.ChildNodes(2).ChildNodes.Count > 0 Then
                    Try
                        arIcons(occ.ChildNodes(0).InnerText).Image = New Bitmap(Path.Combine(GetAppPath(), "PoiScaricati", occ.ChildNodes(2).ChildNodes(0).InnerText + ".bmp"))
                    Catch ex As Exception
                        Try
                            arIcons(occ.ChildNodes(0).InnerText).Image = New Bitmap(Path.Combine(GetAppPath(), "default.bmp"))
                        Catch
                        End Try
                    End Try
                End If
            End If
            arBuq.Add(occ.ChildNodes(1).InnerText)
        Next

        ComboBox1.DataSource = arBuq
        ComboBox1.SelectedIndex = 0

        LastBouquet = 0
        ' A red background and an underlined font mark the bouquet copied most recently.
        arIcons(LastSaved).BackColor = Color.Red
        arButtons(LastSaved).Font = New Font("Tahoma", 9, FontStyle.Underline)

    End Sub

    ''' <summary>
    ''' Reads exactly eight lines in the fixed order that SaveData writes them, so both methods must
    ''' change together. If an exception occurs, the fields read before it keep their new values and
    ''' the rest keep their old ones. mTargetDir is still refreshed from whatever txtTarget holds.
    ''' </summary>
    Function LoadData(ByVal Path As String) As Boolean
        Dim sr As StreamReader
        LoadData = False
        Try
            sr = New System.IO.StreamReader(Path, System.Text.Encoding.Default)
            txtTarget.Text = sr.ReadLine
            txtUser.Text = sr.ReadLine
            txtPasswd.Text = sr.ReadLine
            cbIcons.Text = sr.ReadLine
            cbSync.Text = sr.ReadLine
            txtMaxPoi.Text = sr.ReadLine
            txtTTN.Text = sr.ReadLine
            ' A non-numeric eighth line throws and lands in the Catch, leaving LastSaved
            ' unchanged.
            LastSaved = CInt(sr.ReadLine())
            sr.Close()
            LoadData = True
        Catch ex As Exception
            LoadData = False
        End Try
        mTargetDir = Trim(txtTarget.Text)
        ' For an Integer, Nothing equals 0. A stored 0 therefore becomes 1, so the highlight in
        ' SetButtons always targets a real control.
        If LastSaved = Nothing Then
            LastSaved = 1
        End If
    End Function

    ''' <summary>
    ''' Overwrites the file, since append is False, writing the same eight lines in the order
    ''' LoadData expects. LastSaved is written last as a number.
    ''' </summary>
    Function SaveData(ByVal Path As String) As Boolean
        Dim sr As StreamWriter
        SaveData = False
        Try
            sr = New System.IO.StreamWriter(Path, False, System.Text.Encoding.Default)
            sr.WriteLine(txtTarget.Text)
            sr.WriteLine(txtUser.Text)
            sr.WriteLine(txtPasswd.Text)
            sr.WriteLine(cbIcons.Text)
            sr.WriteLine(cbSync.Text)
            sr.WriteLine(txtMaxPoi.Text)
            sr.WriteLine(txtTTN.Text)
            sr.WriteLine(LastSaved)
            sr.Close()
            SaveData = True
        Catch
            SaveData = False
        End Try
        mTargetDir = Trim(txtTarget.Text)
    End Function

    ''' <summary>
    ''' Folder of the running assembly. Every data file, the PoiScaricati folder and the Trash
    ''' folder are located relative to it.
    ''' </summary>
    Function GetAppPath() As String
        GetAppPath = Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
    End Function

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Dim vChoice As DialogResult
        vChoice = MessageBox.Show("Exit from PoiDir ?", "Exit", _
                              MessageBoxButtons.OKCancel, _
                              MessageBoxIcon.Exclamation, _
                              MessageBoxDefaultButton.Button1)

        If vChoice = DialogResult.OK Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' First commits the tab being left, then loads the one entered. Leaving tab 1 writes the
    ''' checks into XmlList, saves it and relabels the buttons. Leaving tab 3 saves the settings.
    ''' Example: moving from tab 1 to tab 3 saves the bouquet XML and then reloads the settings
    ''' file.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged

        Dim SelectedPage As Integer

        SelectedPage = TabControl1.SelectedIndex
        Select Case LastPage
            Case 1
                MakeList(LastBouquet)
                XmlList.Save(GetAppPath() + "\PoiDirList.xml")
                SetButtons()
            Case 3
                SaveData(GetAppPath() + "\PoiDirCfg.txt")
        End Select
        Select Case SelectedPage
            Case 1
                LoadList()
            Case 2
                LoadPoiList(GetAppPath() + "\Poi.xml")
            Case 3
                LoadData(GetAppPath() + "\PoiDirCfg.txt")
            Case 4
                GetFileTrash()
        End Select
        ' This must be updated last, so the next change commits the tab that is now visible.
        LastPage = SelectedPage
    End Sub

    ''' <summary>
    ''' Lists the .ov2 files in PoiScaricati by base name, sorted. The second column starts as a
    ''' blank placeholder, which CheckList later fills. A missing folder leaves the list empty.
    ''' </summary>
    Private Sub GetFileList()
        Cursor.Current = Cursors.WaitCursor
        ListView1.Items.Clear()
        Try
            Dim arrFile() As String = System.IO.Directory.GetFiles(GetAppPath() + "\PoiScaricati", "*.ov2")
            Array.Sort(arrFile)
            For Each strName As String In arrFile
                Dim Lit As New ListViewItem(Replace(System.IO.Path.GetFileName(strName), ".ov2", ""))
                Lit.SubItems.Add(" ")
                ListView1.Items.Add(Lit)
            Next strName
        Catch ex As Exception
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Acts only while the bouquet tab is showing. MakeList must run with the old LastBouquet
    ''' before the new index is stored, or the checks would be saved into the wrong bouquet.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If TabControl1.SelectedIndex = 1 Then
            MakeList(LastBouquet)
            CheckList(ComboBox1.SelectedIndex)
            LastBouquet = ComboBox1.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' Shows bouquet nBq. x is the number of files that XCopy would copy alongside it. For index 0
    ''' that is the largest count among numbered bouquets, and otherwise it is bouquet 0's count.
    ''' Example: bouquet 0 has 3 files and a numbered bouquet has 5: showing index 0 gives "3 / 8",
    ''' and showing that bouquet gives "5 / 8".
    ''' </summary>
    Private Sub CheckList(ByVal nBq)
        Dim occ As XmlNode
        Dim i As Integer
        Dim x As Integer
        Dim y As Integer
        Dim j As Integer
        Dim k As Integer
        Dim nTotOv2 As Integer = ListView1.Items.Count
        ' Sized one larger than the item count, with the extra slot left Nothing. Positions match
        ' ListView indices, so IndexOf returns the item index directly.
        Dim a(nTotOv2) As String

        If nBq = 0 Then 'Tutti
            x = 0
            For Each occ In XmlList.GetElementsByTagName("Bouquet")
                If occ.ChildNodes(0).InnerText <> "0" Then
                    If occ.ChildNodes(2).ChildNodes.Count > x Then
                        x = occ.ChildNodes(2).ChildNodes.Count
                    End If
                End If
            Next
        Else
            x = XmlList.GetElementsByTagName("Bouquet").Item(0).ChildNodes(2).ChildNodes.Count
        End If

        occ = XmlList.GetElementsByTagName("Bouquet").Item(nBq)
        txtBouquet.Text = occ.ChildNodes(1).InnerText
        y = occ.ChildNodes(2).ChildNodes.Count
        nrf.Text = CStr(y) & " / " & CStr(y + x)
        For i = 0 To ListView1.Items.Count - 1
            ListView1.Items(i).SubItems(1).Text = " "
            a(i) = ListView1.Items(i).Text
        Next
        ' Scans bouquet indices 0 to 8, so the XML must contain at least nine Bouquet elements.
        ' Files in another bouquet show that bouquet's index, with the highest index winning.
        ' Files in the shown bouquet get checked, which fires ItemChecked and refreshes the
        ' counter.
        For j = 0 To 8
            occ = XmlList.GetElementsByTagName("Bouquet").Item(j)
            y = occ.ChildNodes(2).ChildNodes.Count
            For k = 0 To y - 1
                i = Array.IndexOf(a, occ.ChildNodes(2).ChildNodes.Item(k).InnerText)
                If i >= 0 Then
                    If j <> nBq Then
                        ListView1.Items(i).SubItems(1).Text = CStr(j)
                    Else
                        ListView1.Items(i).Checked = True
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Replaces the bouquet's Ov2 list with the checked items in list order and takes its name from
    ''' txtBouquet. This changes only the in-memory XML, and the tab handler saves it. Unchecking
    ''' each copied item leaves the list clean for the next CheckList.
    ''' </summary>
    Private Sub MakeList(ByVal nBq)
        Dim i As Integer
        Dim occ As XmlNode
        Dim Xp As XmlElement
        occ = XmlList.GetElementsByTagName("Bouquet").Item(nBq)

        occ.ChildNodes(1).InnerText = txtBouquet.Text
        occ.ChildNodes(2).RemoveAll()
        For i = 0 To ListView1.Items.Count - 1
            If ListView1.Items(i).Checked Then
                Xp = XmlList.CreateElement("Ov2")
                Xp.AppendChild(XmlList.CreateTextNode(ListView1.Items(i).Text))
                occ.ChildNodes(2).AppendChild(Xp)
                ' Each uncheck raises ItemChecked, which recounts and rewrites the counter.
                ListView1.Items(i).Checked = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Enforces the limit from txtMaxPoi on checked items plus the files added by XCopy, computed
    ''' as in CheckList. Example: limit 10 and 5 extra files; checking a sixth item gives 11 &gt;
    ''' 10, so the item is unchecked again and the counter shows "5 / 10".
    ''' </summary>
    Private Sub ListView1_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles ListView1.ItemChecked
        Dim i As Integer
        Dim nTot As Integer
        Dim occ As XmlNode

        If ComboBox1.SelectedIndex = 0 Then 'Tutti
            nTot = 0
            For Each occ In XmlList.GetElementsByTagName("Bouquet")
                If occ.ChildNodes(0).InnerText <> "0" Then
                    If occ.ChildNodes(2).ChildNodes.Count > nTot Then
                        nTot = occ.ChildNodes(2).ChildNodes.Count
                    End If
                End If
            Next
        Else
            nTot = XmlList.GetElementsByTagName("Bouquet").Item(0).ChildNodes(2).ChildNodes.Count
        End If

        i = CheckedCount()
        ' The text is compared with an Integer through late-bound conversion, so a non-numeric
        ' limit throws here.
        If (i + nTot) > txtMaxPoi.Text Then
            ' This re-raises ItemChecked. The nested call shows the reduced count, and this call
            ' then writes the same figure.
            e.Item.Checked = False
            i = i - 1
            MsgBox("Massimo " & txtMaxPoi.Text & " Pois !!")
        End If
        nrf.Text = CStr(i) & " / " & CStr(i + nTot)
    End Sub

    Private Function CheckedCount() As Integer
        Dim nChecked As Integer = 0
        Dim i As Integer
        For i = 0 To ListView1.Items.Count - 1
            If ListView1.Items(i).Checked Then
                nChecked = nChecked + 1
            End If
        Next
        Return nChecked
    End Function

    ''' <summary>
    ''' Stores nBq as LastSaved and saves the settings first. If the target folder exists, XDelete
    ''' empties its .ov2 files, then bouquet 0's files and bouquet nBq's files are copied in, and
    ''' the program is started. The copy does not overwrite, so a file listed in both bouquets fails
    ''' silently the second time. If the .ov2 copy fails, its .bmp is not attempted.
    ''' </summary>
    Private Sub XCopy(ByVal nBq As Integer)
        Dim Occ As XmlNode
        Dim i As Integer
        Dim x As Integer
        Dim y As String
        Dim z As String

        LastSaved = nBq
        SaveData(GetAppPath() + "\PoiDirCfg.txt")
        z = mTargetDir + "\"

        Dim DirScaric = GetAppPath() + "\PoiScaricati\"
        If Directory.Exists(mTargetDir) Then

            CheckTTN()
            Cursor.Current = Cursors.WaitCursor

            'Copy Tutti
            XDelete()
            Occ = XmlList.GetElementsByTagName("Bouquet").Item(0)
            x = Occ.ChildNodes(2).ChildNodes.Count
            For i = 0 To x - 1
                y = Occ.ChildNodes(2).ChildNodes.Item(i).InnerText
                Try
                    File.Copy(DirScaric & y & ".ov2", z & y & ".ov2")
                    File.Copy(DirScaric & y & ".bmp", z & y & ".bmp")
                Catch ex As Exception
                End Try
            Next

            Occ = XmlList.GetElementsByTagName("Bouquet").Item(nBq)
            x = Occ.ChildNodes(2).ChildNodes.Count
            For i = 0 To x - 1
                y = Occ.ChildNodes(2).ChildNodes.Item(i).InnerText
                Try
                    File.Copy(DirScaric & y & ".ov2", z & y & ".ov2")
                    File.Copy(DirScaric & y & ".bmp", z & y & ".bmp")
                Catch ex As Exception
                End Try
            Next
            ' StartTTN closes the form, so a successful copy ends the program.
            StartTTN()
        Else
            MsgBox("Cartella Mappa non Trovata, Controllare Config !")
            ' Switching to the settings tab runs the tab handler, which reloads the settings for
            ' editing.
            Me.TabControl1.SelectedIndex = 3
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' For each .ov2 in the map folder, decides whether to copy it back into PoiScaricati, then
    ''' deletes it from the map folder. A file with no local copy is always copied back. A newer map
    ''' copy is copied after a prompt, or without one when the sync setting is "Automatica". An
    ''' equal or older map copy is not copied. The matching .bmp follows the same decision. Any
    ''' exception stops the loop, leaving later files in place.
    ''' </summary>
    Private Sub XDelete()
        Dim xSuccess As Boolean = True
        Dim bCopy As Boolean = False
        Dim mMapName As String = mTargetDir + "\"
        Dim mDirScaric As String = GetAppPath() + "\PoiScaricati\"
        Dim mFileName As String

        Cursor.Current = Cursors.WaitCursor
        Panel1.Visible = True
        nCategoria.Text = ""
        DtMappa.Text = ""
        DtPoiS.Text = ""
        Me.Update()

        Try
            For Each sFile As String In Directory.GetFiles(mTargetDir, "*.ov2")
                Dim n As New FileInfo(sFile)
                mFileName = Path.GetFileName(sFile)
                nCategoria.Text = mFileName
                DtMappa.Text = n.LastWriteTime
                DtPoiS.Text = ""
                Me.Update()
                If File.Exists(mDirScaric & n.Name) Then
                    Dim t As New FileInfo(mDirScaric & n.Name)
                    DtPoiS.Text = t.LastWriteTime
                    Me.Update()
                    ' Example: a map file written at 10:05 and a local copy written at 09:00 give
                    ' t < n, so the map copy counts as newer. Equal timestamps fall to the no-copy
                    ' branch.
                    If t.LastWriteTime < n.LastWriteTime Then
                        If cbSync.Text <> "Automatica" Then
                            Dim vChoice As DialogResult
                            vChoice = MessageBox.Show("La Categoria in Mappa e' piu' Recente, Vuoi Sovrascrivere quella in PoiScaricati ?", "Sincronizza", _
                                                  MessageBoxButtons.YesNo, _
                                                  MessageBoxIcon.Question, _
                                                  MessageBoxDefaultButton.Button1)
                            If vChoice = DialogResult.Yes Then
                                bCopy = True
                            Else
                                bCopy = False
                            End If
                        Else
                            bCopy = True
                        End If
                    Else
                        bCopy = False
                    End If
                Else
                    bCopy = True
                End If
                If bCopy = True Then
                    File.Copy(mMapName & mFileName, mDirScaric & mFileName, True)
                End If
                File.Delete(sFile)
                ' The text comparison makes the replacement case-insensitive, so an upper-case
                ' .OV2 still maps to its .bmp name.
                sFile = Replace(sFile, ".ov2", ".bmp", Compare:=CompareMethod.Text)
                If File.Exists(sFile) Then
                    mFileName = Path.GetFileName(sFile)
                    If bCopy = True Then
                        File.Copy(mMapName & mFileName, mDirScaric & mFileName, True)
                    End If
                    File.Delete(sFile)
                End If

            Next sFile
        Catch ex As Exception
            xSuccess = False
        End Try
        Cursor.Current = Cursors.Default
        Panel1.Visible = False
        Me.Update()
        If Not xSuccess Then MsgBox("Operazione Non Completa !!(TomTom Attivo ?)")
    End Sub

    ''' <summary>
    ''' XCopy treats its argument as a Bouquet element position, while SetButtons labels each button
    ''' by the Bouquet number child. Button N and element N therefore match only while the element
    ''' at position N carries number N.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        XCopy(1)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        XCopy(2)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        XCopy(3)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        XCopy(4)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        XCopy(5)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        XCopy(6)
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        XCopy(7)
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        XCopy(8)
    End Sub


    ''' <summary>
    ''' Fetches the remote catalog, caches it as Poi.xml for the catalog tab and the cleanup menu,
    ''' then refills the combos. Both buttons are disabled during the fetch and re-enabled whether
    ''' it succeeds or fails.
    ''' </summary>
    Private Sub dlGetList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dlGetList.Click
        dlGo.Enabled = False
        dlGetList.Enabled = False
        Cursor.Current = Cursors.WaitCursor
        Try
            XmlPoiList.Load("http://www.telrovia.com/poi.xml")
            XmlPoiList.Save(GetAppPath() + "\Poi.xml")
            FillDlMappa()
        Catch ex As Exception
            MsgBox("Problemi di Comunicazione!!")
        End Try
        Cursor.Current = Cursors.Default
        dlGetList.Enabled = True
        dlGo.Enabled = True
    End Sub

    Private Sub cbMappa_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMappa.SelectedIndexChanged
        FillDlGruppo()
    End Sub

    Private Sub cbGruppo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbGruppo.SelectedIndexChanged
        ' The fill methods disable the combos while they reset data sources, so the change events
        ' raised then do not rebuild the list halfway through.
        If cbMappa.Enabled And cbGruppo.Enabled Then FillDlPoiList()
    End Sub



    ''' <summary>
    ''' Collects map names from child 4, dropping only adjacent repeats, with "*" as the initial
    ''' previous value. The catalog must therefore be grouped by map: the sequence A, A, B, A yields
    ''' A, B, A.
    ''' </summary>
    Private Sub FillDlMappa()
        Dim occ As System.Xml.XmlNodeList
        Dim sName As String
        Dim i As Integer
        Dim totPois As Integer
        Dim p_prec As String = "*"
        Dim arMap As New ArrayList

        Cursor.Current = Cursors.WaitCursor
        cbMappa.Enabled = False
        cbGruppo.Enabled = False
        arMap.Clear()

        totPois = XmlPoiList.GetElementsByTagName("poi").Count
        occ = XmlPoiList.GetElementsByTagName("poi")
        For i = 0 To totPois - 1
            sName = occ.Item(i).ChildNodes(4).InnerText
            If sName <> p_prec Then
                arMap.Add(sName)
                p_prec = sName
            End If
        Next
        cbMappa.DataSource = arMap
        FillDlGruppo()

        cbMappa.Enabled = True
        cbGruppo.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds the group choices for the selected map: three fixed entries first, then the
    ''' adjacent-deduplicated group names, then a final entry for all POIs. Clearing lvPois here
    ''' ensures no stale rows from another map remain.
    ''' </summary>
    Private Sub FillDlGruppo()
        Dim occ As System.Xml.XmlNodeList
        Dim sName As String
        Dim i As Integer
        Dim totPois As Integer
        Dim p_prec As String = "*"
        Dim arGr As New ArrayList

        Cursor.Current = Cursors.WaitCursor
        cbGruppo.Enabled = False
        lvPois.Items.Clear()
        arGr.Clear()
        arGr.Add("Selezionare")
        arGr.Add("Aggiorna POI")
        arGr.Add("Nuovi POI")

        totPois = XmlPoiList.GetElementsByTagName("poi").Count
        occ = XmlPoiList.GetElementsByTagName("poi")
        For i = 0 To totPois - 1
            sName = occ.Item(i).ChildNodes(4).InnerText
            If sName = cbMappa.Text Then
                sName = occ.Item(i).ChildNodes(0).InnerText
                If sName <> p_prec Then
                    arGr.Add(sName)
                    p_prec = sName
                End If
            End If
        Next
        arGr.Add("Tutti i POI")
        cbGruppo.DataSource = arGr
        cbGruppo.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Picks a mode from the group text. Mode 0 lists one group, or the whole map pre-checked. Mode
    ''' 1 lists existing files older than the catalog date, pre-checked. Mode 2 lists files absent
    ''' locally. Column 1 holds the catalog index padded to five digits, so 42 becomes "00042",
    ''' which DownloadFileList parses back.
    ''' </summary>
    Private Sub FillDlPoiList()
        Dim occ As System.Xml.XmlNodeList
        Dim lvi As System.Windows.Forms.ListViewItem
        Dim lvg As Integer
        Dim i, j As Integer
        Dim sGr, sDt, sPath, sNome As String
        Dim bAllPoi As Boolean = False

        lvg = 0
        bAllPoi = False
        If cbGruppo.Text = "Aggiorna POI" Then lvg = 1
        If cbGruppo.Text = "Tutti i POI" Then bAllPoi = True
        If cbGruppo.Text = "Nuovi POI" Then lvg = 2

        Cursor.Current = Cursors.WaitCursor
        lvPois.Items.Clear()
        j = XmlPoiList.GetElementsByTagName("poi").Count
        occ = XmlPoiList.GetElementsByTagName("poi")
        For i = 0 To j - 1
            sPath = occ.Item(i).ChildNodes(0).InnerText
            sGr = occ.Item(i).ChildNodes(4).InnerText
            sDt = occ.Item(i).ChildNodes(1).InnerText
            ' Takes the label's last ten characters as the date, so a shorter label throws here.
            sDt = sDt.Substring(sDt.Length - 10, 10)
            sNome = occ.Item(i).ChildNodes(3).InnerText
            ' Keeps the text after the last "/" and strips the credential query placeholder. For
            ' example, "dir/Name.ov2?u=%Username%&p=%Password%" becomes "Name.ov2", the name used
            ' in PoiScaricati.
            sNome = Replace(sNome.Substring(sNome.LastIndexOf("/") + 1), "?u=%Username%&p=%Password%", "")
            If sGr = cbMappa.Text Then
                Select Case lvg
                    Case 0
                        ' In this mode the first placeholder entry matches no real group, so it
                        ' lists nothing.
                        If sPath = cbGruppo.Text Or bAllPoi Then
                            lvi = New ListViewItem(occ.Item(i).ChildNodes(1).InnerText)
                            lvi.SubItems.Add(i.ToString.PadLeft(5, "0"))
                            If bAllPoi Then lvi.Checked = True
                            lvPois.Items.Add(lvi)
                        End If
                    Case 1
                        If CheckRecent(sNome, sDt) Then
                            lvi = New ListViewItem(occ.Item(i).ChildNodes(1).InnerText)
                            lvi.SubItems.Add(i.ToString.PadLeft(5, "0"))
                            lvi.Checked = True
                            lvPois.Items.Add(lvi)
                        End If
                    Case 2
                        If CheckNew(sNome) Then
                            lvi = New ListViewItem(occ.Item(i).ChildNodes(1).InnerText)
                            lvi.SubItems.Add(i.ToString.PadLeft(5, "0"))
                            lvPois.Items.Add(lvi)
                        End If
                End Select
            End If
        Next
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' True only when the date text parses, a local file of that name exists, and that file was
    ''' last written before the catalog date. A date-only value means midnight, so a file written on
    ''' the catalog date itself is not reported.
    ''' </summary>
    Public Function CheckRecent(ByVal nome, ByVal data) As Boolean
        Dim filePoi As String
        Dim fileInfoMap As FileInfo
        CheckRecent = False
        If IsDate(data) Then
            filePoi = GetAppPath() + "\PoiScaricati\" + nome
            If File.Exists(filePoi) Then
                fileInfoMap = New FileInfo(filePoi)
                If fileInfoMap.LastWriteTime < data Then CheckRecent = True
            End If
        End If
    End Function

    ''' <summary>
    ''' True when no file of that name exists in PoiScaricati, whatever its date.
    ''' </summary>
    Public Function CheckNew(ByVal nome) As Boolean
        Dim filePoi As String
        CheckNew = True
        filePoi = GetAppPath() + "\PoiScaricati\" + nome
        If File.Exists(filePoi) Then CheckNew = False
    End Function

    Private Sub dlGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dlGo.Click
        DownloadFileList()
    End Sub

    ''' <summary>
    ''' Walks lvPois and downloads each checked row's data file, plus its icon from child 6 when the
    ''' icons setting is "SI" or the new-POI mode is active. Credential placeholders are removed
    ''' from the URL because DownloadFile sends the credentials separately. Each item is unchecked
    ''' once processed, and a stop request ends the loop by setting i to the count.
    ''' </summary>
    Private Sub DownloadFileList()

        BreakDnld = False
        dlGo.Enabled = False
        dlGetList.Enabled = False

        Panel2.Visible = True
        Panel2.BringToFront()

        Dim occ As System.Xml.XmlNodeList
        Dim sNome As String
        Dim sFiles As String
        Dim i, n As Integer

        occ = XmlPoiList.GetElementsByTagName("poi")
        pbDnld.Maximum = lvPois.Items.Count

        sFiles = cbIcons.Text
        If cbGruppo.Text = "Nuovi POI" Then sFiles = "SI"

        Me.Update()
        i = 0
        Do While i < lvPois.Items.Count
            ' The value never reaches Maximum, because the last row sets it to the count minus
            ' one.
            pbDnld.Value = i
            Application.DoEvents()
            If lvPois.Items(i).Checked = True Then
                n = CInt(lvPois.Items(i).SubItems(1).Text)
                sNome = occ.Item(n).ChildNodes(3).InnerText
                onDlnd.Text = lvPois.Items(i).SubItems(0).Text
                sNome = Replace(sNome, "%Username%:%Password%@", "")
                sNome = Replace(sNome, "?u=%Username%&p=%Password%", "")
                DownloadFile(sNome)
                If sFiles = "SI" Then
                    sNome = occ.Item(n).ChildNodes(6).InnerText
                    DownloadFile(sNome)
                End If

                lvPois.Items(i).Checked = False
            End If
            Me.Update()
            If BreakDnld = False Then
                i = i + 1
            Else
                i = lvPois.Items.Count
            End If
        Loop

        dlGetList.Enabled = True
        dlGo.Enabled = True
        Panel2.Visible = False
    End Sub

    ''' <summary>
    ''' Saves the response under PoiScaricati with the URL's last path segment as the file name. It
    ''' sends the configured user and password. Only a 200 response replaces the existing file. Any
    ''' exception closes what was opened and names the destination in a message.
    ''' </summary>
    Private Sub DownloadFile(ByVal URL As String)
        Dim HWR As HttpWebRequest = Nothing
        Const BUFFLEN As Integer = 1024
        ' The bounds 0 To 1024 give 1025 bytes, and the full length is used as the read size.
        Dim ReadBuff(0 To BUFFLEN) As Byte
        Dim DataStream As Stream
        Dim FileDestination As String
        Dim FileStream As FileStream = Nothing
        Dim HWRes As HttpWebResponse = Nothing
        Dim BytesRead As Integer = 0

        FileDestination = GetAppPath() + "\PoiScaricati\" + Path.GetFileName(URL)

        Try
            HWR = CType(WebRequest.Create(URL), HttpWebRequest)
            HWR.Method = "GET"
            HWR.Credentials = New NetworkCredential(txtUser.Text, txtPasswd.Text)

            HWRes = CType(HWR.GetResponse(), HttpWebResponse)

            If HWRes.StatusCode = HttpStatusCode.OK Then
                ' If successful
                Try

                    ' A failed delete is ignored here. If the file is still locked, the
                    ' FileMode.Create below throws and the outer Catch reports it.
                    If File.Exists(FileDestination) Then
                        File.Delete(FileDestination)
                    End If

                Catch

                End Try
                FileStream = New FileStream(FileDestination, FileMode.Create)
                DataStream = HWRes.GetResponseStream()
                BytesRead = DataStream.Read(ReadBuff, 0, ReadBuff.Length)
                Do While BytesRead > 0
                    ' DoEvents keeps the form responsive during long transfers, which also lets
                    ' the stop button set its flag.
                    Application.DoEvents()
                    FileStream.Write(ReadBuff, 0, BytesRead)
                    BytesRead = DataStream.Read(ReadBuff, 0, ReadBuff.Length)
                Loop

                DataStream.Close()
                FileStream.Close()
            End If


        Catch ex As Exception
            If FileStream IsNot Nothing Then FileStream.Close()
            If HWRes IsNot Nothing Then HWRes.Close()
            MsgBox("Problemi nel Download del file: " & FileDestination)
        End Try
    End Sub

    ''' <summary>
    ''' Permanently deletes the selected file and its icon from PoiScaricati and removes the row.
    ''' Bouquet entries naming the file are left in place: SetButtons then falls back to
    ''' default.bmp, and XCopy's per-file Catch skips the missing file.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim Sel As ListView.SelectedIndexCollection = Me.ListView1.SelectedIndices
        Dim sFile As String
        If Sel.Count > 0 Then
            sFile = ListView1.Items(Sel(0)).SubItems(0).Text
            Dim vChoice As DialogResult
            vChoice = MessageBox.Show("Vuoi Eliminare " & sFile & " Definitivamente ?", "Elimina", _
                                    MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Question, _
                                    MessageBoxDefaultButton.Button1)
            If vChoice = DialogResult.Yes Then
                Dim sDirScr As String = GetAppPath() + "\PoiScaricati\"
                File.Delete(sDirScr & sFile & ".ov2")
                If File.Exists(sDirScr & sFile & ".bmp") Then
                    File.Delete(sDirScr & sFile & ".bmp")
                End If
                ListView1.Items.RemoveAt(Sel(0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected file into Trash by copying with overwrite and then deleting the source. A
    ''' same-named file already in Trash is therefore replaced.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim Sel As ListView.SelectedIndexCollection = Me.ListView1.SelectedIndices
        Dim sFile As String
        Dim sDirTrash As String
        If Sel.Count > 0 Then
            sFile = ListView1.Items(Sel(0)).SubItems(0).Text
            Dim vChoice As DialogResult
            vChoice = MessageBox.Show("Vuoi Muovere " & sFile & " nel Cestino ?", "Cestina", _
                                    MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Question, _
                                    MessageBoxDefaultButton.Button1)
            If vChoice = DialogResult.Yes Then
                sDirTrash = GetAppPath() + "\Trash\"
                Dim sDirScr As String = GetAppPath() + "\PoiScaricati\"
                File.Copy(sDirScr & sFile & ".ov2", sDirTrash & sFile & ".ov2", True)
                File.Delete(sDirScr & sFile & ".ov2")
                If File.Exists(sDirScr & sFile & ".bmp") Then
                    File.Copy(sDirScr & sFile & ".bmp", sDirTrash & sFile & ".bmp", True)
                    File.Delete(sDirScr & sFile & ".bmp")
                End If
                ListView1.Items.RemoveAt(Sel(0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lists the .ov2 files in Trash by base name with their last write time. A missing folder
    ''' leaves the list empty.
    ''' </summary>
    Private Sub GetFileTrash()
        Dim lvi As System.Windows.Forms.ListViewItem
        Dim fin As System.IO.FileInfo
        Cursor.Current = Cursors.WaitCursor
        lvTrash.Items.Clear()
        Try
            Dim arrFile() As String = System.IO.Directory.GetFiles(GetAppPath() + "\Trash", "*.ov2")
            System.Array.Sort(arrFile)
            For Each strName As String In arrFile
                Application.DoEvents()
                lvi = New ListViewItem(Replace(System.IO.Path.GetFileName(strName), ".ov2", ""))
                fin = New FileInfo(strName)
                lvi.SubItems.Add(fin.LastWriteTime)
                lvTrash.Items.Add(lvi)
            Next strName
        Catch ex As Exception
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Deletes the checked Trash files. The buttons stay disabled because DoEvents could otherwise
    ''' let a second click start another pass. The list is rebuilt afterwards rather than edited in
    ''' the loop, so the item indices stay valid.
    ''' </summary>
    Private Sub btTrElimina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btTrElimina.Click
        btTrMove.Enabled = False
        btTrElimina.Enabled = False
        Cursor.Current = Cursors.WaitCursor
        Dim i As Integer
        Dim sNome As String
        Dim DirTrash As String = GetAppPath() & "\Trash\"
        For i = 0 To lvTrash.Items.Count - 1
            Application.DoEvents()
            If lvTrash.Items(i).Checked Then
                sNome = lvTrash.Items(i).Text
                File.Delete(DirTrash & sNome & ".ov2")
                If File.Exists(DirTrash & sNome & ".bmp") Then
                    File.Delete(DirTrash & sNome & ".bmp")
                End If
            End If
        Next
        Cursor.Current = Cursors.Default
        GetFileTrash()
        btTrMove.Enabled = True
        btTrElimina.Enabled = True
    End Sub

    ''' <summary>
    ''' Restores the checked Trash files into PoiScaricati, overwriting same-named files, then
    ''' refreshes the list.
    ''' </summary>
    Private Sub btTrMove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btTrMove.Click
        btTrMove.Enabled = False
        btTrElimina.Enabled = False
        Cursor.Current = Cursors.WaitCursor
        Dim i As Integer
        Dim sNome As String
        Dim DirTrash As String = GetAppPath() & "\Trash\"
        Dim DirScar As String = GetAppPath() & "\PoiScaricati\"
        For i = 0 To lvTrash.Items.Count - 1
            Application.DoEvents()
            If lvTrash.Items(i).Checked Then
                sNome = lvTrash.Items(i).Text
                File.Copy(DirTrash & sNome & ".ov2", DirScar & sNome & ".ov2", True)
                File.Delete(DirTrash & sNome & ".ov2")
                If File.Exists(DirTrash & sNome & ".bmp") Then
                    File.Copy(DirTrash & sNome & ".bmp", DirScar & sNome & ".bmp", True)
                    File.Delete(DirTrash & sNome & ".bmp")
                End If
            End If
        Next
        Cursor.Current = Cursors.Default
        GetFileTrash()
        btTrMove.Enabled = True
        btTrElimina.Enabled = True
    End Sub

    ''' <summary>
    ''' Enumerates processes through the WinToolZone library and offers to kill each one whose
    ''' executable name begins with the six-character prefix tested below. It runs at start-up and
    ''' before XDelete, whose failure message points to such a running process.
    ''' </summary>
    Public Sub CheckTTN()
        Dim Procs As ProcessCollection = WinToolZone.Process.CEProcessList
        Dim proc As WinToolZone.Process
        Dim vChoice As DialogResult

        For Each proc In Procs
            Application.DoEvents()
            If proc.ProcessEXE.Substring(0, 6) = "TomTom" Then
                vChoice = MessageBox.Show("Tomtom e' Attivo !, Vuoi Chiuderlo ?", "Controlla TTN", _
                                    MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Question, _
                                    MessageBoxDefaultButton.Button1)
                If vChoice = DialogResult.Yes Then
                    WinToolZone.Process.Kill(proc.ProcessID)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Launches the program named in txtTTN with an empty command line and ignores the result, then
    ''' closes the form either way.
    ''' </summary>
    Public Sub StartTTN()
        Dim pi As New ProcessInfo()
        CreateProcess(txtTTN.Text, "", IntPtr.Zero, IntPtr.Zero, 0, 0, IntPtr.Zero, IntPtr.Zero, New [Byte](0 To 128) {}, pi)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Skips leading lines starting with an apostrophe. The first other line must be exactly
    ''' "[TAB1]", or nothing is applied. Inside that section, keys matched by case-insensitive
    ''' prefix set colours from "R,G,B", until a line starting with "[". Example: "Button3=255,
    ''' 128,0" gives Val(" 128") = 128 and colour (255,128,0). Fewer than three parts throws, which
    ''' returns False and keeps any colours already set.
    ''' </summary>
    Function Loadini(ByVal Path As String) As Boolean
        Dim l As Boolean = False
        Dim Line As String
        Dim nL As Integer
        Dim Rd As Integer, Gr As Integer, Bl As Integer
        Dim Swap() As String

        Try
            Dim sr As StreamReader = New StreamReader(Path, System.Text.Encoding.Default)
            Do
                Line = sr.ReadLine
            Loop Until Mid(Line, 1, 1) <> "'"

            Select Case Line
                Case "[TAB1]"
                    Do
                        Line = sr.ReadLine
                        If Line Is Nothing Then Exit Do
                        If Mid(Line, 1, 1) <> "'" Then
                            If Mid(Line, 1, 1) = "[" Then
                                Exit Do
                            Else
                                If UCase(Mid(Line, 1, 6)) = "SFONDO" Then
                                    nL = InStr(Line, "=")
                                    ' Line now holds only the value, so the later prefix tests in
                                    ' this pass see digits and cannot match again.
                                    Line = Mid(Line, nL + 1, Len(Line))
                                    Swap = Split(Line, ",")
                                    Rd = Val(Swap(0))
                                    Gr = Val(Swap(1))
                                    Bl = Val(Swap(2))
                                    TabPage1.BackColor = Color.FromArgb(Rd, Gr, Bl)
                                End If
                                If UCase(Mid(Line, 1, 7)) = "BUTTON1" Then
                                    nL = InStr(Line, "=")
                                    Line = Mid(Line, nL + 1, Len(Line))
                                    Swap = Split(Line, ",")
                                    Rd = Val(Swap(0))
                                    Gr = Val(Swap(1))
                                    Bl = Val(Swap(2))
                                    Button1.BackColor = Color.FromArgb(Rd, Gr, Bl)
                                End If
                                If UCase(Mid(Line, 1, 7)) = "BUTTON2" Then
                                    nL = InStr(Line, "=")
                                    Line = Mid(Line, nL + 1, Len(Line))
                                    Swap = Split(Line, ",")
                                    Rd = Val(Swap(0))
                                    Gr = Val(Swap(1))
                                    Bl = Val(Swap(2))
                                    Button2.BackColor = Color.FromArgb(Rd, Gr, Bl)
                                End If
                                If UCase(Mid(Line, 1, 7)) = "BUTTON3" Then
                                    nL = InStr(Line, "=")
                                    Line = Mid(Line, nL + 1, Len(Line))
                                    Swap = Split(Line, ",")
                                    Rd = Val(Swap(0))
                                    Gr = Val(Swap(1))
                                    Bl = Val(Swap(2))
                                    Button3.BackColor = Color.FromArgb(Rd, Gr, Bl)
                                End If
                                If UCase(Mid(Line, 1, 7)) = "BUTTON4" Then
                                    nL = InStr(Line, "=")
                                    Line = Mid(Line, nL + 1, Len(Line))
                                    Swap = Split(Line, ",")
                                    Rd = Val(Swap(0))
                                    Gr = Val(Swap(1))
                                    Bl = Val(Swap(2))
                                    Button4.BackColor = Color.FromArgb(Rd, Gr, Bl)
                                End If
                                If UCase(Mid(Line, 1, 7)) = "BUTTON5" Then
                                    nL = InStr(Line, "=")
                                    Line = Mid(Line, nL + 1, Len(Line))
                                    Swap = Split(Line, ",")
                                    Rd = Val(Swap(0))
                                    Gr = Val(Swap(1))
                                    Bl = Val(Swap(2))
                                    Button5.BackColor = Color.FromArgb(Rd, Gr, Bl)
                                End If
                                If UCase(Mid(Line, 1, 7)) = "BUTTON6" Then
                                    nL = InStr(Line, "=")
                                    Line = Mid(Line, nL + 1, Len(Line))
                                    Swap = Split(Line, ",")
                                    Rd = Val(Swap(0))
                                    Gr = Val(Swap(1))
                                    Bl = Val(Swap(2))
                                    Button6.BackColor = Color.FromArgb(Rd, Gr, Bl)
                                End If
                                If UCase(Mid(Line, 1, 7)) = "BUTTON7" Then
                                    nL = InStr(Line, "=")
                                    Line = Mid(Line, nL + 1, Len(Line))
                                    Swap = Split(Line, ",")
                                    Rd = Val(Swap(0))
                                    Gr = Val(Swap(1))
                                    Bl = Val(Swap(2))
                                    Button7.BackColor = Color.FromArgb(Rd, Gr, Bl)
                                End If
                                If UCase(Mid(Line, 1, 7)) = "BUTTON8" Then
                                    nL = InStr(Line, "=")
                                    Line = Mid(Line, nL + 1, Len(Line))
                                    Swap = Split(Line, ",")
                                    Rd = Val(Swap(0))
                                    Gr = Val(Swap(1))
                                    Bl = Val(Swap(2))
                                    Button8.BackColor = Color.FromArgb(Rd, Gr, Bl)
                                End If
                            End If
                        End If
                    Loop
            End Select
            sr.Close()
            l = True
        Catch ex As Exception
            l = False
        End Try
        Return l
    End Function


    Private Sub btBrkDnld_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBrkDnld.Click
        ' Only raises the flag, which DownloadFileList checks after finishing the current item.
        BreakDnld = True
    End Sub

    ''' <summary>
    ''' Checks every catalog row.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim i As Integer
        For i = 0 To lvPois.Items.Count - 1
            lvPois.Items(i).Checked = True
        Next
    End Sub

    ''' <summary>
    ''' Unchecks every catalog row.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Dim i As Integer
        For i = 0 To lvPois.Items.Count - 1
            lvPois.Items(i).Checked = False
        Next
    End Sub

    ''' <summary>
    ''' Inverts each catalog row's check.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Dim i As Integer
        For i = 0 To lvPois.Items.Count - 1
            If lvPois.Items(i).Checked Then
                lvPois.Items(i).Checked = False
            Else
                lvPois.Items(i).Checked = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reloads Poi.xml, replacing the in-memory catalog, and collects the base names of every
    ''' catalog data file. Then it moves into Trash each listed PoiScaricati file whose name is not
    ''' among them. Example: catalog names A and C with a list A, B, C moves B.
    ''' </summary>
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Dim vChoice As DialogResult
        Dim i, n As Integer
        Dim sName As String
        Dim sFile As String
        Dim DirTrash As String
        Dim DirScaric As String
        Dim arPois() As String
        Dim occ As System.Xml.XmlNodeList

        vChoice = MessageBox.Show("Pulizia PoiScaricati, Esegui ?", "Pulizia", _
                            MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Question, _
                            MessageBoxDefaultButton.Button1)
        If vChoice = DialogResult.Yes Then
            Application.DoEvents()
            DirTrash = GetAppPath() & "\Trash\"
            DirScaric = GetAppPath() & "\PoiScaricati\"
            Cursor.Current = Cursors.WaitCursor
            XmlPoiList.Load(GetAppPath() + "\Poi.xml")
            n = XmlPoiList.GetElementsByTagName("poi").Count
            ' This is one slot larger than the count, and the extra Nothing slot sorts first
            ' without disturbing the binary search.
            ReDim arPois(n)
            occ = XmlPoiList.GetElementsByTagName("poi")
            For i = 0 To n - 1
                sName = occ.Item(i).ChildNodes(3).InnerText
                sName = Replace(sName.Substring(sName.LastIndexOf("/") + 1), "?u=%Username%&p=%Password%", "")
                sName = Replace(sName, ".ov2", "")
                arPois(i) = sName
            Next
            Array.Sort(arPois)
            i = 0
            Do While i < ListView1.Items.Count
                sFile = ListView1.Items(i).SubItems(0).Text
                ' Uses the same default comparer as Array.Sort, which the binary search requires.
                If Array.BinarySearch(arPois, sFile) < 0 Then
                    File.Copy(DirScaric & sFile & ".ov2", DirTrash & sFile & ".ov2", True)
                    File.Delete(DirScaric & sFile & ".ov2")
                    If File.Exists(DirScaric & sFile & ".bmp") Then
                        File.Copy(DirScaric & sFile & ".bmp", DirTrash & sFile & ".bmp", True)
                        File.Delete(DirScaric & sFile & ".bmp")
                    End If
                    ' Removing the row shifts the next one into position i, so i only advances
                    ' when a file is kept.
                    ListView1.Items.RemoveAt(i)
                Else
                    i = i + 1
                End If
            Loop
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Checks every Trash row.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Dim i As Integer
        For i = 0 To lvTrash.Items.Count - 1
            lvTrash.Items(i).Checked = True
        Next
    End Sub

    ''' <summary>
    ''' Unchecks every Trash row.
    ''' </summary>
    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        Dim i As Integer
        For i = 0 To lvTrash.Items.Count - 1
            lvTrash.Items(i).Checked = False
        Next
    End Sub

    ''' <summary>
    ''' Inverts each Trash row's check.
    ''' </summary>
    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        Dim i As Integer
        For i = 0 To lvTrash.Items.Count - 1
            If lvTrash.Items(i).Checked Then
                lvTrash.Items(i).Checked = False
            Else
                lvTrash.Items(i).Checked = True
            End If
        Next
    End Sub
End Class
