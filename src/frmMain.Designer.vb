Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Creates the controls and lays them out: the fields, the buttons and the status light.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btnWait = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnlBadCom = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        '
        'Timer1 is the interval between checks of the drive, Timer2 the pause before the next
        'check, Timer3 the wait before the program ends itself in auto mode. Load starts Timer1.
        Me.Timer1.Interval = 1000
        Me.Timer2.Interval = 1000
        Me.Timer3.Interval = 10000
        '
        Me.Panel1.Bounds = New System.Drawing.Rectangle(0, 0, 430, 44)
        Me.PictureBox1.Bounds = New System.Drawing.Rectangle(12, 6, 32, 32)
        Me.Label5.Bounds = New System.Drawing.Rectangle(52, 14, 360, 20)
        Me.Label5.Text = "Map a network share to a drive letter"
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.PictureBox1, Me.Label5})
        '
        Me.Panel2.Bounds = New System.Drawing.Rectangle(0, 44, 430, 150)
        Me.Label1.Bounds = New System.Drawing.Rectangle(12, 9, 140, 20)
        Me.Label1.Text = "Share (server\share):"
        Me.TextBox3.Bounds = New System.Drawing.Rectangle(160, 6, 250, 23)
        Me.Label2.Bounds = New System.Drawing.Rectangle(12, 38, 140, 20)
        Me.Label2.Text = "Drive letter:"
        Me.ComboBox1.Bounds = New System.Drawing.Rectangle(160, 35, 60, 23)
        Me.Label3.Bounds = New System.Drawing.Rectangle(12, 67, 140, 20)
        Me.Label3.Text = "User name:"
        Me.TextBox1.Bounds = New System.Drawing.Rectangle(160, 64, 250, 23)
        Me.Label4.Bounds = New System.Drawing.Rectangle(12, 96, 140, 20)
        Me.Label4.Text = "Password:"
        Me.TextBox2.Bounds = New System.Drawing.Rectangle(160, 93, 250, 23)
        Me.TextBox2.UseSystemPasswordChar = True
        Me.CheckBox1.Bounds = New System.Drawing.Rectangle(160, 122, 250, 23)
        Me.CheckBox1.Text = "Connect at start-up"
        Me.Panel2.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.TextBox3, _
            Me.Label2, Me.ComboBox1, Me.Label3, Me.TextBox1, Me.Label4, Me.TextBox2, Me.CheckBox1})
        '
        Me.Panel3.Bounds = New System.Drawing.Rectangle(0, 194, 430, 80)
        Me.Button1.Bounds = New System.Drawing.Rectangle(12, 6, 90, 27)
        Me.Button1.Text = "Connect"
        Me.Button2.Bounds = New System.Drawing.Rectangle(110, 6, 90, 27)
        Me.Button2.Text = "Save"
        Me.btnWait.Bounds = New System.Drawing.Rectangle(208, 6, 90, 27)
        Me.btnWait.Text = "Wait"
        Me.btnWait.Visible = False
        Me.Button3.Bounds = New System.Drawing.Rectangle(380, 6, 30, 27)
        Me.Button3.Text = "?"
        Me.Label8.Bounds = New System.Drawing.Rectangle(306, 12, 72, 20)
        Me.Label8.Text = "Help"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.pnlBadCom.Bounds = New System.Drawing.Rectangle(12, 46, 20, 20)
        Me.Label7.Bounds = New System.Drawing.Rectangle(40, 48, 90, 20)
        Me.Label7.Text = "Drive status"
        Me.Label6.Bounds = New System.Drawing.Rectangle(130, 48, 280, 20)
        Me.Label6.Text = "(green: connected, red: not connected)"
        Me.Panel3.Controls.AddRange(New System.Windows.Forms.Control() {Me.Button1, Me.Button2, _
            Me.btnWait, Me.Button3, Me.Label8, Me.pnlBadCom, Me.Label7, Me.Label6})
        '
        Me.ClientSize = New System.Drawing.Size(430, 274)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel1, Me.Panel2, Me.Panel3})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Text = "Map network drive"
    End Sub

    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnWait As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents pnlBadCom As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

End Class
