''' <summary>
''' Drives a live frmMain through xUnit facts. Start gives each fact a fresh temporary working
''' directory, puts the stubs folder ahead of PATH, optionally writes a settings file and shows the
''' form. WaitFor pumps messages until a condition holds, and BoxAfter clicks a button while a timer
''' reads and closes the message box it raises. Sealed and Fields build settings lines and read the
''' four inputs for the save and load checks. The working directory, PATH and pcAuto are
''' process-wide, so facts that show the window rely on Start resetting them.
''' </summary>
Public Class FrmMainTests
    ''' <summary>
    ''' Resolved four levels above the test binaries; Start puts it first on PATH so commands the
    ''' form runs are found there first.
    ''' </summary>
    Private Shared ReadOnly Stubs As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs"))
    ''' <summary>
    ''' Captured once, so each Start rebuilds PATH from the original instead of stacking entries or
    ''' inheriting a fact's emptied PATH.
    ''' </summary>
    Private Shared ReadOnly OldPath As String = Environment.GetEnvironmentVariable("PATH")

    ' Opens the window as Main does, in a new working directory holding the given settings file.
    Private Shared Function Start(Optional ByVal cfg As String = Nothing) As frmMain
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        ' ":" is the Unix PATH separator, as under Mono.
        Environment.SetEnvironmentVariable("PATH", Stubs & ":" & OldPath)
        If cfg IsNot Nothing Then File.WriteAllText("ns7v3m1w.welsavex", cfg)
        ' Cleared before construction so auto-mode state from an earlier fact does not reach the
        ' new window.
        pcAuto = Nothing
        Dim f As New frmMain()
        f.Show()
        Return f
    End Function

    Private Shared Sub WaitFor(ByVal done As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(20)
        Do Until done() OrElse Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        ' Re-checked after the loop, so a 20-second timeout fails the fact.
        Assert.True(done())
    End Sub

    ' Clicks the button and closes the message box it shows, returning its text (Mono's msgbox_text).
    Private Shared Function BoxAfter(ByVal button As Button) As String
        Dim text As String = Nothing
        ' Started before the click because PerformClick blocks while the modal box is open; Tick
        ' then fires from the box's own message loop every 200 ms.
        Dim closer As New Timer With {.Interval = 200, .Enabled = True}
        AddHandler closer.Tick, Sub()
                                    For Each box As Form In Application.OpenForms
                                        If TypeOf box Is frmMain Then Continue For
                                        ' Reads Mono's private msgbox_text by reflection; text
                                        ' stays Nothing if no box appeared.
                                        text = CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                                        closer.Enabled = False
                                        box.Close()
                                        Exit For
                                    Next
                                End Sub
        button.PerformClick()
        closer.Dispose()
        Return text
    End Function

    ' A settings file's password field, as writeCFG seals it for this user.
    Private Shared Function Sealed(ByVal password As String) As String
        ' No extra entropy and CurrentUser scope, so a form running as the same user can unseal
        ' it.
        Return Convert.ToBase64String(Security.Cryptography.ProtectedData.Protect(Text.Encoding.UTF8.GetBytes(password), Nothing, Security.Cryptography.DataProtectionScope.CurrentUser))
    End Function

    Private Shared Function Fields(ByVal f As frmMain) As String()
        Return {f.TextBox3.Text, f.ComboBox1.Text, f.TextBox1.Text, f.TextBox2.Text}
    End Function

    <Fact>
    Public Sub FieldInStringFindsEachFieldAndNothingPastTheLast()
        ' Fields count from 1: position 2 of "a,b,c" is "b", and position 4 is past the end.
        Assert.Equal("b", FieldInString("a,b,c", 2))
        Assert.Equal("c", FieldInString("a,b,c", 3))
        Assert.Null(FieldInString("a,b,c", 4))
    End Sub

    <Fact>
    Public Sub LoadFillsTheFieldsFromTheSettingsFile()
        ' Field order is folder, drive letter, user, sealed password, auto flag; "0" means auto is
        ' off.
        Using f As frmMain = Start("srv\data,O,bob," & Sealed("pw") & ",0" & vbNewLine)
            Assert.Equal({"srv\data", "O", "bob", "pw"}, Fields(f))
            Assert.False(f.CheckBox1.Checked)
            Assert.False(f.btnWait.Visible)
            Assert.Equal({"M", "N", "O", "P", "Q"}, f.ComboBox1.Items.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Public Sub LoadLeavesTheFieldsEmptyWhenTheFileHasTooFewFields()
        Using f As frmMain = Start("srv\data,O")
            ' With only two fields every input is left blank and the drive list falls back to its
            ' first letter, M.
            Assert.Equal({"", "M", "", ""}, Fields(f))
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesTheFieldsAndTheNextStartLoadsThem()
        Using f As frmMain = Start()
            f.TextBox3.Text = "srv\data"
            f.ComboBox1.Text = "N"
            f.TextBox1.Text = "bob"
            f.TextBox2.Text = "pw"
            Assert.Equal("Settings saved", BoxAfter(f.Button2))
        End Using
        ' Trim drops the trailing newline so the fifth field compares as "0".
        Dim saved As String() = File.ReadAllText("ns7v3m1w.welsavex").Trim().Split(","c)
        Assert.Equal({"srv\data", "N", "bob", "0"}, {saved(0), saved(1), saved(2), saved(4)})
        ' The password is stored sealed, so only inequality is checked here; the reload below
        ' proves it unseals.
        Assert.NotEqual("pw", saved(3))
        ' Built without Start, so it reads the file just saved in the same directory.
        Using f As New frmMain()
            f.Show()
            Assert.Equal({"srv\data", "N", "bob", "pw"}, Fields(f))
        End Using
    End Sub

    <Fact>
    Public Sub StatusLightTurnsRedWithoutTheDrive()
        Using f As frmMain = Start()
            WaitFor(Function() f.pnlBadCom.BackColor = Color.Red)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectMapsTheDriveAndTheLightTurnsGreen()
        Using f As frmMain = Start()
            ' Marker file in the share folder, expected later to appear through P:\.
            File.Create(Directory.CreateDirectory("shares/srv/data").FullName & "/seen").Close()
            f.TextBox3.Text = "srv\data"
            f.ComboBox1.Text = "P"
            f.Button1.PerformClick()
            WaitFor(Function() f.pnlBadCom.BackColor = Color.Green)
            Assert.True(File.Exists(Path.Combine("P:\", "seen")))
        End Using
    End Sub

    <Fact>
    Public Sub ConnectWithoutNetExeSaysUnableToConnect()
        Using f As frmMain = Start()
            ' PATH becomes only the empty temp directory, so no net command can be found.
            Environment.SetEnvironmentVariable("PATH", Environment.CurrentDirectory)
            Assert.StartsWith("Unable to connect.", BoxAfter(f.Button1))
        End Using
    End Sub

    <Fact>
    Public Sub WaitStopsTheEndingInAutoMode()
        Using f As frmMain = Start("srv\data,M,bob," & Sealed("pw") & ",1")
            Assert.True(f.CheckBox1.Checked)
            Assert.True(f.btnWait.Visible)
            Assert.False(f.Button2.Visible)
            f.btnWait.PerformClick()
            Assert.False(f.Timer3.Enabled)
            Assert.True(f.Button2.Visible)
            Assert.False(f.btnWait.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub HelpSaysHowToRunAtStartUp()
        Using f As frmMain = Start()
            Assert.Contains("Startup group", BoxAfter(f.Button3))
        End Using
    End Sub

    ' End in auto mode stops the whole process, so the saved settings are started as Main's own.
    <Fact>
    Public Sub ConnectAtStartMapsTheDriveAndEnds()
        Using f As frmMain = Start()
            Directory.CreateDirectory("shares/srv/data")
            f.TextBox3.Text = "srv\data"
            f.CheckBox1.Checked = True
            BoxAfter(f.Button2)
        End Using
        ' Runs in a separate process because ending in auto mode would stop the test runner; it
        ' inherits this directory and its saved settings.
        Dim info As New ProcessStartInfo("mono", """" & GetType(frmMain).Assembly.Location & """") With {.UseShellExecute = False}
        Using program As Process = Process.Start(info)
            Assert.True(program.WaitForExit(60000))
        End Using
        ' The drive list was never changed, so the default letter M is the one mapped.
        Assert.True(Directory.Exists("M:\"))
    End Sub
End Class
