Imports System.Reflection
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Each test launches frmMain as the program does, on a registry of the tests' own that holds only the Run key
''' Windows always has, and with the memory that the test writes to /proc/meminfo (see run.sh).
''' </summary>
Public Class FrmMainTests
    Implements IDisposable

    ''' <summary>
    ''' Path of the per-user Run key; the constructor recreates it empty and RunValue reads the "RAM
    ''' Monitor" value from it.
    ''' </summary>
    Const RunKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
    ''' <summary>
    ''' The form under test, replaced by each Launch; one test disposes it mid-way and launches
    ''' again, so Dispose may run twice per instance.
    ''' </summary>
    Private Main As frmMain
    ''' <summary>
    ''' Counts the tray icon's balloon tips across every launch in a test; it is never reset.
    ''' </summary>
    Private Balloons As Integer

    Public Sub New()
        ' xUnit builds a new instance per test, so each test starts without the settings that
        ' SaveSetting stores under HKCU\Software; False suppresses the error when the tree is
        ' absent.
        Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE", False)
        ' Close releases the handle CreateSubKey returns.
        Registry.CurrentUser.CreateSubKey(RunKey).Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Mono's NotifyIcon does not join the form's components, so the form leaves it undisposed, and its finalizer
        ' would crash the runner at exit.
        Main?.NotifyIcon1.Dispose()
        ' A copy is iterated because disposing a form can change OpenForms during the loop.
        For Each Open As Form In Application.OpenForms.Cast(Of Form).ToList()
            Open.Dispose()
        Next
        ' A later launch only runs Load and never shows the form, so it is absent from OpenForms
        ' and must be disposed here.
        Main?.Dispose()
    End Sub

    Private Shared Sub SetMemory(ByVal TotalMB As Integer, ByVal AvailableMB As Integer)
        ' Values are written in kB, so 8192 MB becomes "MemTotal: 8388608 kB".
        IO.File.WriteAllText("/proc/meminfo", "MemTotal: " & TotalMB * 1024 & " kB" & vbLf & "MemAvailable: " & AvailableMB * 1024 & " kB" & vbLf)
    End Sub

    ''' <summary>
    ''' Starts frmMain. A later launch finds FirstRun saved and, with ShowAtStartup off, minimizes in Load; Resize
    ''' then turns ShowInTaskbar off, and Mono, recreating the window, waits for a map that never comes while no
    ''' message loop runs. So a later launch runs Load on the form before it is shown.
    ''' </summary>
    Private Sub Launch(ByVal TotalMB As Integer, ByVal AvailableMB As Integer, Optional ByVal Later As Boolean = False)
        ' Memory is written before the form exists, so the first reading sees these figures.
        SetMemory(TotalMB, AvailableMB)
        Main = New frmMain
        ' Attached before Load runs, so a warning raised during Load is counted.
        AddHandler Main.NotifyIcon1.BalloonTipShown, Sub() Balloons += 1
        If Later Then
            ' A saved FirstRun makes this launch look like one after the first.
            SaveSetting(My.Application.Info.ProductName, "Others", "FirstRun", "1")
            Raise("frmMain_Load")
        Else
            ' Show raises Load and leaves the form on screen.
            Main.Show()
        End If
    End Sub

    Private Shared Function Setting(ByVal Key As String) As String
        ' GetSetting returns an empty string for a missing key.
        Return GetSetting(My.Application.Info.ProductName, "Options", Key)
    End Function

    Private Shared Function RunValue() As Object
        ' GetValue returns Nothing when the value is absent, which the Start With Windows test
        ' checks with Assert.Null.
        Return Registry.CurrentUser.OpenSubKey(RunKey).GetValue("RAM Monitor")
    End Function

    ''' <summary>Calls one of frmMain's event handlers as its event would.</summary>
    Private Sub Raise(ByVal Handler As String, Optional ByVal e As EventArgs = Nothing)
        ' Handlers take (sender, e); the form is passed as sender, and e defaults to
        ' EventArgs.Empty.
        GetType(frmMain).GetMethod(Handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, {Main, If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>A user's click: it toggles the box, then raises Click.</summary>
    Private Shared Sub Click(ByVal Box As CheckBox)
        ' CheckBox has no PerformClick, so the protected OnClick is invoked through reflection.
        GetType(CheckBox).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Box, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub FirstLaunchShowsMemoryAndRegistersTheProgram()
        Launch(8192, 2048)
        ' 2048 of 8192 MB is 25% available, so 6144 MB (75%) is used.
        Assert.Equal("8192 Megabytes", Main.RAM.Text)
        Assert.Equal("2048 Megabytes (25%)", Main.AvailableRAM.Text)
        Assert.Equal("6144 Megabytes (75%)", Main.UsedRAM.Text)
        ' The bars hold raw megabytes, not percentages.
        Assert.Equal({2048, 6144}, {Main.AvailableRAMBar.Value, Main.UsedRAMBar.Value})
        Assert.Equal("RAM Monitor - Available Memory: 2048 MB (25%)", Main.NotifyIcon1.Text)
        Assert.Equal(FormWindowState.Normal, Main.WindowState)
        ' The first launch writes the executable path into Run, saves FirstRun and turns Start
        ' With Windows on.
        Assert.Equal(Application.ExecutablePath, RunValue())
        Assert.Equal("1", GetSetting(My.Application.Info.ProductName, "Others", "FirstRun"))
        Assert.Equal("1", Setting("Start With Windows"))
    End Sub

    <Fact>
    Public Sub AboutOpensFrmAboutWithTheVersionAndOkClosesIt()
        Launch(1000, 500)
        Main.cmdAbout.PerformClick()
        Dim About = Application.OpenForms.OfType(Of frmAbout).Single()
        Assert.Equal("Version " & My.Application.Info.Version.ToString, About.lblVersion.Text)
        About.cmdOK.PerformClick()
        ' OK disposes the about form rather than only hiding it.
        Assert.True(About.IsDisposed)
        Main.cmdAbout.PerformClick()
        ' A second click after OK opens exactly one new, visible about form.
        Assert.True(Application.OpenForms.OfType(Of frmAbout).Single().Visible)
    End Sub

    ''' <summary>
    ''' Out of 1000 MB: 40% gives Green, exactly 30% gives OrangeRed without a warning, and 29%
    ''' gives Red with one balloon.
    ''' </summary>
    <Theory>
    <InlineData(400, "Green", 0)>
    <InlineData(300, "OrangeRed", 0)>
    <InlineData(290, "Red", 1)>
    Public Sub LoadColoursAndWarnsByAvailableShare(ByVal AvailableMB As Integer, ByVal Colour As String, ByVal Warnings As Integer)
        Launch(1000, AvailableMB)
        Assert.Equal(Colour, Main.AvailableRAM.ForeColor.Name)
        Assert.Equal(Colour, Main.UsedRAM.ForeColor.Name)
        Assert.Equal(Warnings, Balloons)
    End Sub

    <Fact>
    Public Sub LaterLaunchesStartInTheTrayUnlessShowAtStartupIsOn()
        SaveSetting(My.Application.Info.ProductName, "Options", "Start With Windows", "0")
        SaveSetting(My.Application.Info.ProductName, "Options", "Warning", "0")
        ' 300 of 1000 MB is exactly 30%.
        Launch(1000, 300, Later:=True)
        Assert.Equal(FormWindowState.Minimized, Main.WindowState)
        Assert.NotNull(Main.NotifyIcon1.Icon)
        ' At 30% the tray icon's branch warns, though the labels are OrangeRed.
        Assert.Equal(1, Balloons)
        ' Both boxes reflect the "0" values saved before launch.
        Assert.False(Main.chkAutoStart.Checked)
        Assert.False(Main.chkWarn.Checked)
        ' Settings survive this call, so the next launch still finds FirstRun and now
        ' ShowAtStartup, and can safely be shown.
        Dispose()
        SaveSetting(My.Application.Info.ProductName, "Options", "ShowAtStartup", "1")
        Launch(1000, 500)
        Assert.Equal(FormWindowState.Normal, Main.WindowState)
        Assert.True(Main.chkShow.Checked)
    End Sub

    <Fact>
    Public Sub Timer1TickShowsMemoryReadAtThatTick()
        Launch(1000, 500)
        SetMemory(1000, 200)
        ' The tick is raised by hand so the check doesn't wait for the timer's interval.
        Raise("Timer1_Tick")
        Assert.Equal("200 Megabytes (20%)", Main.AvailableRAM.Text)
        Assert.Equal("800 Megabytes (80%)", Main.UsedRAM.Text)
        Assert.Equal({200, 800}, {Main.AvailableRAMBar.Value, Main.UsedRAMBar.Value})
        ' 20% is below 30%, so the label turns Red.
        Assert.Equal("Red", Main.AvailableRAM.ForeColor.Name)
        Assert.NotNull(Main.NotifyIcon1.Icon)
        Assert.Equal("RAM Monitor - Available Memory: 200 MB (20%)", Main.NotifyIcon1.Text)
    End Sub

    <Fact>
    Public Sub Timer2WarnsBelow30PercentOnlyWhileWarnMeIsChecked()
        Launch(1000, 290)
        Raise("Timer2_Tick")
        ' One balloon from Load at 29% and one from this tick.
        Assert.Equal(2, Balloons)
        Click(Main.chkWarn)
        Raise("Timer2_Tick")
        ' With Warn Me unchecked, the tick adds no balloon.
        Assert.Equal(2, Balloons)
        Click(Main.chkWarn)
        SetMemory(1000, 300)
        ' Timer1 refreshes the reading to exactly 30% before Timer2 ticks, and no balloon is
        ' expected at that level.
        Raise("Timer1_Tick")
        Raise("Timer2_Tick")
        Assert.Equal(2, Balloons)
    End Sub

    <Fact>
    Public Sub StartWithWindowsClickRemovesAndAddsTheRunValue()
        Launch(1000, 500)
        Click(Main.chkAutoStart)
        ' Unchecking removes the Run value and saves "0".
        Assert.Null(RunValue())
        Assert.Equal("0", Setting("Start With Windows"))
        Click(Main.chkAutoStart)
        Assert.Equal(Application.ExecutablePath, RunValue())
        Assert.Equal("1", Setting("Start With Windows"))
        ' With the value already gone, the unchecked state is still saved.
        Registry.CurrentUser.OpenSubKey(RunKey, True).DeleteValue("RAM Monitor")
        Click(Main.chkAutoStart)
        Assert.Equal("0", Setting("Start With Windows"))
    End Sub

    <Fact>
    Public Sub WarnMeClickSavesTheSetting()
        Launch(1000, 500)
        Click(Main.chkWarn)
        Assert.Equal("0", Setting("Warning"))
        Click(Main.chkWarn)
        Assert.Equal("1", Setting("Warning"))
    End Sub

    <Fact>
    Public Sub ShowMainWindowAtStartupChangeSavesTheSetting()
        Launch(1000, 500)
        ' Setting Checked directly raises CheckedChanged but not Click.
        Main.chkShow.Checked = True
        Assert.Equal("1", Setting("ShowAtStartup"))
    End Sub

    <Fact>
    Public Sub StayOnTopSetsTopMost()
        Launch(1000, 500)
        Main.chkTop.Checked = True
        Assert.True(Main.TopMost)
        Main.chkTop.Checked = False
        Assert.False(Main.TopMost)
    End Sub

    <Fact>
    Public Sub MinimizingHidesIntoTheTrayAndTheTrayBringsTheWindowBack()
        Launch(1000, 500, Later:=True)
        ' The icon is hidden first so the later assertion shows that Resize makes it visible
        ' again.
        Main.NotifyIcon1.Visible = False
        ' Load has already minimized this later launch, so raising Resize mimics the minimize.
        Raise("frmMain_Resize")
        Assert.False(Main.ShowInTaskbar)
        Assert.True(Main.NotifyIcon1.Visible)
        Main.ShowMainWindowToolStripMenuItem.PerformClick()
        Assert.Equal(FormWindowState.Normal, Main.WindowState)
        Assert.True(Main.ShowInTaskbar)
        Main.WindowState = FormWindowState.Minimized
        Raise("frmMain_Resize")
        ' A left double-click on the tray icon, with a click count of 2, restores the window the
        ' same way as the menu item does.
        Raise("NotifyIcon1_MouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
        Assert.Equal(FormWindowState.Normal, Main.WindowState)
        Assert.True(Main.ShowInTaskbar)
    End Sub

End Class
