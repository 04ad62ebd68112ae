''' <summary>
''' Monitors physical memory from the tray. The load handler runs first-run setup, applies stored
''' options, and measures total and free megabytes to fill two bars, two labels and a color band.
''' Timer1 repeats that measurement to keep the display, tray icon and tooltip current, and Timer2
''' raises a low-memory balloon from the Percent that Timer1 or the load handler last stored.
''' Options are read and written with GetSetting/SaveSetting under the product name, and the
''' autostart option also adds or removes a value under the current user's Run key. Minimizing moves
''' the form to the tray, and the tray double-click or the menu item restores it.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' Whole megabytes, so the progress bars and labels share one unit and FreeRAM stays within
    ''' 0..TotalRAM.
    ''' </summary>
    Dim FreeRAM As UInt32
    Dim TotalRAM As UInt32
    ''' <summary>
    ''' Share of memory that is available, not used, rounded to a whole number. Load and Timer1
    ''' write it and Timer2 reads it, so it drives the colors, icons and warnings alike.
    ''' </summary>
    Dim Percent As UInt32
    Dim RegKey As Microsoft.Win32.RegistryKey
    ''' <summary>
    ''' These settings hold the strings as read back; an empty string means the option was never
    ''' saved.
    ''' </summary>
    Dim AutoStart As String
    Dim Warning As String
    Dim SAS As String
    Dim FirstRun As String


    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' FirstRun keeps the value read before setup, so the later minimize check still sees the
        ' pre-setup value on the very first run.
        FirstRun = GetSetting(My.Application.Info.ProductName, "Others", "FirstRun", "")
        If FirstRun <> "1" Then
            ' The first run registers autostart unconditionally, whatever the checkbox shows.
            RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
            RegKey.SetValue("RAM Monitor", Application.ExecutablePath)
            RegKey.Close()
            ' The CheckState enum converts to its number, so the stored setting is "1" or "0" from
            ' the designer's initial check state.
            SaveSetting(My.Application.Info.ProductName, "Options", "Start With Windows", chkAutoStart.CheckState)
            SaveSetting(My.Application.Info.ProductName, "Others", "FirstRun", "1")
            ' Restores the window and taskbar button so the first run is shown to the user.
            ShowMainWindowToolStripMenuItem.PerformClick()
        End If

        'Getting Options...
        AutoStart = GetSetting(My.Application.Info.ProductName, "Options", "Start With Windows", "")
        ' Only an explicit "0" unchecks the box; a missing setting leaves the designer state.
        If AutoStart = "0" Then
            chkAutoStart.Checked = False
        End If

        Warning = GetSetting(My.Application.Info.ProductName, "Options", "Warning", "")
        If Warning = "0" Then
            chkWarn.Checked = False
        End If

        'Initializing...
        TotalRAM = My.Computer.Info.TotalPhysicalMemory \ 1024 \ 1024
        ' Both bars span the whole memory in megabytes, so free plus used always equals the
        ' maximum.
        AvailableRAMBar.Maximum = TotalRAM
        UsedRAMBar.Maximum = TotalRAM
        RAM.Text = TotalRAM & " Megabytes"
        FreeRAM = My.Computer.Info.AvailablePhysicalMemory \ 1024 \ 1024
        ' Used share first. Example: TotalRAM 8192 and FreeRAM 2048 give 6144 * 100 = 614400.
        Percent = (TotalRAM - FreeRAM) * 100
        ' "/" yields a Double that is rounded back into UInt32. Continuing the example, 614400 /
        ' 8192 = 75, so the next step leaves Percent at 25 available.
        Percent = Percent / TotalRAM
        Percent = 100 - Percent

        'Filling...
        AvailableRAMBar.Value = FreeRAM
        AvailableRAM.Text = FreeRAM & " Megabytes (" & Percent & "%)"
        UsedRAMBar.Value = TotalRAM - FreeRAM
        UsedRAM.Text = TotalRAM - FreeRAM & " Megabytes (" & 100 - Percent & "%)"

        ' The bands are 40 and up green, 30 to 39 orange-red, and 29 or less red. At load the red
        ' band shows a balloon even when chkWarn is unchecked.
        Select Case Percent
            Case Is >= 40
                AvailableRAM.ForeColor = System.Drawing.Color.Green
                UsedRAM.ForeColor = System.Drawing.Color.Green
            Case Is > 29
                AvailableRAM.ForeColor = System.Drawing.Color.OrangeRed
                UsedRAM.ForeColor = System.Drawing.Color.OrangeRed
            Case Is <= 29
                AvailableRAM.ForeColor = System.Drawing.Color.Red
                UsedRAM.ForeColor = System.Drawing.Color.Red
                NotifyIcon1.ShowBalloonTip(3000, "Warning...", "Very Low Available Memory... (" & Percent & "%)", ToolTipIcon.Warning)
        End Select

        'Show At Startup??
        SAS = GetSetting(My.Application.Info.ProductName, "Options", "ShowAtStartup", "")
        ' Later runs start minimized unless ShowAtStartup is "1". The first run skips minimizing
        ' because FirstRun still holds its pre-setup value.
        If SAS = "1" Then
            chkShow.Checked = True
        Else
            chkShow.Checked = False
            If FirstRun = "1" Then
                Me.WindowState = FormWindowState.Minimized
            End If
        End If

        'Choosing Tray Icon...
        If WindowState = FormWindowState.Minimized Then
            ' The tray icon is chosen here only when starting minimized. Icons go in ten-point
            ' steps, rounding down, so 57% selects ram50.ico.
            Select Case Percent
                Case Is >= 90
                    Dim NI As New System.Drawing.Icon(System.AppDomain.CurrentDomain.BaseDirectory & "ram90.ico")
                    NotifyIcon1.Icon = NI
                Case Is >= 80
                    Dim NI As New System.Drawing.Icon(System.AppDomain.CurrentDomain.BaseDirectory & "ram80.ico")
                    NotifyIcon1.Icon = NI
                Case Is >= 70
                    Dim NI As New System.Drawing.Icon(System.AppDomain.CurrentDomain.BaseDirectory & "ram70.ico")
                    NotifyIcon1.Icon = NI
                Case Is >= 60
                    Dim NI As New System.Drawing.Icon(System.AppDomain.CurrentDomain.BaseDirectory & "ram60.ico")
                    NotifyIcon1.Icon = NI
                Case Is >= 50
                    Dim NI As New System.Drawing.Icon(System.AppDomain.CurrentDomain.BaseDirectory & "ram50.ico")
                    NotifyIcon1.Icon = NI
                Case Is >= 40
                    Dim NI As New System.Drawing.Icon(System.AppDomain.CurrentDomain.BaseDirectory & "ram40.ico")
                    NotifyIcon1.Icon = NI
                Case Is >= 30
                    Dim NI As New System.Drawing.Icon(System.AppDomain.CurrentDomain.BaseDirectory & "ram30.ico")
                    NotifyIcon1.Icon = NI
                    ' At exactly 30% a balloon is shown, and in the lower bands one is always
                    ' shown.
                    If Percent = 30 Then
                        NotifyIcon1.ShowBalloonTip(3000, "Warning...", "Very Low Available Memory... (" & Percent & "%)", ToolTipIcon.Warning)
                    End If
                Case Is >= 20
                    Dim NI As New System.Drawing.Icon(System.AppDomain.CurrentDomain.BaseDirectory & "ram20.ico")
                    NotifyIcon1.Icon = NI
                    NotifyIcon1.ShowBalloonTip(3000, "Warning...", "Very Low Available Memory... (" & Percent & "%)", ToolTipIcon.Warning)
                Case Is >= 10
                    Dim NI As New System.Drawing.Icon(System.AppDomain.CurrentDomain.BaseDirectory & "ram10.ico")
                    NotifyIcon1.Icon = NI
                    NotifyIcon1.ShowBalloonTip(3000, "Warning...", "Very Low Available Memory... (" & Percent & "%)", ToolTipIcon.Warning)
                ' UInt32 cannot be negative, so this case takes every value left over.
                Case Is >= 0
                    Dim NI As New System.Drawing.Icon(System.AppDomain.CurrentDomain.BaseDirectory & "ram0.ico")
                    NotifyIcon1.Icon = NI
                    NotifyIcon1.ShowBalloonTip(3000, "Warning...", "Very Low Available Memory... (" & Percent & "%)", ToolTipIcon.Warning)
            End Select
        End If

        NotifyIcon1.Text = "RAM Monitor - Available Memory: " & FreeRAM & " MB" & " (" & Percent & "%)"
    End Sub

    ''' <summary>
    ''' Repeats the load measurement each tick. TotalRAM is not re-read, so the bar maximums stay as
    ''' they were set at load.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        FreeRAM = My.Computer.Info.AvailablePhysicalMemory \ 1024 \ 1024
        Percent = (TotalRAM - FreeRAM) * 100
        Percent = Percent / TotalRAM
        Percent = 100 - Percent

        AvailableRAMBar.Value = FreeRAM
        AvailableRAM.Text = FreeRAM & " Megabytes (" & Percent & "%)"
        UsedRAMBar.Value = TotalRAM - FreeRAM
        UsedRAM.Text = TotalRAM - FreeRAM & " Megabytes (" & 100 - Percent & "%)"

        Select Case Percent
            Case Is >= 40
                AvailableRAM.ForeColor = System.Drawing.Color.Green
                UsedRAM.ForeColor = System.Drawing.Color.Green
            Case Is > 29
                AvailableRAM.ForeColor = System.Drawing.Color.OrangeRed
                UsedRAM.ForeColor = System.Drawing.Color.OrangeRed
            Case Is <= 29
                AvailableRAM.ForeColor = System.Drawing.Color.Red
                UsedRAM.ForeColor = System.Drawing.Color.Red
        End Select

        'Choosing Tray Icon... The icon it replaces is disposed below, as each tick loads a new one.
        Dim OldIcon As System.Drawing.Icon = NotifyIcon1.Icon
        ' Unlike at load, this runs whether or not the form is minimized and shows no balloons;
        ' repeated warnings come from Timer2.
        Select Case Percent
            Case Is >= 90
                Dim NI As New System.Drawing.Icon(System.AppDomain.CurrentDomain.BaseDirectory & "ram90.ico")
                NotifyIcon1.Icon = NI
            Case Is >= 80
                Dim NI As New System.Drawing.Icon(System.AppDomain.CurrentDomain.BaseDirectory & "ram80.ico")
                NotifyIcon1.Icon = NI
            Case Is >= 70
                Dim NI As New System.Drawing.Icon(System.AppDomain.CurrentDomain.BaseDirectory & "ram70.ico")
                NotifyIcon1.Icon = NI
            Case Is >= 60
                Dim NI As New System.Drawing.Icon(System.AppDomain.CurrentDomain.BaseDirectory & "ram60.ico")
                NotifyIcon1.Icon = NI
            Case Is >= 50
                Dim NI As New System.Drawing.Icon(System.AppDomain.CurrentDomain.BaseDirectory & "ram50.ico")
                NotifyIcon1.Icon = NI
            Case Is >= 40
                Dim NI As New System.Drawing.Icon(System.AppDomain.CurrentDomain.BaseDirectory & "ram40.ico")
                NotifyIcon1.Icon = NI
            Case Is >= 30
                Dim NI As New System.Drawing.Icon(System.AppDomain.CurrentDomain.BaseDirectory & "ram30.ico")
                NotifyIcon1.Icon = NI
            Case Is >= 20
                Dim NI As New System.Drawing.Icon(System.AppDomain.CurrentDomain.BaseDirectory & "ram20.ico")
                NotifyIcon1.Icon = NI
            Case Is >= 10
                Dim NI As New System.Drawing.Icon(System.AppDomain.CurrentDomain.BaseDirectory & "ram10.ico")
                NotifyIcon1.Icon = NI
            Case Is >= 0
                Dim NI As New System.Drawing.Icon(System.AppDomain.CurrentDomain.BaseDirectory & "ram0.ico")
                NotifyIcon1.Icon = NI
        End Select
        If OldIcon IsNot Nothing Then OldIcon.Dispose()

        NotifyIcon1.Text = "RAM Monitor - Available Memory: " & FreeRAM & " MB" & " (" & Percent & "%)"
    End Sub

    Private Sub frmMain_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Only minimizing is handled here. The tray icon stays visible after the window is
        ' restored, and the taskbar button returns through the menu handler.
        If WindowState = FormWindowState.Minimized Then
            ShowInTaskbar = False
            NotifyIcon1.Visible = True
        End If
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' The strict "< 30" means exactly 30% gets no repeated warning here, though the load
        ' handler shows one for it.
        If Percent < 30 Then
            If chkWarn.Checked = True Then
                NotifyIcon1.ShowBalloonTip(3000, "Warning...", "Very Low Available Memory... (" & Percent & "%)", ToolTipIcon.Warning)
            End If
        End If
    End Sub

    Private Sub chkAutoStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoStart.Click

        ' Click is raised after the box toggles, so Checked already holds the new state.
        If chkAutoStart.Checked = True Then
            'Create...
            RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
            RegKey.SetValue("RAM Monitor", Application.ExecutablePath)
            RegKey.Close()
            ' The setting is written only after the registry change has gone through.
            SaveSetting(My.Application.Info.ProductName, "Options", "Start With Windows", chkAutoStart.CheckState)
        Else
            'Remove...
            Try
                ' A value already removed outside the program is no error, so the setting is still saved.
                RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
                RegKey.DeleteValue("RAM Monitor", False)
                RegKey.Close()
                SaveSetting(My.Application.Info.ProductName, "Options", "Start With Windows", chkAutoStart.CheckState)
            Catch ex As Exception
                'Do Nothing
            End Try

        End If

    End Sub

    ''' <summary>
    ''' End stops the process at once, without closing forms or raising their closing events.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        End
    End Sub

    Private Sub chkWarn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWarn.Click
        ' Click comes only from the user, so the programmatic uncheck during load does not rewrite
        ' this setting.
        SaveSetting(My.Application.Info.ProductName, "Options", "Warning", chkWarn.CheckState)
    End Sub

    Private Sub ShowMainWindowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowMainWindowToolStripMenuItem.Click
        ' Undoes what the Resize handler does on minimize. The tray double-click and first-run
        ' setup also go through here.
        Me.WindowState = FormWindowState.Normal
        ShowInTaskbar = True
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        End
    End Sub

    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        ' Reuses the menu item's handler so both ways of restoring behave the same.
        ShowMainWindowToolStripMenuItem.PerformClick()
    End Sub

    Private Sub chkTop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTop.CheckedChanged
        ' TopMost follows the checkbox directly and is not saved, so each run starts with the
        ' designer value.
        If chkTop.Checked = True Then
            Me.TopMost = True
        Else
            Me.TopMost = False
        End If
    End Sub

    Private Sub chkShow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShow.CheckedChanged
        ' CheckedChanged also fires when the load handler sets the box from the stored value, if
        ' that changes the state. It then writes back the same value.
        SaveSetting(My.Application.Info.ProductName, "Options", "ShowAtStartup", chkShow.CheckState)
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens the link through the shell with the default handler.
        Process.Start("http://tools.example")
    End Sub

    Private Sub cmdAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbout.Click
        ' Uses the default form instance, so repeated clicks show the same About window.
        frmAbout.Show()
    End Sub

End Class
