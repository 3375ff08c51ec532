Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPasswd As System.Windows.Forms.TextBox
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents txtTarget As System.Windows.Forms.TextBox
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents c1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents nrf As System.Windows.Forms.Label
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtBouquet As System.Windows.Forms.TextBox
    Friend WithEvents dlGo As System.Windows.Forms.Button
    Friend WithEvents dlGetList As System.Windows.Forms.Button
    Friend WithEvents lvPois As System.Windows.Forms.ListView
    Friend WithEvents cbGruppo As System.Windows.Forms.ComboBox
    Friend WithEvents cbMappa As System.Windows.Forms.ComboBox
    Friend WithEvents cp1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbIcons As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents nCategoria As System.Windows.Forms.Label
    Friend WithEvents DtPoiS As System.Windows.Forms.Label
    Friend WithEvents DtMappa As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbSync As System.Windows.Forms.ComboBox
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents lvTrash As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btTrMove As System.Windows.Forms.Button
    Friend WithEvents btTrElimina As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtTTN As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtMaxPoi As System.Windows.Forms.TextBox
    Friend WithEvents cp2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Splash As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents onDlnd As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btBrkDnld As System.Windows.Forms.Button
    Friend WithEvents pbDnld As System.Windows.Forms.ProgressBar
    Friend WithEvents ContextMenu2 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenu3 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Splash = New System.Windows.Forms.PictureBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.DtPoiS = New System.Windows.Forms.Label
        Me.DtMappa = New System.Windows.Forms.Label
        Me.nCategoria = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.PictureBox7 = New System.Windows.Forms.PictureBox
        Me.PictureBox8 = New System.Windows.Forms.PictureBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.txtBouquet = New System.Windows.Forms.TextBox
        Me.nrf = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.c1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.pbDnld = New System.Windows.Forms.ProgressBar
        Me.btBrkDnld = New System.Windows.Forms.Button
        Me.onDlnd = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.lvPois = New System.Windows.Forms.ListView
        Me.cp1 = New System.Windows.Forms.ColumnHeader
        Me.cp2 = New System.Windows.Forms.ColumnHeader
        Me.ContextMenu2 = New System.Windows.Forms.ContextMenu
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.cbGruppo = New System.Windows.Forms.ComboBox
        Me.cbMappa = New System.Windows.Forms.ComboBox
        Me.dlGo = New System.Windows.Forms.Button
        Me.dlGetList = New System.Windows.Forms.Button
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.txtTTN = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtMaxPoi = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.cbSync = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cbIcons = New System.Windows.Forms.ComboBox
        Me.txtPasswd = New System.Windows.Forms.TextBox
        Me.txtUser = New System.Windows.Forms.TextBox
        Me.txtTarget = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.btTrMove = New System.Windows.Forms.Button
        Me.btTrElimina = New System.Windows.Forms.Button
        Me.lvTrash = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.ContextMenu3 = New System.Windows.Forms.ContextMenu
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "Exit"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(240, 265)
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Splash)
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Controls.Add(Me.Button1)
        Me.TabPage1.Controls.Add(Me.Button2)
        Me.TabPage1.Controls.Add(Me.Button3)
        Me.TabPage1.Controls.Add(Me.Button4)
        Me.TabPage1.Controls.Add(Me.Button5)
        Me.TabPage1.Controls.Add(Me.Button6)
        Me.TabPage1.Controls.Add(Me.Button7)
        Me.TabPage1.Controls.Add(Me.Button8)
        Me.TabPage1.Controls.Add(Me.PictureBox1)
        Me.TabPage1.Controls.Add(Me.PictureBox2)
        Me.TabPage1.Controls.Add(Me.PictureBox3)
        Me.TabPage1.Controls.Add(Me.PictureBox4)
        Me.TabPage1.Controls.Add(Me.PictureBox5)
        Me.TabPage1.Controls.Add(Me.PictureBox6)
        Me.TabPage1.Controls.Add(Me.PictureBox7)
        Me.TabPage1.Controls.Add(Me.PictureBox8)
        Me.TabPage1.Location = New System.Drawing.Point(0, 0)
        Me.TabPage1.Size = New System.Drawing.Size(240, 242)
        Me.TabPage1.Text = "Main"
        '
        'Splash
        '
        Me.Splash.Location = New System.Drawing.Point(0, -25)
        Me.Splash.Size = New System.Drawing.Size(240, 29)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.DtPoiS)
        Me.Panel1.Controls.Add(Me.DtMappa)
        Me.Panel1.Controls.Add(Me.nCategoria)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Location = New System.Drawing.Point(7, 7)
        Me.Panel1.Size = New System.Drawing.Size(226, 109)
        Me.Panel1.Visible = False
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(6, 81)
        Me.Label7.Size = New System.Drawing.Size(51, 20)
        Me.Label7.Text = "PoiScar:"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(5, 56)
        Me.Label6.Size = New System.Drawing.Size(46, 20)
        Me.Label6.Text = "Mappa:"
        '
        'DtPoiS
        '
        Me.DtPoiS.Location = New System.Drawing.Point(57, 81)
        Me.DtPoiS.Size = New System.Drawing.Size(157, 20)
        Me.DtPoiS.Text = "DtPoiS"
        '
        'DtMappa
        '
        Me.DtMappa.Location = New System.Drawing.Point(57, 56)
        Me.DtMappa.Size = New System.Drawing.Size(158, 20)
        Me.DtMappa.Text = "DtMappa"
        '
        'nCategoria
        '
        Me.nCategoria.Location = New System.Drawing.Point(12, 28)
        Me.nCategoria.Size = New System.Drawing.Size(193, 20)
        Me.nCategoria.Text = "nCategoria"
        Me.nCategoria.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Size = New System.Drawing.Size(226, 22)
        Me.Label5.Text = "Sincronizza Mappa <-> PoiScaricati"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Tomato
        Me.Button1.Location = New System.Drawing.Point(28, 1)
        Me.Button1.Size = New System.Drawing.Size(209, 24)
        Me.Button1.Text = "Button1"
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Yellow
        Me.Button2.Location = New System.Drawing.Point(28, 31)
        Me.Button2.Size = New System.Drawing.Size(209, 24)
        Me.Button2.Text = "Button2"
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.Chartreuse
        Me.Button3.Location = New System.Drawing.Point(28, 61)
        Me.Button3.Size = New System.Drawing.Size(209, 24)
        Me.Button3.Text = "Button3"
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.Violet
        Me.Button4.Location = New System.Drawing.Point(28, 91)
        Me.Button4.Size = New System.Drawing.Size(209, 24)
        Me.Button4.Text = "Button4"
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.Button5.Location = New System.Drawing.Point(28, 121)
        Me.Button5.Size = New System.Drawing.Size(209, 24)
        Me.Button5.Text = "Button5"
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.PeachPuff
        Me.Button6.Location = New System.Drawing.Point(28, 151)
        Me.Button6.Size = New System.Drawing.Size(209, 24)
        Me.Button6.Text = "Button6"
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.Orange
        Me.Button7.Location = New System.Drawing.Point(28, 181)
        Me.Button7.Size = New System.Drawing.Size(209, 24)
        Me.Button7.Text = "Button7"
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.CornflowerBlue
        Me.Button8.Location = New System.Drawing.Point(28, 211)
        Me.Button8.Size = New System.Drawing.Size(209, 24)
        Me.Button8.Text = "Button8"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(2, 1)
        Me.PictureBox1.Size = New System.Drawing.Size(24, 24)
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(2, 31)
        Me.PictureBox2.Size = New System.Drawing.Size(24, 24)
        '
        'PictureBox3
        '
        Me.PictureBox3.Location = New System.Drawing.Point(2, 61)
        Me.PictureBox3.Size = New System.Drawing.Size(24, 24)
        '
        'PictureBox4
        '
        Me.PictureBox4.Location = New System.Drawing.Point(2, 91)
        Me.PictureBox4.Size = New System.Drawing.Size(24, 24)
        '
        'PictureBox5
        '
        Me.PictureBox5.Location = New System.Drawing.Point(2, 121)
        Me.PictureBox5.Size = New System.Drawing.Size(24, 24)
        '
        'PictureBox6
        '
        Me.PictureBox6.Location = New System.Drawing.Point(2, 151)
        Me.PictureBox6.Size = New System.Drawing.Size(24, 24)
        '
        'PictureBox7
        '
        Me.PictureBox7.Location = New System.Drawing.Point(2, 181)
        Me.PictureBox7.Size = New System.Drawing.Size(24, 24)
        '
        'PictureBox8
        '
        Me.PictureBox8.Location = New System.Drawing.Point(2, 211)
        Me.PictureBox8.Size = New System.Drawing.Size(24, 24)
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.txtBouquet)
        Me.TabPage2.Controls.Add(Me.nrf)
        Me.TabPage2.Controls.Add(Me.ComboBox1)
        Me.TabPage2.Controls.Add(Me.ListView1)
        Me.TabPage2.Location = New System.Drawing.Point(0, 0)
        Me.TabPage2.Size = New System.Drawing.Size(232, 239)
        Me.TabPage2.Text = "Bouquet"
        '
        'txtBouquet
        '
        Me.txtBouquet.Location = New System.Drawing.Point(52, 2)
        Me.txtBouquet.Size = New System.Drawing.Size(161, 21)
        Me.txtBouquet.Text = "txtBouquet"
        '
        'nrf
        '
        Me.nrf.Location = New System.Drawing.Point(5, 5)
        Me.nrf.Size = New System.Drawing.Size(45, 16)
        Me.nrf.Text = "99 / 99"
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(51, 2)
        Me.ComboBox1.Size = New System.Drawing.Size(178, 22)
        '
        'ListView1
        '
        Me.ListView1.CheckBoxes = True
        Me.ListView1.Columns.Add(Me.c1)
        Me.ListView1.Columns.Add(Me.ColumnHeader3)
        Me.ListView1.ContextMenu = Me.ContextMenu1
        Me.ListView1.Location = New System.Drawing.Point(6, 24)
        Me.ListView1.Size = New System.Drawing.Size(224, 208)
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'c1
        '
        Me.c1.Text = "POI Files (PoiScaricati)"
        Me.c1.Width = 190
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "B"
        Me.ColumnHeader3.Width = 20
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.Add(Me.MenuItem2)
        Me.ContextMenu1.MenuItems.Add(Me.MenuItem3)
        Me.ContextMenu1.MenuItems.Add(Me.MenuItem7)
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "Elimina"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "Cestina"
        '
        'MenuItem7
        '
        Me.MenuItem7.Text = "Pulizia"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Panel2)
        Me.TabPage3.Controls.Add(Me.lvPois)
        Me.TabPage3.Controls.Add(Me.cbGruppo)
        Me.TabPage3.Controls.Add(Me.cbMappa)
        Me.TabPage3.Controls.Add(Me.dlGo)
        Me.TabPage3.Controls.Add(Me.dlGetList)
        Me.TabPage3.Location = New System.Drawing.Point(0, 0)
        Me.TabPage3.Size = New System.Drawing.Size(240, 242)
        Me.TabPage3.Text = "Download"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.pbDnld)
        Me.Panel2.Controls.Add(Me.btBrkDnld)
        Me.Panel2.Controls.Add(Me.onDlnd)
        Me.Panel2.Controls.Add(Me.Label22)
        Me.Panel2.Location = New System.Drawing.Point(7, 67)
        Me.Panel2.Size = New System.Drawing.Size(226, 131)
        Me.Panel2.Visible = False
        '
        'pbDnld
        '
        Me.pbDnld.Location = New System.Drawing.Point(11, 67)
        Me.pbDnld.Size = New System.Drawing.Size(203, 22)
        '
        'btBrkDnld
        '
        Me.btBrkDnld.Location = New System.Drawing.Point(50, 101)
        Me.btBrkDnld.Size = New System.Drawing.Size(124, 21)
        Me.btBrkDnld.Text = "Interrompi"
        '
        'onDlnd
        '
        Me.onDlnd.Location = New System.Drawing.Point(16, 27)
        Me.onDlnd.Size = New System.Drawing.Size(193, 37)
        Me.onDlnd.Text = "onDlnd"
        Me.onDlnd.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label22.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Label22.Location = New System.Drawing.Point(0, 0)
        Me.Label22.Size = New System.Drawing.Size(226, 22)
        Me.Label22.Text = "www.telrovia.com -> PoiScaricati"
        '
        'lvPois
        '
        Me.lvPois.CheckBoxes = True
        Me.lvPois.Columns.Add(Me.cp1)
        Me.lvPois.Columns.Add(Me.cp2)
        Me.lvPois.ContextMenu = Me.ContextMenu2
        Me.lvPois.Location = New System.Drawing.Point(3, 27)
        Me.lvPois.Size = New System.Drawing.Size(233, 190)
        Me.lvPois.View = System.Windows.Forms.View.Details
        '
        'cp1
        '
        Me.cp1.Text = "Poi Disponibili"
        Me.cp1.Width = 400
        '
        'cp2
        '
        Me.cp2.Text = "Nrec"
        Me.cp2.Width = 10
        '
        'ContextMenu2
        '
        Me.ContextMenu2.MenuItems.Add(Me.MenuItem4)
        Me.ContextMenu2.MenuItems.Add(Me.MenuItem5)
        Me.ContextMenu2.MenuItems.Add(Me.MenuItem6)
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "Seleziona Tutto"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "Deseleziona Tutto"
        '
        'MenuItem6
        '
        Me.MenuItem6.Text = "Inverti Selezione"
        '
        'cbGruppo
        '
        Me.cbGruppo.Location = New System.Drawing.Point(88, 2)
        Me.cbGruppo.Size = New System.Drawing.Size(149, 22)
        '
        'cbMappa
        '
        Me.cbMappa.Location = New System.Drawing.Point(3, 2)
        Me.cbMappa.Size = New System.Drawing.Size(79, 22)
        '
        'dlGo
        '
        Me.dlGo.Location = New System.Drawing.Point(123, 217)
        Me.dlGo.Size = New System.Drawing.Size(115, 24)
        Me.dlGo.Text = "Avvia Download"
        '
        'dlGetList
        '
        Me.dlGetList.Location = New System.Drawing.Point(2, 217)
        Me.dlGetList.Size = New System.Drawing.Size(115, 24)
        Me.dlGetList.Text = "Scarica Lista Poi"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.txtTTN)
        Me.TabPage4.Controls.Add(Me.Label10)
        Me.TabPage4.Controls.Add(Me.txtMaxPoi)
        Me.TabPage4.Controls.Add(Me.Label9)
        Me.TabPage4.Controls.Add(Me.cbSync)
        Me.TabPage4.Controls.Add(Me.Label8)
        Me.TabPage4.Controls.Add(Me.Label4)
        Me.TabPage4.Controls.Add(Me.cbIcons)
        Me.TabPage4.Controls.Add(Me.txtPasswd)
        Me.TabPage4.Controls.Add(Me.txtUser)
        Me.TabPage4.Controls.Add(Me.txtTarget)
        Me.TabPage4.Controls.Add(Me.Label3)
        Me.TabPage4.Controls.Add(Me.Label2)
        Me.TabPage4.Controls.Add(Me.Label1)
        Me.TabPage4.Location = New System.Drawing.Point(0, 0)
        Me.TabPage4.Size = New System.Drawing.Size(232, 239)
        Me.TabPage4.Text = "Config"
        '
        'txtTTN
        '
        Me.txtTTN.Location = New System.Drawing.Point(7, 90)
        Me.txtTTN.Multiline = True
        Me.txtTTN.Size = New System.Drawing.Size(226, 35)
        Me.txtTTN.Text = "\Program Files\Navigator\TomTom Navigator.exe"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(7, 77)
        Me.Label10.Size = New System.Drawing.Size(65, 20)
        Me.Label10.Text = "TomTom"
        '
        'txtMaxPoi
        '
        Me.txtMaxPoi.Location = New System.Drawing.Point(179, 129)
        Me.txtMaxPoi.Size = New System.Drawing.Size(54, 21)
        Me.txtMaxPoi.Text = "40"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(5, 129)
        Me.Label9.Size = New System.Drawing.Size(148, 24)
        Me.Label9.Text = "Numero Max Poi  . . . :"
        '
        'cbSync
        '
        Me.cbSync.Items.Add("Automatica")
        Me.cbSync.Items.Add("A Richiesta")
        Me.cbSync.Location = New System.Drawing.Point(144, 182)
        Me.cbSync.Size = New System.Drawing.Size(88, 22)
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(5, 186)
        Me.Label8.Size = New System.Drawing.Size(148, 20)
        Me.Label8.Text = "Sincronia Mappa . . . . :"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(5, 160)
        Me.Label4.Size = New System.Drawing.Size(169, 19)
        Me.Label4.Text = "Scarica Icone . . . . . . :"
        '
        'cbIcons
        '
        Me.cbIcons.Items.Add("SI")
        Me.cbIcons.Items.Add("NO")
        Me.cbIcons.Location = New System.Drawing.Point(185, 156)
        Me.cbIcons.Size = New System.Drawing.Size(48, 22)
        '
        'txtPasswd
        '
        Me.txtPasswd.Location = New System.Drawing.Point(107, 54)
        Me.txtPasswd.Size = New System.Drawing.Size(126, 21)
        Me.txtPasswd.Text = "txtPasswd"
        '
        'txtUser
        '
        Me.txtUser.Location = New System.Drawing.Point(7, 54)
        Me.txtUser.Size = New System.Drawing.Size(94, 21)
        Me.txtUser.Text = "txtUser"
        '
        'txtTarget
        '
        Me.txtTarget.Location = New System.Drawing.Point(7, 16)
        Me.txtTarget.Size = New System.Drawing.Size(226, 21)
        Me.txtTarget.Text = "txtTarget"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(107, 39)
        Me.Label3.Size = New System.Drawing.Size(102, 14)
        Me.Label3.Text = "Password"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(7, 39)
        Me.Label2.Size = New System.Drawing.Size(117, 14)
        Me.Label2.Text = "Utente "
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(7, 2)
        Me.Label1.Size = New System.Drawing.Size(156, 13)
        Me.Label1.Text = "Cartella Mappa"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.btTrMove)
        Me.TabPage5.Controls.Add(Me.btTrElimina)
        Me.TabPage5.Controls.Add(Me.lvTrash)
        Me.TabPage5.Location = New System.Drawing.Point(0, 0)
        Me.TabPage5.Size = New System.Drawing.Size(240, 242)
        Me.TabPage5.Text = "Cestino"
        '
        'btTrMove
        '
        Me.btTrMove.Location = New System.Drawing.Point(82, 214)
        Me.btTrMove.Size = New System.Drawing.Size(151, 27)
        Me.btTrMove.Text = "Sposta in PoiScaricati"
        '
        'btTrElimina
        '
        Me.btTrElimina.Location = New System.Drawing.Point(9, 214)
        Me.btTrElimina.Size = New System.Drawing.Size(66, 27)
        Me.btTrElimina.Text = "Elimina"
        '
        'lvTrash
        '
        Me.lvTrash.CheckBoxes = True
        Me.lvTrash.Columns.Add(Me.ColumnHeader1)
        Me.lvTrash.Columns.Add(Me.ColumnHeader2)
        Me.lvTrash.ContextMenu = Me.ContextMenu3
        Me.lvTrash.Location = New System.Drawing.Point(9, 6)
        Me.lvTrash.Size = New System.Drawing.Size(224, 206)
        Me.lvTrash.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "POI Files (Cestino)"
        Me.ColumnHeader1.Width = 120
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Data"
        Me.ColumnHeader2.Width = 120
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(12, 28)
        Me.Label11.Size = New System.Drawing.Size(193, 20)
        Me.Label11.Text = "Label11"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(6, 81)
        Me.Label12.Size = New System.Drawing.Size(51, 20)
        Me.Label12.Text = "PoiScar:"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(5, 56)
        Me.Label13.Size = New System.Drawing.Size(46, 20)
        Me.Label13.Text = "Mappa:"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(57, 81)
        Me.Label14.Size = New System.Drawing.Size(157, 20)
        Me.Label14.Text = "DtPoiS"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(57, 56)
        Me.Label15.Size = New System.Drawing.Size(158, 20)
        Me.Label15.Text = "DtMappa"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label16.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Label16.Location = New System.Drawing.Point(0, 0)
        Me.Label16.Size = New System.Drawing.Size(226, 22)
        Me.Label16.Text = "Sincronizza Mappa <-> PoiScaricati"
        '
        'ContextMenu3
        '
        Me.ContextMenu3.MenuItems.Add(Me.MenuItem8)
        Me.ContextMenu3.MenuItems.Add(Me.MenuItem9)
        Me.ContextMenu3.MenuItems.Add(Me.MenuItem10)
        '
        'MenuItem8
        '
        Me.MenuItem8.Text = "Seleziona Tutto"
        '
        'MenuItem9
        '
        Me.MenuItem9.Text = "Deseleziona Tutto"
        '
        'MenuItem10
        '
        Me.MenuItem10.Text = "Inverti Selezione"
        '
        'Form1
        '
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.TabControl1)
        Me.Menu = Me.MainMenu1
        Me.Text = "PoiDir"

    End Sub

End Class
