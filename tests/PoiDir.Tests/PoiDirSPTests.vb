''' <summary>The jobs of PoiDirSP (002_PoiDirSP): frmMain and the forms of its menu.</summary>
Public Class PoiDirSPTests

    ''' <summary>
    ''' Uses the My.Forms default instance, so that the forms opened from the menu and the reset in
    ''' App.CloseForms all refer to the same objects; it must run on the UI thread, inside UI.Run.
    ''' </summary>
    Private Shared Function Start() As PoiDirSP.frmMain
        Dim main As PoiDirSP.frmMain = PoiDirSP.My.Forms.frmMain
        main.Show()
        Return main
    End Function

    <Fact>
    Public Sub S1_StartListsTheShownBouquetsInOrder()
        ' Reset fills nine bouquets: 0 is Tutti, 1 is Autovelox, 2 is Benzinai, and 3 to 8 get the
        ' names Bouquet 3 to Bouquet 8, all with no files.
        App.Reset("Tutti", "Autovelox", "Benzinai")
        UI.Run(Sub()
                   Dim main As PoiDirSP.frmMain = Start()
                   ' Bouquet 0 is left out, so the list holds eight items: bouquets 1 to 8 in
                   ' their Numero order.
                   Assert.Equal({"Autovelox", "Benzinai", "Bouquet 3", "Bouquet 4", "Bouquet 5", "Bouquet 6", "Bouquet 7", "Bouquet 8"},
                                App.Texts(main.lv1.Items))
                   ' Item 0 holds bouquet 1, and Config writes 1 as its last line by default.
                   Assert.Equal(Color.Tomato, main.lv1.Items(0).BackColor)
               End Sub)
    End Sub

    <Fact>
    Public Sub S7_ExitAsksAndOkCloses()
        App.Reset()
        ' Declared outside the lambda, so that IsDisposed can be checked after UI.Run has
        ' returned.
        Dim main As PoiDirSP.frmMain = Nothing
        ' The OK reply answers the one confirmation box; UI.Run returns the box's text.
        Dim asked = UI.Run(Sub()
                               main = Start()
                               main.MenuItem1.PerformClick()
                           End Sub, DialogResult.OK)
        Assert.Equal({"Exit from PoiDirSP ?"}, asked)
        Assert.True(main.IsDisposed)
    End Sub

    <Fact>
    Public Sub S2_ActivatingABouquetCopiesItWithBouquet0AndSyncsTheMapBack()
        ' Bouquet 0 holds Base, bouquet 1 (Uno) holds Primo and bouquet 2 (Due) holds Secondo.
        App.Reset("Tutti|Base", "Uno|Primo", "Due|Secondo")
        ' Each file written by Touch holds its own path, so a file's text later shows which folder
        ' a copy came from.
        App.Touch(App.Scaricati, "Base.ov2", "Base.bmp", "Primo.ov2", "Secondo.ov2", "Secondo.bmp")
        ' Newer.ov2 is newer in Map than in PoiScaricati, and Older.ov2 is the other way round;
        ' together they test the direction of the sync.
        App.Touch(App.Scaricati, "Newer.ov2", Now.AddDays(-2))
        App.Touch(App.Map, "Newer.ov2", Now.AddDays(-1))
        App.Touch(App.Scaricati, "Older.ov2", Now.AddDays(-1))
        App.Touch(App.Map, "Older.ov2", Now.AddDays(-2))
        ' A file left in Map from an earlier bouquet, which activating another bouquet must
        ' remove.
        App.Touch(App.Map, "Primo.ov2")
        Dim asked = UI.Run(Sub()
                               Dim main As PoiDirSP.frmMain = Start()
                               ' Item 1 is bouquet 2; raising OnItemActivate on the focused item
                               ' stands for a tap.
                               main.lv1.FocusedItem = main.lv1.Items(1)
                               UI.Raise(main.lv1, "OnItemActivate", EventArgs.Empty)
                           End Sub)
        Assert.Empty(asked)
        ' Map ends with bouquet 0's files plus bouquet 2's files, .bmp files included; Primo,
        ' Newer and Older are gone.
        Assert.Equal({"Base.bmp", "Base.ov2", "Secondo.bmp", "Secondo.ov2"}, App.Files(App.Map))
        ' Newer.ov2 in PoiScaricati now holds the Map path, because the newer Map copy was written
        ' back over it.
        Assert.Equal(Path.Combine(App.Map, "Newer.ov2"), File.ReadAllText(Path.Combine(App.Scaricati, "Newer.ov2")))
        ' Older.ov2 keeps its own text, because its Map copy was the older one.
        Assert.Equal(Path.Combine(App.Scaricati, "Older.ov2"), File.ReadAllText(Path.Combine(App.Scaricati, "Older.ov2")))
        UI.Run(Sub()
                   Dim main As PoiDirSP.frmMain = PoiDirSP.My.Forms.frmMain
                   ' Gives the third bouquet the number 0 in the loaded list, so two bouquets are
                   ' numbered 0; SetButtons then rebuilds the list from it.
                   PoiDirSP.Module1.XmlList.GetElementsByTagName("Numero")(2).InnerText = "0"
                   main.SetButtons()
                   main.lv1.FocusedItem = main.lv1.Items(1)
                   UI.Raise(main.lv1, "OnItemActivate", EventArgs.Empty)
               End Sub)
        ' After the renumbering, activating item 1 leaves only bouquet 0's files in Map, and the
        ' Secondo files are removed.
        Assert.Equal({"Base.bmp", "Base.ov2"}, App.Files(App.Map))
    End Sub

    <Fact>
    Public Sub S4_ConfigMainSavesAndTheMapFolderIsUsedAtOnce()
        App.Reset()
        Dim other As String = Path.Combine(App.Folder, "OtherMap")
        ' The new map folder must exist before it is saved.
        Directory.CreateDirectory(other)
        UI.Run(Sub()
                   Dim main As PoiDirSP.frmMain = Start()
                   main.MenuItem4.PerformClick()
                   Dim cfg As PoiDirSP.frmCfg = PoiDirSP.My.Forms.frmCfg
                   cfg.txtTarget.Text = other
                   cfg.txtUser.Text = "mario"
                   ' Saving takes effect at once: mTargetDir changes in memory and the form hides.
                   cfg.MenuItem1.PerformClick()
                   Assert.Equal(other, PoiDirSP.Module1.mTargetDir)
                   Assert.False(cfg.Visible)
               End Sub)
        ' The first two lines of the file are the map folder and the user, in the order that
        ' Config writes them.
        Assert.Equal({other, "mario"}, File.ReadAllLines(Path.Combine(App.Folder, "PoiDirCfg.txt")).Take(2))
        ' The default forms are made anew here, so the frmCfg opened next must read the user back
        ' from the saved file.
        App.CloseForms()
        UI.Run(Sub()
                   Start().MenuItem4.PerformClick()
                   Assert.Equal("mario", PoiDirSP.My.Forms.frmCfg.txtUser.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub S6_AttivaStartsTheFocusedProgramAndKillEndsEveryOneOfThatName()
        App.Reset()
        Dim bin As String = Path.Combine(App.Folder, "TaskmanBin")
        Directory.CreateDirectory(bin)
        ' A copy of the program under a unique name, so that the name-based lookup and kill below
        ' touch only these processes.
        File.Copy(Path.Combine(App.Folder, "TomTom"), Path.Combine(bin, "PoiTaskTest"), True)
        ' PATH is separated with ':', so Taskman can start the copy by its name.
        Environment.SetEnvironmentVariable("PATH", bin & ":" & Environment.GetEnvironmentVariable("PATH"))
        Dim first As Process = Process.Start(Path.Combine(bin, "PoiTaskTest"))
        Try
            UI.Run(Sub()
                       Start().MenuItem6.PerformClick()
                       Dim task As PoiDirSP.Taskman = PoiDirSP.My.Forms.Taskman
                       ' CEProcessList adds .exe to the name, so the copy is listed as
                       ' PoiTaskTest.exe.
                       task.lvTskm.FocusedItem = task.lvTskm.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "PoiTaskTest.exe")
                       task.MenuItem3.PerformClick()
                       ' MenuItem3 started a second instance of the focused program next to the
                       ' one started above.
                       Assert.Equal(2, App.Running("PoiTaskTest.exe").Count)
                       ' MenuItem4 ends both instances with that name; MenuItem1 then closes
                       ' Taskman.
                       task.MenuItem4.PerformClick()
                       task.MenuItem1.PerformClick()
                       Assert.False(task.Visible)
                   End Sub)
            Assert.True(first.WaitForExit(5000))
            Assert.Empty(App.Running("PoiTaskTest.exe"))
        Finally
            ' Ends any instance still running, so that a failed assertion leaves no process
            ' behind.
            For Each id As Integer In App.Running("PoiTaskTest.exe")
                Process.GetProcessById(id).Kill()
            Next
        End Try
    End Sub

    <Fact>
    Public Sub S5_DownloadFetchesTheListThenAutoSelectAndAllGroups()
        App.Reset()
        ' The local Autovelox.ov2 is older than its entry in the served list and Tutor.ov2 is
        ' newer, so AutoSelect checks only Autovelox.
        App.Touch(App.Scaricati, "Autovelox.ov2", #1/1/2026#)
        App.Touch(App.Scaricati, "Tutor.ov2", #12/10/2026#)
        ' Starts the server on a free port and sets it as the default proxy; leaving the Using
        ' block ends its process.
        Using New Server()
            Dim asked = UI.Run(Sub()
                                   Start().MenuItem5.PerformClick()
                                   Dim dn As PoiDirSP.frmDnload = PoiDirSP.My.Forms.frmDnload
                                   ' MenuItem3 fetches the list through the proxy and fills the
                                   ' map choices.
                                   dn.MenuItem3.PerformClick()
                                   Assert.Equal({"Italia", "Europa"}, dn.cbMappa.Items.Cast(Of String))
                                   dn.cbGruppo.SelectedItem = "AutoSelect"
                                   Assert.Equal({"Autovelox fissi 2026-11-20"}, dn.lvPois.Items.Cast(Of ListViewItem).Where(Function(i) i.Checked).Select(Function(i) i.Text))
                                   ' MenuItem4 downloads the checked entry, so Autovelox.ov2 gets
                                   ' a fresh write time.
                                   dn.MenuItem4.PerformClick()
                                   Assert.True(File.GetLastWriteTime(Path.Combine(App.Scaricati, "Autovelox.ov2")) > Now.AddMinutes(-1))
                                   ' With icons set to SI, the .bmp files are fetched with the
                                   ' .ov2 files.
                                   PoiDirSP.My.Forms.frmCfg.cbIcons.Text = "SI"
                                   dn.cbMappa.SelectedItem = "Europa"
                                   dn.cbGruppo.SelectedItem = "AllGroups"
                                   Assert.Equal(2, dn.lvPois.Items.Cast(Of ListViewItem).Where(Function(i) i.Checked).Count())
                                   dn.MenuItem4.PerformClick()
                                   dn.MenuItem1.PerformClick()
                                   Assert.False(dn.Visible)
                               End Sub)
            Assert.Empty(asked)
        End Using
        Assert.True(File.Exists(Path.Combine(App.Folder, "Poi.xml")))
        ' Europa's two entries arrive with their icons; Tutor.ov2 is never fetched and keeps its
        ' place.
        Assert.Equal({"Autovelox.ov2", "Campeggi.bmp", "Campeggi.ov2", "Radar.bmp", "Radar.ov2", "Tutor.ov2"}, App.Files(App.Scaricati))
    End Sub

    <Fact>
    Public Sub S3_BouquetKeysSwitchAndSaveTheLimitHoldsAndMainGoesBack()
        App.Reset("Tutti|Base", "Uno|Primo")
        ' The limit is two files, and bouquet 0's Base counts toward it.
        App.Config(maxPoi:=2)
        App.Touch(App.Scaricati, "Base.ov2", "Primo.ov2", "Secondo.ov2")
        ' A bouquet's InnerText joins Numero, Nome and every Ov2 name with nothing between them,
        ' e.g. 1, Primi and Primo give 1PrimiPrimo.
        Dim saved = Function(n As Integer)
                        Dim list As New Xml.XmlDocument
                        list.Load(Path.Combine(App.Folder, "PoiDirList.xml"))
                        Return list.GetElementsByTagName("Bouquet")(n).InnerText
                    End Function
        Dim asked = UI.Run(Sub()
                               Dim main As PoiDirSP.frmMain = Start()
                               main.MenuItem3.PerformClick()
                               Dim bq As PoiDirSP.fmrBq = PoiDirSP.My.Forms.fmrBq
                               ' The item is taken before the keys switch bouquets.
                               Dim secondo As ListViewItem = bq.lvBq1.Items(2)
                               bq.MenuItem4.PerformClick()
                               ' Key 1 shows bouquet 1, where only Primo is checked.
                               UI.Raise(bq, "OnKeyDown", New KeyEventArgs(Keys.D1))
                               Assert.Equal({"Primo"}, bq.lvBq1.CheckedItems.Cast(Of ListViewItem).Select(Function(i) i.Text))
                               secondo.Checked = True
                               bq.lvBq1.FocusedItem = secondo
                               UI.Raise(bq.lvBq1, "OnItemActivate", EventArgs.Empty)
                               ' Checking Secondo would make Base plus Primo plus Secondo, three
                               ' files against a limit of two, so the check does not hold; the
                               ' counter shows 1 checked of 2.
                               Assert.False(secondo.Checked)
                               Assert.Equal("1 / 2", bq.nrf.Text)
                               bq.MenuItem3.PerformClick()
                               bq.txtBouquet.Text = "Primi"
                               UI.Raise(bq, "OnKeyDown", New KeyEventArgs(Keys.D2))
                               ' The name typed for bouquet 1 stays in the box after key 2.
                               Assert.Equal("Primi", bq.txtBouquet.Text)
                               bq.MenuItem4.PerformClick()
                               UI.Raise(bq, "OnKeyDown", New KeyEventArgs(Keys.D0))
                               ' The saved file now holds bouquet 1 under its new name.
                               Assert.Equal("1PrimiPrimo", saved(1))
                               bq.lvBq1.Items(1).Checked = True
                               bq.MenuItem1.PerformClick()
                               ' MenuItem1 saves bouquet 0 with Primo added, two files, which
                               ' stays within the limit.
                               Assert.Equal("0TuttiBasePrimo", saved(0))
                               Assert.Equal("Primi", main.lv1.Items(0).Text)
                               Assert.Equal({main}, Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible))
                           End Sub)
        ' The refused Secondo check is the run's only message box.
        Assert.Equal({"Massimo 2 Pois !!"}, asked)
    End Sub
End Class
