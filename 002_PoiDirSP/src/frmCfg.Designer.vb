<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCfg
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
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
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "MAIN"
        '
        'txtTTN
        '
        Me.txtTTN.Location = New System.Drawing.Point(0, 89)
        Me.txtTTN.Multiline = True
        Me.txtTTN.Name = "txtTTN"
        Me.txtTTN.Size = New System.Drawing.Size(166, 36)
        Me.txtTTN.TabIndex = 18
        Me.txtTTN.Text = "\Program Files\Navigator\TomTom Navigator.exe"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Segoe Condensed", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label10.Location = New System.Drawing.Point(0, 76)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(63, 10)
        Me.Label10.Text = "TomTom"
        '
        'txtMaxPoi
        '
        Me.txtMaxPoi.Location = New System.Drawing.Point(135, 131)
        Me.txtMaxPoi.Name = "txtMaxPoi"
        Me.txtMaxPoi.Size = New System.Drawing.Size(31, 22)
        Me.txtMaxPoi.TabIndex = 18
        Me.txtMaxPoi.Text = "40"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Segoe Condensed", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label9.Location = New System.Drawing.Point(-2, 135)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(94, 10)
        Me.Label9.Text = "Numero Max Poi  . . . :"
        '
        'cbSync
        '
        Me.cbSync.Items.Add("Automatica")
        Me.cbSync.Items.Add("A Richiesta")
        Me.cbSync.Location = New System.Drawing.Point(79, 181)
        Me.cbSync.Name = "cbSync"
        Me.cbSync.Size = New System.Drawing.Size(87, 22)
        Me.cbSync.TabIndex = 22
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Segoe Condensed", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label8.Location = New System.Drawing.Point(-2, 185)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(75, 10)
        Me.Label8.Text = "Sincronia Mappa :"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Segoe Condensed", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label4.Location = New System.Drawing.Point(-2, 159)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 10)
        Me.Label4.Text = "Scarica Icone . . . . . . :"
        '
        'cbIcons
        '
        Me.cbIcons.Items.Add("SI")
        Me.cbIcons.Items.Add("NO")
        Me.cbIcons.Location = New System.Drawing.Point(91, 152)
        Me.cbIcons.Name = "cbIcons"
        Me.cbIcons.Size = New System.Drawing.Size(75, 22)
        Me.cbIcons.TabIndex = 20
        '
        'txtPasswd
        '
        Me.txtPasswd.Location = New System.Drawing.Point(77, 52)
        Me.txtPasswd.Name = "txtPasswd"
        Me.txtPasswd.Size = New System.Drawing.Size(89, 22)
        Me.txtPasswd.TabIndex = 16
        Me.txtPasswd.Text = "txtPasswd"
        '
        'txtUser
        '
        Me.txtUser.Location = New System.Drawing.Point(0, 52)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(73, 22)
        Me.txtUser.TabIndex = 15
        Me.txtUser.Text = "txtUser"
        '
        'txtTarget
        '
        Me.txtTarget.Location = New System.Drawing.Point(0, 15)
        Me.txtTarget.Name = "txtTarget"
        Me.txtTarget.Size = New System.Drawing.Size(166, 22)
        Me.txtTarget.TabIndex = 14
        Me.txtTarget.Text = "txtTarget"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Segoe Condensed", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label3.Location = New System.Drawing.Point(77, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 10)
        Me.Label3.Text = "Password"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Segoe Condensed", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label2.Location = New System.Drawing.Point(0, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 10)
        Me.Label2.Text = "Utente "
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Segoe Condensed", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label1.Location = New System.Drawing.Point(0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(102, 19)
        Me.Label1.Text = "Cartella Mappa"
        '
        'frmCfg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(169, 180)
        Me.Controls.Add(Me.txtTTN)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtMaxPoi)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cbSync)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cbIcons)
        Me.Controls.Add(Me.txtPasswd)
        Me.Controls.Add(Me.txtUser)
        Me.Controls.Add(Me.txtTarget)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmCfg"
        Me.Text = "Config"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents txtTTN As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtMaxPoi As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cbSync As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbIcons As System.Windows.Forms.ComboBox
    Friend WithEvents txtPasswd As System.Windows.Forms.TextBox
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents txtTarget As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
