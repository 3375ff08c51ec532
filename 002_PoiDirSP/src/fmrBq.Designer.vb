<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmrBq
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    ' Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.txtBouquet = New System.Windows.Forms.TextBox
        Me.nrf = New System.Windows.Forms.Label
        Me.lvBq1 = New System.Windows.Forms.ListView
        Me.c1 = New System.Windows.Forms.ColumnHeader
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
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
        Me.MenuItem2.Text = "MENU"
        '
        'txtBouquet
        '
        Me.txtBouquet.Location = New System.Drawing.Point(52, 2)
        Me.txtBouquet.Name = "txtBouquet"
        Me.txtBouquet.Size = New System.Drawing.Size(121, 22)
        Me.txtBouquet.TabIndex = 4
        Me.txtBouquet.Text = "txtBouquet"
        '
        'nrf
        '
        Me.nrf.Location = New System.Drawing.Point(2, 4)
        Me.nrf.Name = "nrf"
        Me.nrf.Size = New System.Drawing.Size(44, 18)
        Me.nrf.Text = "99 / 99"
        '
        'lvBq1
        '
        Me.lvBq1.CheckBoxes = True
        Me.lvBq1.Columns.Add(Me.c1)
        Me.lvBq1.Location = New System.Drawing.Point(1, 25)
        Me.lvBq1.Name = "lvBq1"
        Me.lvBq1.Size = New System.Drawing.Size(173, 155)
        Me.lvBq1.TabIndex = 7
        Me.lvBq1.View = System.Windows.Forms.View.Details
        '
        'c1
        '
        Me.c1.Text = "POI Files (PoiScaricati)"
        Me.c1.Width = 210
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "Descrizione"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "Lista"
        '
        'fmrBq
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(176, 180)
        Me.Controls.Add(Me.txtBouquet)
        Me.Controls.Add(Me.nrf)
        Me.Controls.Add(Me.lvBq1)
        Me.KeyPreview = True
        Me.Menu = Me.mainMenu1
        Me.Name = "fmrBq"
        Me.Text = "PoiDir-Bouquet"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents txtBouquet As System.Windows.Forms.TextBox
    Friend WithEvents nrf As System.Windows.Forms.Label
    Friend WithEvents lvBq1 As System.Windows.Forms.ListView
    Friend WithEvents c1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem

End Class
