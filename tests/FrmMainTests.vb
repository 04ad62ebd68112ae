Imports System.Reflection
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Each test launches frmMain as the program does, on a registry of the tests' own that holds only the Run key
''' Windows always has, and with the memory that the test writes to /proc/meminfo (see run.sh).
''' </summary>
Public Class FrmMainTests
    Implements IDisposable

    Const RunKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
    Private Form As frmMain
    Private Balloons As Integer

    Public Sub New()
        Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE", False)
        Registry.CurrentUser.CreateSubKey(RunKey).Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each Open As Form In Application.OpenForms.Cast(Of Form).ToList()
            Open.Dispose()
        Next
    End Sub

    Private Shared Sub SetMemory(ByVal TotalMB As Integer, ByVal AvailableMB As Integer)
        IO.File.WriteAllText("/proc/meminfo", "MemTotal: " & TotalMB * 1024 & " kB" & vbLf & "MemAvailable: " & AvailableMB * 1024 & " kB" & vbLf)
    End Sub

    ''' <summary>Starts frmMain; a later launch finds FirstRun saved.</summary>
    Private Sub Launch(ByVal TotalMB As Integer, ByVal AvailableMB As Integer, Optional ByVal Later As Boolean = False)
        SetMemory(TotalMB, AvailableMB)
        If Later Then SaveSetting(My.Application.Info.ProductName, "Others", "FirstRun", "1")
        Form = New frmMain
        AddHandler Form.NotifyIcon1.BalloonTipShown, Sub() Balloons += 1
        Form.Show()
    End Sub

    Private Shared Function Setting(ByVal Key As String) As String
        Return GetSetting(My.Application.Info.ProductName, "Options", Key)
    End Function

    Private Shared Function RunValue() As Object
        Return Registry.CurrentUser.OpenSubKey(RunKey).GetValue("RAM Monitor")
    End Function

    ''' <summary>Calls one of frmMain's event handlers as its event would.</summary>
    Private Sub Raise(ByVal Handler As String, Optional ByVal e As EventArgs = Nothing)
        GetType(frmMain).GetMethod(Handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, {Form, If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>A user's click: it toggles the box, then raises Click.</summary>
    Private Shared Sub Click(ByVal Box As CheckBox)
        GetType(CheckBox).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Box, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub FirstLaunchShowsMemoryAndRegistersTheProgram()
        Launch(8192, 2048)
        Assert.Equal("8192 Megabytes", Form.RAM.Text)
        Assert.Equal("2048 Megabytes (25%)", Form.AvailableRAM.Text)
        Assert.Equal("6144 Megabytes (75%)", Form.UsedRAM.Text)
        Assert.Equal({2048, 6144}, {Form.AvailableRAMBar.Value, Form.UsedRAMBar.Value})
        Assert.Equal("RAM Monitor - Available Memory: 2048 MB (25%)", Form.NotifyIcon1.Text)
        Assert.Equal(FormWindowState.Normal, Form.WindowState)
        Assert.Equal(Application.ExecutablePath, RunValue())
        Assert.Equal("1", GetSetting(My.Application.Info.ProductName, "Others", "FirstRun"))
        Assert.Equal("1", Setting("Start With Windows"))
    End Sub

    <Fact>
    Public Sub AboutOpensFrmAboutWithTheVersionAndOkClosesIt()
        Launch(1000, 500)
        Form.cmdAbout.PerformClick()
        Dim About = Application.OpenForms.OfType(Of frmAbout).Single()
        Assert.Equal("Version " & My.Application.Info.Version.ToString, About.lblVersion.Text)
        About.cmdOK.PerformClick()
        Assert.True(About.IsDisposed)
        Form.cmdAbout.PerformClick()
        Assert.True(Application.OpenForms.OfType(Of frmAbout).Single().Visible)
    End Sub

End Class
