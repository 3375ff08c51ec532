<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private components As System.ComponentModel.IContainer

    ' Variabili Generali
    Dim mainMenu1 As System.Windows.Forms.MainMenu

    Friend WithEvents lv1 As System.Windows.Forms.ListView
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DtPoiS As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents DtMappa As System.Windows.Forms.Label
    Friend WithEvents nCategoria As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.lv1 = New System.Windows.Forms.ListView()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.DtPoiS = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DtMappa = New System.Windows.Forms.Label()
        Me.nCategoria = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.mainMenu1.MenuItems.Add(Me.MenuItem2)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "EXIT"
        '
        'MenuItem2
        '
        Me.MenuItem2.MenuItems.Add(Me.MenuItem3)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem5)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem6)
        Me.MenuItem2.Text = "MENU"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "BOUQUET"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "CONFIG"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "DOWNLOAD"
        '
        'lv1
        '
        Me.lv1.Font = New System.Drawing.Font("Segoe Condensed", 12.0!, System.Drawing.FontStyle.Regular)
        Me.lv1.Location = New System.Drawing.Point(2, 1)
        Me.lv1.Name = "lv1"
        Me.lv1.Size = New System.Drawing.Size(173, 178)
        Me.lv1.TabIndex = 0
        Me.lv1.View = System.Windows.Forms.View.List
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(4, 81)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(44, 20)
        Me.Label7.Text = "PoiScar:"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(5, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(46, 20)
        Me.Label6.Text = "Mappa:"
        '
        'DtPoiS
        '
        Me.DtPoiS.Location = New System.Drawing.Point(54, 81)
        Me.DtPoiS.Name = "DtPoiS"
        Me.DtPoiS.Size = New System.Drawing.Size(112, 20)
        Me.DtPoiS.Text = "DtPoiS"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.DtPoiS)
        Me.Panel1.Controls.Add(Me.DtMappa)
        Me.Panel1.Controls.Add(Me.nCategoria)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Location = New System.Drawing.Point(4, 28)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(169, 111)
        Me.Panel1.Visible = False
        '
        'DtMappa
        '
        Me.DtMappa.Location = New System.Drawing.Point(56, 56)
        Me.DtMappa.Name = "DtMappa"
        Me.DtMappa.Size = New System.Drawing.Size(113, 20)
        Me.DtMappa.Text = "DtMappa"
        '
        'nCategoria
        '
        Me.nCategoria.Location = New System.Drawing.Point(2, 28)
        Me.nCategoria.Name = "nCategoria"
        Me.nCategoria.Size = New System.Drawing.Size(164, 20)
        Me.nCategoria.Text = "nCategoria"
        Me.nCategoria.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label5.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Label5.Location = New System.Drawing.Point(2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(170, 20)
        Me.Label5.Text = "Sincro Mappa <> PoiScaricati"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'MenuItem6
        '
        Me.MenuItem6.Text = "TASKMAN"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(176, 180)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lv1)
        Me.KeyPreview = True
        Me.Menu = Me.mainMenu1
        Me.Name = "frmMain"
        Me.Text = "PoiDirSP"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
