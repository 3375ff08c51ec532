''' <summary>The jobs of PoiDir (001_PoiDir): one window, Form1, with its tabs.</summary>
Public Class PoiDirTests

    ''' <summary>
    ''' Makes a new Form1 on each call, so nothing carries over from an earlier test.
    ''' </summary>
    Private Shared Function Start() As PoiDir.Form1
        Dim f As New PoiDir.Form1
        f.Show()
        Return f
    End Function

    <Fact>
    Public Sub P1_StartShowsTheBouquetNamesAndHighlightsTheLastUsed()
        App.Reset("Tutti", "Autovelox", "Benzinai", "Ristoranti")
        ' The last used bouquet is 3.
        App.Config(last:=3)
        UI.Run(Sub()
                   Dim f As PoiDir.Form1 = Start()
                   ' The four buttons show bouquets 1 to 4; bouquet 0 gets no button.
                   Assert.Equal({"Autovelox", "Benzinai", "Ristoranti", "Bouquet 4"},
                                {f.Button1.Text, f.Button2.Text, f.Button3.Text, f.Button4.Text})
                   ' The last used bouquet, 3, is marked by a red PictureBox3 and an underlined
                   ' Button3.
                   Assert.Equal(Color.Red, f.PictureBox3.BackColor)
                   Assert.True(f.Button3.Font.Underline)
                   Assert.False(f.Button1.Font.Underline)
               End Sub)
    End Sub

    <Fact>
    Public Sub P9_ExitAsksAndOkCloses()
        App.Reset()
        ' Declared outside the lambda, so that IsDisposed can be checked after UI.Run has
        ' returned.
        Dim f As PoiDir.Form1 = Nothing
        Dim asked = UI.Run(Sub()
                               f = Start()
                               f.MenuItem1.PerformClick()
                           End Sub, DialogResult.OK)
        Assert.Equal({"Exit from PoiDir ?"}, asked)
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub P5_EliminaDeletesAndCestinaMovesToTrash()
        App.Reset()
        ' A and B each have an .ov2 and a .bmp; C has only an .ov2.
        App.Touch(App.Scaricati, "A.ov2", "A.bmp", "B.ov2", "B.bmp", "C.ov2")
        Dim asked = UI.Run(Sub()
                               Dim f As PoiDir.Form1 = Start()
                               f.TabControl1.SelectedIndex = 1
                               ' Item 0 is A; MenuItem2 deletes it after the Yes reply, and then
                               ' item 0 is B, which MenuItem3 moves to the trash.
                               f.ListView1.Items(0).Selected = True
                               f.MenuItem2.PerformClick()
                               f.ListView1.Items(0).Selected = True
                               f.MenuItem3.PerformClick()
                               ' The list shows each name once, without its extension.
                               Assert.Equal({"C"}, App.Texts(f.ListView1.Items))
                           End Sub, DialogResult.Yes)
        Assert.Equal({"Vuoi Eliminare A Definitivamente ?", "Vuoi Muovere B nel Cestino ?"}, asked)
        Assert.Equal({"C.ov2"}, App.Files(App.Scaricati))
        ' Both of B's files moved to the trash, not only the .ov2.
        Assert.Equal({"B.bmp", "B.ov2"}, App.Files(App.Trash))
    End Sub

    <Fact>
    Public Sub P7_ConfigIsSavedOnLeavingAndLoadedOnEntering()
        App.Reset()
        UI.Run(Sub()
                   Dim f As PoiDir.Form1 = Start()
                   ' Tab 3 holds the settings; the changes are saved when tab 0 is selected.
                   f.TabControl1.SelectedIndex = 3
                   f.txtUser.Text = "mario"
                   f.txtMaxPoi.Text = "25"
                   f.TabControl1.SelectedIndex = 0
               End Sub)
        ' Skip(1) passes over the map folder line; the next five lines are user, password, icons,
        ' sync and max POI.
        Assert.Equal({"mario", "secret", "NO", "Automatica", "25"}, File.ReadAllLines(Path.Combine(App.Folder, "PoiDirCfg.txt")).Skip(1).Take(5))
        ' Closing every form makes the next Form1 load the settings from the file, not from
        ' memory.
        App.CloseForms()
        UI.Run(Sub()
                   Dim f As PoiDir.Form1 = Start()
                   f.TabControl1.SelectedIndex = 3
                   Assert.Equal("mario", f.txtUser.Text)
                   Assert.Equal("25", f.txtMaxPoi.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub P8_CestinoMovesAndDeletesTheCheckedItems()
        App.Reset()
        App.Touch(App.Trash, "A.ov2", "A.bmp", "B.ov2", "C.ov2")
        UI.Run(Sub()
                   Dim f As PoiDir.Form1 = Start()
                   f.TabControl1.SelectedIndex = 4
                   ' Subitem 1 shows the file's write time in the default date format.
                   Assert.Equal(File.GetLastWriteTime(Path.Combine(App.Trash, "A.ov2")).ToString(), f.lvTrash.Items(0).SubItems(1).Text)
                   f.lvTrash.Items(0).Checked = True
                   ' btTrMove moves both of A's files back to PoiScaricati.
                   f.btTrMove.PerformClick()
                   Assert.Equal({"A.bmp", "A.ov2"}, App.Files(App.Scaricati))
                   Assert.Equal({"B", "C"}, App.Texts(f.lvTrash.Items))
                   ' With A gone, item 1 is C, which btTrElimina deletes for good.
                   f.lvTrash.Items(1).Checked = True
                   f.btTrElimina.PerformClick()
                   Assert.Equal({"B"}, App.Texts(f.lvTrash.Items))
               End Sub)
        Assert.Equal({"B.ov2"}, App.Files(App.Trash))
    End Sub

    <Fact>
    Public Sub P2_StartAsksToCloseARunningTomTomAndYesKillsIt()
        App.Reset()
        ' Starting Form1 while this program runs raises the question below, and the Yes reply ends
        ' the program.
        Dim tomTom As Process = Process.Start(Path.Combine(App.Folder, "TomTom"))
        Try
            Dim asked = UI.Run(Sub() Start(), DialogResult.Yes)
            Assert.Equal({"Tomtom e' Attivo !, Vuoi Chiuderlo ?"}, asked)
            Assert.True(tomTom.WaitForExit(5000))
        Finally
            ' Ends the program if the Yes reply did not, so that no process is left behind.
            If Not tomTom.HasExited Then tomTom.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub P3_ButtonCopiesItsBouquetWithBouquet0AndStartsTomTom()
        App.Reset("Tutti|Base", "Uno|Primo", "Due|Secondo")
        ' Sets the program that the button starts.
        App.Config(tomTom:=Path.Combine(App.Folder, "TomTom"))
        App.Touch(App.Scaricati, "Base.ov2", "Base.bmp", "Primo.ov2", "Secondo.ov2", "Secondo.bmp")
        App.Touch(App.Map, "Primo.ov2")
        Dim f As PoiDir.Form1 = Nothing
        Dim asked = UI.Run(Sub()
                               f = Start()
                               ' Button2 is bouquet 2, so Map gets bouquet 0's and bouquet 2's
                               ' files.
                               f.Button2.PerformClick()
                           End Sub)
        ' The ids are read and the processes ended before any assertion, so a failure cannot leave
        ' them running.
        Dim started = App.Running("TomTom.exe")
        For Each id As Integer In started
            Process.GetProcessById(id).Kill()
        Next
        Assert.Empty(asked)
        Assert.Equal({"Base.bmp", "Base.ov2", "Secondo.bmp", "Secondo.ov2"}, App.Files(App.Map))
        ' The last line of the settings now records bouquet 2 as the last used.
        Assert.Equal("2", File.ReadAllLines(Path.Combine(App.Folder, "PoiDirCfg.txt")).Last())
        Assert.Single(started)
        ' Form1 is disposed once the program has been started.
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub P3_MissingMapFolderShowsTheMessageAndTheConfigTab()
        App.Reset()
        ' Points the map folder at a path that does not exist.
        App.Config(map:=Path.Combine(App.Folder, "NoMap"))
        Dim asked = UI.Run(Sub()
                               Dim f As PoiDir.Form1 = Start()
                               f.Button1.PerformClick()
                               ' After the message, the settings tab (index 3) is shown.
                               Assert.Equal(3, f.TabControl1.SelectedIndex)
                           End Sub)
        Assert.Equal({"Cartella Mappa non Trovata, Controllare Config !"}, asked)
    End Sub

    <Fact>
    Public Sub P6_ScaricaListaPoiSavesPoiXmlAndFillsMappaAndGruppo()
        App.Reset()
        Using New Server()
            UI.Run(Sub()
                       Dim f As PoiDir.Form1 = Start()
                       f.TabControl1.SelectedIndex = 2
                       ' dlGetList fetches the list through the proxy and saves it as Poi.xml.
                       f.dlGetList.PerformClick()
                       Assert.Equal({"Italia", "Europa"}, App.Texts(f.cbMappa.Items))
                       ' Selezionare, Aggiorna POI, Nuovi POI and Tutti i POI are listed around
                       ' the list's two groups.
                       Assert.Equal({"Selezionare", "Aggiorna POI", "Nuovi POI", "Sicurezza", "Carburante", "Tutti i POI"}, App.Texts(f.cbGruppo.Items))
                   End Sub)
        End Using
        Dim saved As New Xml.XmlDocument
        saved.Load(Path.Combine(App.Folder, "Poi.xml"))
        ' The saved copy holds all six poi entries that were served.
        Assert.Equal(6, saved.GetElementsByTagName("poi").Count)
    End Sub

    <Fact>
    Public Sub P6_GruppoRulesFillTheList()
        App.Reset()
        ' Puts the example list in place as Poi.xml, so no server is needed.
        Server.CopyList()
        App.Touch(App.Scaricati, "Autovelox.ov2", #1/1/2026#)
        App.Touch(App.Scaricati, "Tutor.ov2", #12/10/2026#)
        UI.Run(Sub()
                   Dim f As PoiDir.Form1 = Start()
                   f.TabControl1.SelectedIndex = 2
                   ' Selects a group and returns each row's text, with " +" on the checked rows.
                   Dim shown = Function(group As String)
                                   f.cbGruppo.SelectedItem = group
                                   Return f.lvPois.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & If(i.Checked, " +", "")).ToArray()
                               End Function
                   Assert.Equal({"Autovelox fissi 2026-11-20", "Tutor 2026-10-05"}, shown("Sicurezza"))
                   ' Aggiorna POI checks only the entries whose local file is older than the
                   ' list's, here Autovelox.
                   Assert.Equal({"Autovelox fissi 2026-11-20 +"}, shown("Aggiorna POI"))
                   ' Nuovi POI lists the entries that have no local file.
                   Assert.Equal({"Benzinai 2026-09-15", "Metano e GPL 2026-12-01"}, shown("Nuovi POI"))
                   ' Tutti i POI lists and checks four of the list's six entries.
                   Assert.Equal({"Autovelox fissi 2026-11-20 +", "Tutor 2026-10-05 +", "Benzinai 2026-09-15 +", "Metano e GPL 2026-12-01 +"}, shown("Tutti i POI"))
               End Sub)
    End Sub

    <Fact>
    Public Sub P6_AvviaDownloadFetchesTheCheckedPoiWithTheConfiguredPassword()
        App.Reset()
        ' With icons set to SI, each .ov2 comes with its .bmp.
        App.Config(icons:="SI")
        Server.CopyList()
        Using New Server()
            Dim asked = UI.Run(Sub()
                                   Dim f As PoiDir.Form1 = Start()
                                   f.TabControl1.SelectedIndex = 2
                                   f.cbGruppo.SelectedItem = "Sicurezza"
                                   f.MenuItem4.PerformClick()
                                   ' The configured user and password match those given to the
                                   ' server, so both checked entries and their icons download.
                                   f.dlGo.PerformClick()
                                   Assert.Equal({"Autovelox.bmp", "Autovelox.ov2", "Tutor.bmp", "Tutor.ov2"}, App.Files(App.Scaricati))
                                   ' A wrong password makes the server answer 401, so Benzinai.ov2
                                   ' fails with a single message and nothing new is written.
                                   f.txtPasswd.Text = "wrong"
                                   f.cbIcons.Text = "NO"
                                   f.cbGruppo.SelectedItem = "Carburante"
                                   f.lvPois.Items(0).Checked = True
                                   f.dlGo.PerformClick()
                               End Sub)
            Assert.Equal({"Problemi nel Download del file: " & App.Folder & "\PoiScaricati\Benzinai.ov2"}, asked)
            ' The four files from the first download are still the only ones.
            Assert.Equal(4, App.Files(App.Scaricati).Length)
        End Using
    End Sub

    <Fact>
    Public Sub P5_PuliziaMovesTheFilesThatPoiXmlDoesNotListToTrash()
        App.Reset()
        Server.CopyList()
        ' Vecchio is not in the list, so cleaning moves both of its files.
        App.Touch(App.Scaricati, "Autovelox.ov2", "Autovelox.bmp", "Vecchio.ov2", "Vecchio.bmp", "Tutor.ov2")
        Dim asked = UI.Run(Sub()
                               Dim f As PoiDir.Form1 = Start()
                               f.TabControl1.SelectedIndex = 1
                               ' MenuItem7 asks first; the Yes reply runs the cleaning.
                               f.MenuItem7.PerformClick()
                               Assert.Equal({"Autovelox", "Tutor"}, App.Texts(f.ListView1.Items))
                           End Sub, DialogResult.Yes)
        Assert.Equal({"Pulizia PoiScaricati, Esegui ?"}, asked)
        Assert.Equal({"Autovelox.bmp", "Autovelox.ov2", "Tutor.ov2"}, App.Files(App.Scaricati))
        Assert.Equal({"Vecchio.bmp", "Vecchio.ov2"}, App.Files(App.Trash))
    End Sub

    <Fact>
    Public Sub P1_ABouquetShowsItsFirstFilesIconOrTheDefaultOne()
        App.Reset("Tutti", "Uno|Primo", "Due|Secondo")
        App.Touch(App.Scaricati, "Primo.ov2")
        ' Primo gets a real 16×16 bitmap; Secondo has no .bmp, and bouquet 3 has no files.
        Using icon As New Bitmap(16, 16)
            icon.Save(Path.Combine(App.Scaricati, "Primo.bmp"), Imaging.ImageFormat.Bmp)
        End Using
        App.Touch(App.Scaricati, "Secondo.ov2")
        UI.Run(Sub()
                   Dim f As PoiDir.Form1 = Start()
                   Assert.Equal(16, f.PictureBox1.Image.Width)
                   ' Without its own .bmp, bouquet 2 shows default.bmp from the output folder.
                   Assert.Equal(New Bitmap(Path.Combine(App.Folder, "default.bmp")).Width, f.PictureBox2.Image.Width)
                   ' A bouquet with no files shows no image.
                   Assert.Null(f.PictureBox3.Image)
               End Sub)
    End Sub

    <Fact>
    Public Sub P4_BouquetTabKeepsEditsCountsAndRefusesAPoiPastTheLimit()
        App.Reset("Tutti|Base", "Uno|Benzinai", "Due|Benzinai Agip")
        ' The limit is three files, counting bouquet 0's Base.
        App.Config(maxPoi:=3)
        App.Touch(App.Scaricati, "Base.ov2", "Benzinai.ov2", "Benzinai Agip.ov2", "Campeggi.ov2", "Radar.ov2")
        Dim asked = UI.Run(Sub()
                               Dim f As PoiDir.Form1 = Start()
                               ' Finds a row by its name without extension.
                               Dim item = Function(name As String) f.ListView1.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = name)
                               f.TabControl1.SelectedIndex = 1
                               ' ComboBox1 selects bouquet 1; the counter shows the bouquet's
                               ' checked files over the limit.
                               f.ComboBox1.SelectedIndex = 1
                               Assert.Equal("1 / 2", f.nrf.Text)
                               Assert.True(item("Benzinai").Checked)
                               ' Subitem 1 reads 2 for Benzinai Agip, which bouquet 2 holds, and 1
                               ' for Benzinai, which bouquet 1 holds.
                               Assert.Equal("2", item("Benzinai Agip").SubItems(1).Text)
                               item("Campeggi").Checked = True
                               Assert.Equal("2 / 3", f.nrf.Text)
                               ' Base, Benzinai and Campeggi already make three, so checking Radar
                               ' is refused with the limit message and the counter stays at 2 / 3.
                               item("Radar").Checked = True
                               Assert.False(item("Radar").Checked)
                               Assert.Equal("2 / 3", f.nrf.Text)
                               f.txtBouquet.Text = "Carburante"
                               ' Switching to bouquet 2 keeps the edits to bouquet 1, its new name
                               ' included.
                               f.ComboBox1.SelectedIndex = 2
                               Assert.Equal({"Benzinai Agip"}, f.ListView1.CheckedItems.Cast(Of ListViewItem).Select(Function(i) i.Text))
                               Assert.Equal("1", item("Benzinai").SubItems(1).Text)
                               f.TabControl1.SelectedIndex = 0
                               ' Going back to tab 0 shows the new name on Button1.
                               Assert.Equal("Carburante", f.Button1.Text)
                           End Sub)
        Assert.Equal({"Massimo 3 Pois !!"}, asked)
        Dim saved As New Xml.XmlDocument
        saved.Load(Path.Combine(App.Folder, "PoiDirList.xml"))
        ' Child 2 of a Bouquet is its Lista; bouquet 1 is saved with Campeggi added and without
        ' Radar.
        Assert.Equal({"Benzinai", "Campeggi"}, saved.GetElementsByTagName("Bouquet")(1).ChildNodes(2).ChildNodes.Cast(Of Xml.XmlNode).Select(Function(n) n.InnerText))
        Assert.Equal("Benzinai Agip", saved.GetElementsByTagName("Bouquet")(2).ChildNodes(2).InnerText)
    End Sub
End Class
