Imports System.Collections
Imports System.IO
Imports System.Xml
Imports System.Net
Imports Microsoft.VisualBasic

Partial Public Class frmDnload
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Parsed POI list shared by the map, group and list fillers and by the download loop; each
    ''' POI's child nodes are read by position: 0 group, 1 description, 3 data URL, 4 map, 6 icon
    ''' URL.
    ''' </summary>
    Dim XmlPoiList As New XmlDocument
    ''' <summary>
    ''' Set by the stop menu item and polled by the download loop between items; it is reset to
    ''' False each time a download run starts.
    ''' </summary>
    Dim BreakDnld As Boolean

    ''' <summary>
    ''' Hides this form rather than closing it, so the loaded list and the selections stay in place
    ''' for the next visit.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        frmMain.Show()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Returns True only when both the load and the refill of the map list succeed; any exception
    ''' from either step is swallowed and reported as False.
    ''' </summary>
    Public Function LoadPoiList(ByVal Path As String) As Boolean
        Dim Result As Boolean = False
        Try
            XmlPoiList.Load(Path)
            FillDlMappa()
            Result = True
        Catch ex As Exception
            Result = False
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Builds the map list from child 4 of each POI, skipping only values equal to the previous
    ''' one, so the XML must keep each map's POIs together: maps A, A, B, A give the list A, B, A.
    ''' </summary>
    Private Sub FillDlMappa()
        Dim x As Integer, i As Integer, p As String, p_prec As String = "*"
        Dim arMap As New ArrayList
        Dim NodoPoi As System.Xml.XmlNodeList

        Cursor.Current = Cursors.WaitCursor

        ' Clearing the POI view here means a reloaded list never shows POIs from the previous
        ' document.
        lvPois.Items.Clear()

        i = XmlPoiList.GetElementsByTagName("poi").Count
        NodoPoi = XmlPoiList.GetElementsByTagName("poi")
        For x = 0 To i - 1
            p = NodoPoi.Item(x).ChildNodes(4).InnerText
            If p <> p_prec Then
                arMap.Add(p)
                p_prec = p
            End If
        Next
        cbMappa.DataSource = arMap

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds the group choices for the selected map, framed by fixed entries that the POI list
    ''' filler reads as commands: a no-choice placeholder, an automatic pick of stale files, and all
    ''' groups.
    ''' </summary>
    Private Sub FillDlGruppo()
        Dim x As Integer, i As Integer, p As String, p_prec As String = "*"
        Dim arGr As New ArrayList
        Dim NodoPoi As System.Xml.XmlNodeList

        Cursor.Current = Cursors.WaitCursor

        arGr.Add("Selezionare")
        arGr.Add("AutoSelect")

        i = XmlPoiList.GetElementsByTagName("poi").Count
        NodoPoi = XmlPoiList.GetElementsByTagName("poi")

        For x = 0 To i - 1

            p = NodoPoi.Item(x).ChildNodes(4).InnerText
            ' Only POIs of the map shown in the map box count, and groups are deduplicated against
            ' the previous match only, as in the map list.
            If p = cbMappa.Text Then
                p = NodoPoi.Item(x).ChildNodes(0).InnerText
                If p <> p_prec Then
                    arGr.Add(p)
                    p_prec = p
                End If
            End If

        Next

        arGr.Add("AllGroups")

        cbGruppo.DataSource = arGr

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills the checkable POI view for the selected map and group. With the placeholder group
    ''' selected, nothing is cleared or added and the previous contents stay.
    ''' </summary>
    Private Sub FillDlPoiList()
        Dim DataPoi As String, NamePoi As String, DescPoi As String, Mapn As String, Group As String
        Dim IstPoi As ListViewItem, x As Integer, i As Integer
        Dim AutoSelect As Boolean = False, AllGroup As Boolean = False
        Dim NodoPoi As System.Xml.XmlNodeList

        If cbGruppo.Text = "AutoSelect" Then AutoSelect = True
        If cbGruppo.Text = "AllGroups" Then AllGroup = True
        If cbGruppo.Text <> "Selezionare" Then

            Cursor.Current = Cursors.WaitCursor

            lvPois.Items.Clear()

            i = XmlPoiList.GetElementsByTagName("poi").Count
            NodoPoi = XmlPoiList.GetElementsByTagName("poi")

            For x = 0 To i - 1

                Group = NodoPoi.Item(x).ChildNodes(0).InnerText
                Mapn = NodoPoi.Item(x).ChildNodes(4).InnerText
                DescPoi = NodoPoi.Item(x).ChildNodes(1).InnerText
                ' The last 10 characters of the description are taken as the POI's date, so each
                ' description must be at least 10 characters long.
                DataPoi = DescPoi.Substring(DescPoi.Length - 10, 10)
                NamePoi = NodoPoi.Item(x).ChildNodes(3).InnerText
                ' Keeps the text after the last slash and strips the credential query, e.g.
                ' a/b/name.ext?u=%Username%&p=%Password% gives name.ext, the same name the
                ' download saves under.
                NamePoi = Replace(NamePoi.Substring(NamePoi.LastIndexOf("/") + 1), "?u=%Username%&p=%Password%", "")
                If Mapn = cbMappa.Text Then
                    ' Named group: exact group match. All groups: every POI of the map. Automatic:
                    ' only POIs whose local file exists and is older than their listed date.
                    If (Not AutoSelect And Group = cbGruppo.Text) Or (Not AutoSelect And AllGroup) Or (AutoSelect And CheckRecent(NamePoi, DataPoi)) Then
                        IstPoi = New ListViewItem(NodoPoi.Item(x).ChildNodes(1).InnerText)
                        ' The POI's position in the XML, padded to five digits (42 gives 00042),
                        ' is how the download loop finds the node again, so the XML must not be
                        ' reloaded between filling and downloading.
                        IstPoi.SubItems.Add(x.ToString.PadLeft(5, "0"c))
                        If AutoSelect Or AllGroup Then IstPoi.Checked = True
                        lvPois.Items.Add(IstPoi)
                    End If
                End If

            Next

        End If

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' True only when the date text parses, a file with this name exists in the download folder and
    ''' its last write time is earlier than that date; a missing file gives False, so automatic
    ''' selection never picks POIs not yet downloaded.
    ''' </summary>
    Function CheckRecent(ByVal nome, ByVal data) As Boolean
        Dim Path As String, PData As FileInfo
        CheckRecent = False
        If IsDate(data) Then
            Path = GetAppPath() + "\PoiScaricati\" + nome
            If IO.File.Exists(Path) Then
                PData = New FileInfo(Path)
                If PData.LastWriteTime < data Then
                    CheckRecent = True
                End If
            End If
        End If
    End Function

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim actURL As String, i As Integer, x As Integer
        Dim xp As XmlNodeList


        Cursor.Current = Cursors.WaitCursor
        Panel2.Visible = True
        Panel2.BringToFront()
        BreakDnld = False
        ' The bar's value is set before each item, so it runs from 0 to count minus one and never
        ' reaches its maximum during the run.
        pbDnld.Maximum = lvPois.Items.Count

        xp = XmlPoiList.GetElementsByTagName("poi")

        x = 0
        Do While x < lvPois.Items.Count
            pbDnld.Value = x
            ' Letting queued events run here is what allows the stop menu item to set the break
            ' flag while the loop is active.
            Application.DoEvents()
            If lvPois.Items(x).Checked Then
                i = CInt(lvPois.Items(x).SubItems(1).Text)
                actURL = xp(i).ChildNodes(3).InnerText
                onDlnd.Text = lvPois.Items(x).SubItems(0).Text

                ' Credential placeholders are removed from the URL; the user name and password are
                ' sent as request credentials instead.
                actURL = Replace(actURL, "%Username%:%Password%@", "")
                actURL = Replace(actURL, "?u=%Username%&p=%Password%", "")

                'DOWNLOAD POI NAV //////////////////////////////////////////////////////////
                Call DownloadFile(actURL)
                '/////////////////////////////////////////////////////////////////////////////

                If frmCfg.cbIcons.Text = "SI" Then
                    actURL = xp(i).ChildNodes(6).InnerText
                    'DOWNLOAD POI ICONS ///////////////////////////////////////////////////////
                    Call DownloadFile(actURL)
                    '///////////////////////////////////////////////////////////////////////////
                End If

                ' The item is unchecked after its attempt whether or not it succeeded, because the
                ' download routine reports its own errors and does not tell the caller.
                lvPois.Items(x).Checked = False

            End If
            Me.Update()
            If BreakDnld = False Then
                x += 1
            Else
                ' Jumping to the count ends the loop after the current item, leaving the remaining
                ' items checked.
                x = lvPois.Items.Count
            End If
        Loop
        Panel2.Visible = False
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub DownloadFile(ByVal URL As String)
        Dim fsRequest As HttpWebRequest = Nothing
        Dim fsResponse As HttpWebResponse = Nothing
        Dim fsStream As Stream = Nothing
        Dim fsFile As FileStream = Nothing
        Dim ByteRead As Integer = 0
        ' A VB array bound of 1024 gives a 1025-byte buffer; any chunk size works, since each
        ' write uses the count actually read.
        Dim ByteArray() As Byte = New Byte(1024) {}
        ' The file is named after the last path segment of the URL, in the download folder under
        ' the application path.
        Dim FullPath As String = GetAppPath() & "\PoiScaricati\" + Path.GetFileName(URL)

        Try
            fsRequest = WebRequest.Create(URL)
            fsRequest.Method = "GET"
            fsRequest.Credentials = New NetworkCredential(frmCfg.txtUser.Text, frmCfg.txtPasswd.Text)
            fsResponse = fsRequest.GetResponse()

            ' Any status other than OK writes nothing and shows no message.
            If fsResponse.StatusCode = HttpStatusCode.OK Then
                Try
                    If File.Exists(FullPath) Then
                        File.Delete(FullPath)
                    End If
                Catch
                    'Nessuna azione se il file è già stato eliminato
                End Try
                fsFile = New FileStream(FullPath, FileMode.Create)
                fsStream = fsResponse.GetResponseStream()
                ByteRead = fsStream.Read(ByteArray, 0, ByteArray.Length)
                While ByteRead > 0
                    ' Processing events between chunks keeps the form responsive during large
                    ' files.
                    Application.DoEvents()
                    fsFile.Write(ByteArray, 0, ByteRead)
                    ByteRead = fsStream.Read(ByteArray, 0, ByteArray.Length)
                End While
                fsStream.Close()
                fsFile.Close()
            End If
        Catch ex As Exception
            ' On any failure the open file and response are closed and the user is told which
            ' target path failed.
            If fsFile IsNot Nothing Then fsFile.Close()
            If fsResponse IsNot Nothing Then fsResponse.Close()
            MsgBox("Problemi nel Download del file: " + FullPath)
        End Try
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Cursor.Current = Cursors.WaitCursor
        Try
            ' Fetches the remote POI list, keeps a copy as Poi.xml beside the application, then
            ' rebuilds the map list from it.
            XmlPoiList.Load("http://www.poigps.com/poi.xml")
            XmlPoiList.Save(GetAppPath() & "\Poi.xml")
            FillDlMappa()
        Catch ex As Exception
            MsgBox("Problemi di Comunicazione!!")
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Choosing a map rebuilds the groups, and choosing a group rebuilds the POI list, so the three
    ''' lists always follow one another.
    ''' </summary>
    Private Sub cbMappa_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMappa.SelectedIndexChanged
        FillDlGruppo()
    End Sub

    Private Sub cbGruppo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbGruppo.SelectedIndexChanged
        FillDlPoiList()
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        cbMappa.Focus()
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        cbGruppo.Focus()
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        lvPois.Focus()
    End Sub

    ''' <summary>
    ''' Spins on the clock until the given milliseconds have passed, without processing events, so
    ''' the form does not repaint during the wait.
    ''' </summary>
    Private Sub Wait(ByVal PMillseconds As Integer)
        Dim Check As Date
        Dim CurrentTime As Date
        CurrentTime = Now
        Check = CurrentTime.AddMilliseconds(PMillseconds)
        Dim Completed As Boolean
        Completed = False
        While Completed = False
            CurrentTime = Now
            If CurrentTime > Check Then Completed = True
        End While
        'eventuali problemi di allocazione con l'eliminazioni delle variabili
        'per questo lo sconsiglio di usarla
        CurrentTime = Nothing
        Check = Nothing
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        BreakDnld = True
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        Dim i As Integer
        For i = 0 To lvPois.Items.Count - 1
            lvPois.Items(i).Checked = True
        Next
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        Dim i As Integer
        For i = 0 To lvPois.Items.Count - 1
            lvPois.Items(i).Checked = False
        Next
    End Sub

    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        ' Inverts each item's check, so checked POIs become unchecked and the others checked.
        Dim i As Integer
        For i = 0 To lvPois.Items.Count - 1
            If lvPois.Items(i).Checked = True Then
                lvPois.Items(i).Checked = False
            Else
                lvPois.Items(i).Checked = True
            End If
        Next
    End Sub

End Class
