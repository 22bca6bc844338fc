' Maps a network share to a drive letter by running net use with the path, letter and credentials
' from the form. It saves and restores those settings in a one-line comma-separated file whose
' password is sealed for the current Windows user. Timer1 and Timer2 alternate to recheck the
' drive and colour a status panel. In auto mode, Timer3 ends the program after connecting unless
' the wait button is pressed.
Option Strict On
Option Explicit On


Imports System.Data.SqlClient
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Public Class frmMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New frmMain())
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Call getConnected()
    End Sub
    ''' <summary>
    ''' Quoting keeps spaces together on the net.exe command line, and embedded quotes are stripped
    ''' so a value cannot end the quoting early; an empty value stays empty and unquoted.
    ''' </summary>
    Private Function QuoteArg(ByVal value As String) As String
        If value = "" Then Return value
        Return """" & Replace(value, """", "") & """"
    End Function
    ''' <summary>
    ''' Copies the form values into the shared fields first, so later drive checks use the letter
    ''' just chosen. Process.Start does not wait, so only a failure to start net.exe reaches the
    ''' message, not a failed mapping.
    ''' </summary>
    Private Sub getConnected()
        Try
            pcPath = TextBox3.Text
            pcMap2drive = ComboBox1.Text
            pcUN = TextBox1.Text
            pcPW = TextBox2.Text
            Dim prg As String = "net.exe"
            Dim p As String = "use " & pcMap2drive & ": " & QuoteArg("\\" & pcPath) & " /USER:" & QuoteArg(pcUN) & " " & QuoteArg(pcPW)
            Using proc As Process = Process.Start(prg, p)
            End Using
        Catch ex As Exception
            MsgBox("Unable to connect." & vbNewLine & vbNewLine & _
                "Verify IP address and credentials.")
        End Try
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pnlBadCom.BackColor = Color.Yellow

        ComboBox1.Items.Add("M")
        ComboBox1.Items.Add("N")
        ComboBox1.Items.Add("O")
        ComboBox1.Items.Add("P")
        ComboBox1.Items.Add("Q")
        ComboBox1.Text = "M"

        daCFGfile = "ns7v3m1w.welsavex"
        ' readCFG must run before the auto check below because it is what sets pcAuto.
        Call readCFG()
        Timer1.Enabled = True

        ' Auto mode connects at once and arms Timer3, which exits unless btnWait is clicked first.
        If CDbl(pcAuto) = 1 Then
            btnWait.Visible = True
            Button2.Visible = False
            Call getConnected()
            Timer3.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' A reachable root of the mapped drive counts as connected. Refresh repaints now rather than
    ''' waiting for the message loop.
    ''' </summary>
    Private Sub verifyTSconnection()
        Try
            If Directory.Exists(pcMap2drive & ":\") Then
                pnlBadCom.BackColor = Color.Green
                Me.Refresh()
            Else
                pnlBadCom.BackColor = Color.Red
                Me.Refresh()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' If any step fails, the error is swallowed. Fields already parsed keep their new values and
    ''' the controls are left unchanged, for example when the password was sealed by another user.
    ''' </summary>
    Private Sub readCFG()
        Try
            Dim objReader As StreamReader
            Dim cfgFile As New FileInfo(daCFGfile)
            objReader = cfgFile.OpenText
            Dim strTextFromCFG As String
            strTextFromCFG = objReader.ReadToEnd()
            objReader.Close()

            p1 = FieldInString(strTextFromCFG, 1)
            p2 = FieldInString(strTextFromCFG, 2)
            p3 = FieldInString(strTextFromCFG, 3)
            p4 = FieldInString(strTextFromCFG, 4)
            p5 = FieldInString(strTextFromCFG, 5)

            pcPath = p1.Trim
            pcMap2drive = p2.Trim
            pcUN = p3.Trim
            ' Unprotect succeeds only for the same Windows user whose writeCFG call sealed the
            ' bytes.
            pcPW = Encoding.UTF8.GetString(ProtectedData.Unprotect(Convert.FromBase64String(p4.Trim), Nothing, DataProtectionScope.CurrentUser))
            ' Trim removes the line ending that WriteLine left on this last field.
            pcAuto = p5.Trim


            TextBox3.Text = pcPath
            ComboBox1.Text = pcMap2drive
            TextBox1.Text = pcUN
            TextBox2.Text = pcPW

            If CDbl(pcAuto) = 1 Then
                CheckBox1.Checked = True
            Else
                CheckBox1.Checked = False
            End If

        Catch ex As Exception

        End Try
    End Sub
    Private Sub writeCFG()
        Try
            pcPath = TextBox3.Text
            pcMap2drive = ComboBox1.Text
            pcUN = TextBox1.Text
            pcPW = TextBox2.Text

            If CheckBox1.Checked = True Then
                pcAuto = "1"
            Else
                pcAuto = "0"
            End If

            ' Field order must match readCFG, e.g. server\share,M,bob,<password>,1. The password is
            ' sealed for this user and written as base64; a comma inside any other value would shift
            ' the fields.
            Dim daVal As String = pcPath & "," & pcMap2drive & "," & pcUN & "," & Convert.ToBase64String(ProtectedData.Protect(Encoding.UTF8.GetBytes(pcPW), Nothing, DataProtectionScope.CurrentUser)) & "," & pcAuto

            ' The bare file name resolves against the current directory, and CreateText replaces
            ' any earlier file.
            Dim cfgFile As New FileInfo(daCFGfile)
            Dim cfgWriter As StreamWriter

            'create new file, write text to it, close file
            cfgWriter = cfgFile.CreateText
            cfgWriter.WriteLine(daVal)
            cfgWriter.Close()
            MsgBox("Settings saved")
        Catch ex As Exception
            MsgBox("Unable to save settings." & vbNewLine & vbNewLine & ex.Message)

        End Try
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Call writeCFG()
    End Sub
    ''' <summary>
    ''' Disabling itself first stops ticks from piling up while Sleep blocks the UI thread. The
    ''' brief yellow makes each recheck visible before Timer2 supplies the pause until the next one.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False

        pnlBadCom.BackColor = Color.Yellow
        Me.Refresh()
        System.Threading.Thread.Sleep(100)

        Call verifyTSconnection()

        Timer2.Enabled = True
    End Sub
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer2.Enabled = False
        Timer1.Enabled = True
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        MsgBox("Set this checkmark, SAVE, and then copy the icon for this application" & vbNewLine & _
                "to the Startup group for this to run automatically.")
    End Sub
    ''' <summary>
    ''' End stops the process at once; only btnWait sets dontClose.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        If dontClose = 0 Then
            End
        End If
    End Sub
    ''' <summary>
    ''' Cancels the auto exit and shows the save button again so settings can be changed.
    ''' </summary>
    Private Sub btnWait_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWait.Click
        btnWait.Visible = False
        Button2.Visible = True
        dontClose = 1
        Timer3.Enabled = False
    End Sub
End Class
