Imports System.Globalization
Imports System.IO
Imports System.Threading

''' <summary>
''' The jobs of the view and the menus: running services, filter, font size, language, the context
''' menu with its registry key, start and stop, about, status bar.
''' </summary>
Public Class ViewJobsTests
    Implements IDisposable

    ''' <summary>
    ''' Each test opens its own window on the sample registry and default settings; Restart and the
    ''' culture test replace it, and Dispose closes whichever is current.
    ''' </summary>
    Private main As Form_Services = Ui.Open()

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.Close(main)
    End Sub

    ''' <summary>
    ''' Closes the window and starts it again on the settings as saved.
    ''' </summary>
    Private Sub Restart()
        Ui.Close(main)
        ' Reload reads the settings back from storage, dropping values held only in memory, and
        ' Open without fresh keeps them and the registry, so only what the program saved survives.
        Global.ServicesSuite.My.MySettings.Default.Reload()
        main = Ui.Open(fresh:=False)
    End Sub

    ''' <summary>
    ''' Ticks or unticks "show running processes" as a click does.
    ''' </summary>
    Private Sub ShowRunning(show As Boolean)
        main.CheckBox_Running.Checked = show
        ' Raising OnMouseClick only fires the MouseClick event, so the tick is set by hand before
        ' it.
        Ui.Raise(main.CheckBox_Running, "OnMouseClick", Ui.Mouse(MouseButtons.Left))
    End Sub

    <Fact>
    Public Sub Running_services_are_coloured_and_the_choice_comes_back_at_the_next_start()
        Ui.Run(Sub()
                   ShowRunning(True)
                   ' DHCP Client is automatic and so running from the start, while Windows Search
                   ' is manual and not running; running services turn green.
                   Assert.Equal(Color.Green, Ui.Item(main.ListView_auto, "DHCP Client").ForeColor)
                   Assert.NotEqual(Color.Green, Ui.Item(main.ListView_manual, "Windows Search").ForeColor)
               End Sub)
        Restart()
        Ui.Run(Sub()
                   Assert.True(main.CheckBox_Running.Checked)
                   Assert.Equal(Color.Green, Ui.Item(main.ListView_auto, "DHCP Client").ForeColor)
                   ShowRunning(False)
                   Assert.Equal(Color.Black, Ui.Item(main.ListView_auto, "DHCP Client").ForeColor)
               End Sub)
        Restart()
        Assert.False(main.CheckBox_Running.Checked)
    End Sub

    Private Sub Type(box As TextBox, text As String)
        ' The box becomes the active control before its text changes, as it would when typed into.
        main.ActiveControl = box
        box.Text = text
    End Sub

    <Fact>
    Public Sub Filter_hides_the_items_of_a_list_that_do_not_contain_its_text()
        Ui.Run(Sub()
                   main.ToolStripMenuItem_Filter.PerformClick()
                   Assert.True(main.TextBox_FilterAutomatic.Visible)
                   Type(main.TextBox_FilterAutomatic, "HOST")
               End Sub)
        ' Filtering ignores case: HOST matches Sync Host.
        Assert.Equal({"Sync Host"}, Ui.Names(main.ListView_auto))
        Ui.Run(Sub() Type(main.TextBox_FilterManual, "win"))
        Assert.Equal({"Windows Search"}, Ui.Names(main.ListView_manual))
        ' Typing into the manual filter emptied the automatic one and brought its four services
        ' back.
        Assert.Equal("", main.TextBox_FilterAutomatic.Text)
        Assert.Equal(4, Ui.Names(main.ListView_auto).Length)
        Ui.Run(Sub() main.Button_ResetFilter_Manual.PerformClick())
        Assert.Equal(4, Ui.Names(main.ListView_manual).Length)
        Ui.Run(Sub() Type(main.TextBox_FilterDisabled, "fax"))
        Assert.Equal({"Fax"}, Ui.Names(main.ListView_disabled))
        ' Turning the filter off hides the boxes and shows every disabled service again.
        Ui.Run(Sub() main.ToolStripMenuItem_Filter.PerformClick())
        Assert.False(main.TextBox_FilterDisabled.Visible)
        Assert.Equal({"Fax", "Remote Registry"}, Ui.Names(main.ListView_disabled))
    End Sub

    <Fact>
    Public Sub Font_dialog_applies_size_and_boldness_at_once_and_the_next_start_keeps_them()
        Dim shown = Ui.Answering(Sub() main.ToolStripMenuItem_Font.PerformClick(),
                                 Sub(f)
                                     Dim settings = CType(f, Form_FontSettings)
                                     ' The answer works the dialog while it is still open: size
                                     ' and bold take effect on the main window before the dialog
                                     ' closes.
                                     settings.FontSizeNumericUpDown.Value = 14
                                     settings.FontBoldCheckBox.Checked = True
                                     Assert.Equal(14.0F, main.ListView_auto.Font.Size)
                                     settings.Close()
                                 End Sub)
        Assert.Equal({"Fontsize"}, shown)
        ' Size and bold reach lists, labels, description and check box alike.
        For Each shows As Control In {main.ListView_disabled, main.Label_manual, main.Label_Description, main.CheckBox_Running}
            Assert.Equal(14.0F, shows.Font.Size)
            Assert.True(shows.Font.Bold)
        Next
        Restart()
        Assert.Equal(14.0F, main.ListView_manual.Font.Size)
        Assert.True(main.Label_auto.Font.Bold)
    End Sub

    <Fact>
    Public Sub Language_switches_captions_and_the_messages_that_follow()
        Ui.Run(Sub() main.ToolStripMenuItem_German.PerformClick())
        ' The first twenty characters of the status text are the administrator caption without its
        ' answer.
        Assert.Equal({"Datei", "automatisch", "ist Administrator : "}, {main.ToolStripMenuItem_File.Text, main.Label_auto.Text, main.ToolStripStatusLabel1.Text.Substring(0, 20)})
        Assert.Equal({"Es wurden keine Dienste geändert!"}, Ui.Answering(Sub() main.Button_accept_changes.PerformClick(), Ui.Ok))
        ' The font dialog's caption follows the language too; Cancel closes it.
        Assert.Equal({"Schriftgröße"}, Ui.Answering(Sub() main.ToolStripMenuItem_Font.PerformClick(), Ui.Cancel))

        Ui.Run(Sub() main.ToolStripMenuItem_English.PerformClick())
        Assert.Equal({"File", "automatic", "Reload"}, {main.ToolStripMenuItem_File.Text, main.Label_auto.Text, main.ToolTip1.GetToolTip(main.Button_Reload)})
        Assert.Equal({"No services changed!"}, Ui.Answering(Sub() main.Button_accept_changes.PerformClick(), Ui.Ok))
    End Sub

    <Fact>
    Public Sub First_start_is_german_only_for_the_german_culture()
        Assert.Equal("File", main.ToolStripMenuItem_File.Text)
        Ui.Close(main)
        ' prepare runs on the UI thread after the settings reset, so the window opens under the
        ' German culture as a first start would.
        main = Ui.Open(prepare:=Sub() Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE"))
        ' The culture goes back to en-US so later tests start in English; the open window keeps
        ' its German captions.
        Ui.Run(Sub() Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US"))
        Assert.Equal("Datei", main.ToolStripMenuItem_File.Text)
    End Sub

    Private Shared Function Regedit() As Process
        ' Waits up to 100 × 50 ms, five seconds, for a process named regedit and returns the first
        ' found, or Nothing.
        For i = 1 To 100
            Dim running = Process.GetProcessesByName("regedit")
            If running.Length > 0 Then Return running(0)
            Thread.Sleep(50)
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub Open_registrykey_starts_regedit_at_the_key_of_the_one_selected_service()
        ' Under Mono the registry lives in files; this is the values file of the RegEdit applet
        ' key whose LastKey regedit opens at.
        Dim applet = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), ".mono", "registry", "CurrentUser", "software", "microsoft", "windows", "currentversion", "applets", "regedit", "values.xml")
        Ui.Run(Sub()
                   Ui.Press(main.ListView_auto, MouseButtons.Right, "DHCP Client", "Print Spooler")
                   ' With two services selected no context menu is offered; with one it is.
                   Assert.Null(main.ListView_auto.ContextMenuStrip)
                   Ui.Press(main.ListView_auto, MouseButtons.Right, "DHCP Client")
                   Assert.Same(main.ListviewContextMenuStrip, main.ListView_auto.ContextMenuStrip)
                   main.ToolStripMenuItem_jump_to_Registry.PerformClick()
               End Sub)
        Dim first = Regedit()
        Try
            Assert.NotNull(first)
            ' The angle brackets make the assert match the whole LastKey value, a lowercase
            ' HKEY_LOCAL_MACHINE path ending in a backslash.
            Assert.Contains(">HKEY_LOCAL_MACHINE\system\currentcontrolset\services\dhcp\<", File.ReadAllText(applet))

            Ui.Run(Sub()
                       Ui.Press(main.ListView_disabled, MouseButtons.Right, "Fax")
                       main.ToolStripMenuItem_jump_to_Registry.PerformClick()
                   End Sub)
            ' The regedit started for dhcp reads LastKey only once at start, so the second jump is
            ' expected to end it within five seconds and start another at fax.
            Assert.True(first.WaitForExit(5000))
            Assert.Contains(">HKEY_LOCAL_MACHINE\system\currentcontrolset\services\fax\<", File.ReadAllText(applet))
            Assert.NotNull(Regedit())
        Finally
            ' Any regedit left running is killed, so a later Regedit() call does not find a stale
            ' one.
            For Each running In Process.GetProcessesByName("regedit")
                running.Kill()
            Next
        End Try
    End Sub

    <Fact>
    Public Sub Start_and_stop_follow_the_service_and_change_its_state()
        Ui.Run(Sub()
                   ShowRunning(True)
                   Ui.Press(main.ListView_disabled, MouseButtons.Right, "Fax")
                   ' A disabled service offers neither Start nor Stop.
                   Assert.Equal({False, False}, {main.ToolStripMenuItem_Start.Enabled, main.ToolStripMenuItem_Stop.Enabled})
                   Ui.Press(main.ListView_auto, MouseButtons.Right, "DHCP Client")
                   Assert.Equal({False, True}, {main.ToolStripMenuItem_Start.Enabled, main.ToolStripMenuItem_Stop.Enabled})
                   main.ToolStripMenuItem_Stop.PerformClick()
                   ' Reload reads the status again; DHCP Client is then no longer green.
                   main.Button_Reload.PerformClick()
                   Assert.NotEqual(Color.Green, Ui.Item(main.ListView_auto, "DHCP Client").ForeColor)

                   Ui.Press(main.ListView_auto, MouseButtons.Right, "DHCP Client")
                   Assert.Equal({True, False}, {main.ToolStripMenuItem_Start.Enabled, main.ToolStripMenuItem_Stop.Enabled})
                   ' ServiceController keeps the running set in a shared field for the whole
                   ' process, so a stop would last into later tests; starting again restores the
                   ' running state.
                   main.ToolStripMenuItem_Start.PerformClick()
                   main.Button_Reload.PerformClick()
                   Assert.Equal(Color.Green, Ui.Item(main.ListView_auto, "DHCP Client").ForeColor)
               End Sub)
    End Sub

    <Fact>
    Public Sub About_shows_the_program_and_ok_closes_it()
        Dim about As Form_AboutBox = Nothing
        Dim shown = Ui.Answering(Sub() main.ToolStripMenuItem_About.PerformClick(),
                                 Sub(f)
                                     ' Ui hands the open dialog to this answer, which keeps it for
                                     ' the checks after it closes.
                                     about = CType(f, Form_AboutBox)
                                     about.OKButton.PerformClick()
                                 End Sub)
        ' The recorded caption is the dialog's title, which the load handler also puts in the
        ' product label.
        Assert.Equal({about.LabelProductName.Text}, shown)
        Assert.StartsWith("Version ", about.LabelVersion.Text)
        ' OK is expected to leave the dialog disposed, not just hidden.
        Assert.True(about.IsDisposed)
    End Sub

    <Fact>
    Public Sub Status_bar_shows_the_hint_over_a_list_and_the_administrator_state_after()
        Ui.Run(Sub() Ui.Raise(main.ListView_manual, "OnMouseHover", EventArgs.Empty))
        ' Hovering over a list replaces the status text with the drag-and-drop hint.
        Assert.StartsWith("You can move items per Drag and Drop", main.ToolStripStatusLabel1.Text)
        Ui.Run(Sub() Ui.Raise(main.ListView_manual, "OnMouseLeave", EventArgs.Empty))
        ' Leaving the list puts back the administrator state, Yes or No depending on the account
        ' the tests run under.
        Assert.Matches("^is Administrator : (Yes|No)$", main.ToolStripStatusLabel1.Text)
    End Sub
End Class
