<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDnload
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents lvPois As System.Windows.Forms.ListView
    Friend WithEvents cp1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cp2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents cbMappa As System.Windows.Forms.ComboBox
    Friend WithEvents cbGruppo As System.Windows.Forms.ComboBox
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents pbDnld As System.Windows.Forms.ProgressBar
    Friend WithEvents onDlnd As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    'NOTA: la procedura che segue è richiesta per Windows Form Designer
    'Può essere modificata usando Windows Form Designer.
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.lvPois = New System.Windows.Forms.ListView
        Me.cp1 = New System.Windows.Forms.ColumnHeader
        Me.cp2 = New System.Windows.Forms.ColumnHeader
        Me.cbMappa = New System.Windows.Forms.ComboBox
        Me.cbGruppo = New System.Windows.Forms.ComboBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.pbDnld = New System.Windows.Forms.ProgressBar
        Me.onDlnd = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem2)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "MAIN"
        '
        'MenuItem2
        '
        Me.MenuItem2.MenuItems.Add(Me.MenuItem3)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem5)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem6)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem7)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem8)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem9)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem10)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem11)
        Me.MenuItem2.Text = "MENU"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "Scarica Poi.XML"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "Avvia Download"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "Mappa"
        '
        'MenuItem6
        '
        Me.MenuItem6.Text = "Gruppo"
        '
        'MenuItem7
        '
        Me.MenuItem7.Text = "Lista"
        '
        'MenuItem8
        '
        Me.MenuItem8.Text = "Interrompi"
        '
        'lvPois
        '
        Me.lvPois.CheckBoxes = True
        Me.lvPois.Columns.Add(Me.cp1)
        Me.lvPois.Columns.Add(Me.cp2)
        Me.lvPois.Location = New System.Drawing.Point(-3, 28)
        Me.lvPois.Name = "lvPois"
        Me.lvPois.Size = New System.Drawing.Size(179, 152)
        Me.lvPois.TabIndex = 3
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
        'cbMappa
        '
        Me.cbMappa.Location = New System.Drawing.Point(2, 1)
        Me.cbMappa.Name = "cbMappa"
        Me.cbMappa.Size = New System.Drawing.Size(72, 27)
        Me.cbMappa.TabIndex = 1
        '
        'cbGruppo
        '
        Me.cbGruppo.Location = New System.Drawing.Point(79, 0)
        Me.cbGruppo.Name = "cbGruppo"
        Me.cbGruppo.Size = New System.Drawing.Size(87, 27)
        Me.cbGruppo.TabIndex = 2
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.Panel2.Controls.Add(Me.pbDnld)
        Me.Panel2.Controls.Add(Me.onDlnd)
        Me.Panel2.Controls.Add(Me.Label22)
        Me.Panel2.Location = New System.Drawing.Point(3, 28)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(173, 131)
        Me.Panel2.Visible = False
        '
        'pbDnld
        '
        Me.pbDnld.Location = New System.Drawing.Point(10, 98)
        Me.pbDnld.Name = "pbDnld"
        Me.pbDnld.Size = New System.Drawing.Size(152, 22)
        '
        'onDlnd
        '
        Me.onDlnd.Location = New System.Drawing.Point(10, 27)
        Me.onDlnd.Name = "onDlnd"
        Me.onDlnd.Size = New System.Drawing.Size(154, 67)
        Me.onDlnd.Text = "onDlnd"
        Me.onDlnd.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label22.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Label22.Location = New System.Drawing.Point(0, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(173, 22)
        Me.Label22.Text = "poigps.com -> PoiScaricati"
        '
        'MenuItem9
        '
        Me.MenuItem9.Text = "Seleziona Tutto"
        '
        'MenuItem10
        '
        Me.MenuItem10.Text = "Deseleziona Tutto"
        '
        'MenuItem11
        '
        Me.MenuItem11.Text = "Inverti Selezione"
        '
        'frmDnload
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(176, 180)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.cbGruppo)
        Me.Controls.Add(Me.cbMappa)
        Me.Controls.Add(Me.lvPois)
        Me.KeyPreview = True
        Me.Menu = Me.mainMenu1
        Me.Name = "frmDnload"
        Me.Text = "Download"
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
