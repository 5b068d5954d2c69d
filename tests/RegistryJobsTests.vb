Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' The jobs on the registry: lists, moving and writing start types, reload, closing, export, import,
''' and the rules they rest on.
''' </summary>
Public Class RegistryJobsTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test starts on a window that Ui.Open shows
    ''' after putting back the sample registry and default settings; tests that reopen the window
    ''' assign it here so Dispose closes that one.
    ''' </summary>
    Private main As Form_Services = Ui.Open()

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.Close(main)
    End Sub

    <Fact>
    Public Sub Start_lists_each_service_by_its_start_type()
        ' Start values place the services: 2 in automatic, 3 in manual, 4 in disabled. Each list
        ' is compared in order, so items appear sorted by text regardless of case, which puts
        ' my_agent before Windows Search.
        Assert.Equal({"DHCP Client", "Print Spooler", "Sync Host", "Windows Event Log"}, Ui.Names(main.ListView_auto))
        Assert.Equal({"@%SystemRoot%\system32\CDPSvc.dll,-100", "Background Intelligent Transfer Service", "my_agent", "Windows Search"}, Ui.Names(main.ListView_manual))
        Assert.Equal({"Fax", "Remote Registry"}, Ui.Names(main.ListView_disabled))
    End Sub

    <Fact>
    Public Sub Clicking_a_service_shows_its_description_and_hovering_shows_its_key_name()
        Ui.Run(Sub()
                   Dim bits = Ui.Item(main.ListView_manual, "Background Intelligent Transfer Service")
                   Ui.Press(main.ListView_manual, MouseButtons.Left, bits.Text)
                   ' Ui.Press only selects and raises mouse down and up, so the click that makes
                   ' the form show a description is raised on its own.
                   Ui.Raise(main.ListView_manual, "OnMouseClick", Ui.Mouse(MouseButtons.Left))
                   ' The label shows the Description value of the service's key as the
                   ' Win32_Service query returns it; the tooltip set on hover carries the key
                   ' name, not the display name.
                   Assert.Equal("Transfers files in the background using idle network bandwidth.", main.Label_Description.Text)
                   Ui.Raise(main.ListView_manual, "OnItemMouseHover", New ListViewItemMouseHoverEventArgs(bits))
                   Assert.Equal("bits", bits.ToolTipText)

                   Ui.Press(main.ListView_manual, MouseButtons.Left, "Windows Search")
                   Ui.Raise(main.ListView_manual, "OnMouseClick", Ui.Mouse(MouseButtons.Left))
                   Assert.Equal("Windows Search", main.Label_Description.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub Moved_services_are_written_into_the_registry_on_accept()
        Dim shown = Ui.Answering(Sub()
                                     ' Both items travel in one drop. The background colour marks
                                     ' the list an item was moved into: LightGreen for manual,
                                     ' LightBlue for disabled, MistyRose for automatic.
                                     Ui.Drag(main.ListView_auto, main.ListView_manual, "DHCP Client", "Print Spooler")
                                     Assert.Equal(Color.LightGreen, Ui.Item(main.ListView_manual, "Print Spooler").BackColor)
                                     Assert.Null(Ui.Item(main.ListView_auto, "DHCP Client"))
                                     Ui.Drag(main.ListView_manual, main.ListView_disabled, "DHCP Client")
                                     Assert.Equal(Color.LightBlue, Ui.Item(main.ListView_disabled, "DHCP Client").BackColor)
                                     Ui.Drag(main.ListView_disabled, main.ListView_auto, "Fax")
                                     Assert.Equal(Color.MistyRose, Ui.Item(main.ListView_auto, "Fax").BackColor)
                                     main.Button_accept_changes.PerformClick()
                                 End Sub, Ui.Ok)
        ' Three, not four, though four drops were made: DHCP Client is counted once, and its final
        ' list, disabled, is written as Start 4. StartInFile reads the scratch registry's file, so
        ' the values reached disk.
        Assert.Equal({"3 Service(s) changed successfully!"}, shown)
        Assert.Equal(4, Ui.StartInFile("dhcp"))
        Assert.Equal(3, Ui.StartInFile("spooler"))
        Assert.Equal(2, Ui.StartInFile("fax"))

        ' Accepting clears what was pending, so a second accept finds nothing to write.
        Assert.Equal({"No services changed!"}, Ui.Answering(Sub() main.Button_accept_changes.PerformClick(), Ui.Ok))
    End Sub

    <Fact>
    Public Sub Reload_drops_pending_moves_and_reads_the_registry_again()
        Ui.Run(Sub()
                   main.ToolStripMenuItem_Filter.PerformClick()
                   main.TextBox_FilterManual.Text = "win"
                   Ui.Drag(main.ListView_auto, main.ListView_manual, "DHCP Client")
                   ' Opened by the path the form reads, trailing backslash included, since under
                   ' Mono only keys of the same path share values; closing writes the files. The
                   ' window learns of Fax's Start 3 only by reading the registry again.
                   Dim fax = Registry.LocalMachine.OpenSubKey(Ui.ServicesPath & "fax\", True)
                   fax.SetValue("Start", 3)
                   fax.Close()
                   main.Button_Reload.PerformClick()
               End Sub)
        ' The pending move of DHCP Client is gone and Fax sits in manual, so reload took its lists
        ' from the registry alone and emptied the filter.
        Assert.Contains("DHCP Client", Ui.Names(main.ListView_auto))
        Assert.Equal({"@%SystemRoot%\system32\CDPSvc.dll,-100", "Background Intelligent Transfer Service", "Fax", "my_agent", "Windows Search"}, Ui.Names(main.ListView_manual))
        Assert.Equal("", main.TextBox_FilterManual.Text)
        Assert.Equal({"No services changed!"}, Ui.Answering(Sub() main.Button_accept_changes.PerformClick(), Ui.Ok))
    End Sub

    <Fact>
    Public Sub Closing_with_pending_moves_asks_whether_to_write_them()
        Ui.Run(Sub() Ui.Drag(main.ListView_auto, main.ListView_manual, "DHCP Client"))
        ' Cancel on the question closes without writing, so DHCP Client keeps Start 2.
        Ui.Close(main, Ui.Cancel)
        Assert.Equal({"You have unsaved changes. Would you like to write your changes into the Registry?"}, Ui.Shown)
        Assert.Equal(2, Ui.StartInFile("dhcp"))

        ' A fresh open puts the sample registry back; this time OK writes DHCP Client as manual,
        ' Start 3.
        main = Ui.Open()
        Ui.Run(Sub() Ui.Drag(main.ListView_auto, main.ListView_manual, "DHCP Client"))
        Ui.Close(main, Ui.Ok)
        Assert.Equal(3, Ui.StartInFile("dhcp"))
    End Sub

    <Fact>
    Public Sub Export_writes_the_services_of_one_start_type()
        ' GetTempFileName creates the file, so it is deleted to let the cancelled save be checked
        ' by the file's absence.
        Dim file = Path.GetTempFileName()
        IO.File.Delete(file)
        Ui.Answering(Sub() main.ToolStripMenuItem_Export_auto.PerformClick(), Ui.Cancel)
        Assert.False(IO.File.Exists(file))

        Ui.Answering(Sub() main.ToolStripMenuItem_Export_auto.PerformClick(), Ui.FileName(file))
        Dim xml = XDocument.Load(file)
        ' The four automatic services appear by key name; they are sorted before comparing, so
        ' their order in the file is not checked.
        Assert.Equal({"dhcp", "eventlog", "onesyncsvc", "spooler"}, xml.Descendants("subkeyname").Select(Function(e) e.Value).OrderBy(Function(n) n))
        Assert.Equal({"subkeyname", "displayname", "startparam", "regkey", "index"}, xml.Root.Elements().First().Elements().Select(Function(e) e.Name.LocalName))
        Assert.Equal("4 Service(s) successfully exported!", main.Label_Description.Text)

        IO.File.Delete(file)
        Ui.Answering(Sub() main.ToolStripMenuItem_Export_all.PerformClick(), Ui.FileName(file))
        ' The sample's lists hold 4 + 4 + 2 = 10 services, so exporting all writes ten.
        Assert.Equal(10, XDocument.Load(file).Descendants("subkeyname").Count())
    End Sub

    <Fact>
    Public Sub Import_shows_a_file_of_start_types_and_accept_writes_them()
        Dim file = Path.GetTempFileName()
        Using writer As New StreamWriter(file)
            ' dhcp goes to disabled (4), bits to automatic (2), and gone has no key in the
            ' registry.
            Dim services As New List(Of ClsService) From {
                New ClsService With {.subkeyname = "dhcp", .startparam = 4},
                New ClsService With {.subkeyname = "bits", .startparam = 2},
                New ClsService With {.subkeyname = "gone", .startparam = 3}}
            Call New XmlSerializer(GetType(List(Of ClsService))).Serialize(writer, services)
        End Using
        Ui.Run(Sub()
                   main.ToolStripMenuItem_Filter.PerformClick()
                   main.TextBox_FilterAutomatic.Text = "HOST"
               End Sub)
        Ui.Answering(Sub() main.ToolStripMenuItem_Import.PerformClick(), Ui.FileName(file))
        Ui.Run(Sub() main.Button_ResetFilter_Auto.PerformClick())
        ' After import the lists hold only the services named in the file, each under its imported
        ' start type; gone appears nowhere and manual stays empty, even with the earlier filter
        ' reset.
        Assert.Equal({"Background Intelligent Transfer Service"}, Ui.Names(main.ListView_auto))
        Assert.Equal({"DHCP Client"}, Ui.Names(main.ListView_disabled))
        Assert.Empty(Ui.Names(main.ListView_manual))
        ' All three entries of the file are counted as imported, gone included.
        Assert.StartsWith("3 Service(s) successfully imported.", main.Label_Description.Text)

        ' Only dhcp and bits are written; gone has no key, so the message counts two.
        Assert.Equal({"2 Service(s) changed successfully!"}, Ui.Answering(Sub() main.Button_accept_changes.PerformClick(), Ui.Ok))
        Assert.Equal(4, Ui.StartInFile("dhcp"))
        Assert.Equal(2, Ui.StartInFile("bits"))

        IO.File.WriteAllText(file, "<services><service/></services>")
        ' A root other than the serializer's ArrayOfClsService makes the load fail; the answers
        ' are the path for the open dialog, then OK for the error box that names Xml_load.
        Dim shown = Ui.Answering(Sub() main.ToolStripMenuItem_Import.PerformClick(), Ui.FileName(file), Ui.Ok)
        Assert.EndsWith("Errorsource: Xml_load()", shown.Last())
        Assert.Equal({"DHCP Client"}, Ui.Names(main.ListView_disabled))
    End Sub

    <Fact>
    Public Sub Closing_after_an_import_asks_whether_to_write_it()
        Dim file = Path.GetTempFileName()
        IO.File.WriteAllText(file, "<ArrayOfClsService><ClsService><subkeyname>fax</subkeyname><startparam>3</startparam></ClsService></ArrayOfClsService>")
        Ui.Answering(Sub() main.ToolStripMenuItem_Import.PerformClick(), Ui.FileName(file))
        ' An import counts as unsaved changes: closing asks, and OK writes Fax as manual, Start 3.
        Ui.Close(main, Ui.Ok)
        Assert.Equal(3, Ui.StartInFile("fax"))
    End Sub

    <Fact>
    Public Sub Only_win32_services_with_automatic_manual_or_disabled_starts_are_listed()
        ' Closing disposes the window, so Open makes a new default instance that reads the keys
        ' prepare adds after the registry reset.
        Ui.Close(main)
        main = Ui.Open(prepare:=Sub()
                                    ' bootsvc has Start 1 and badstart Start 5, neither automatic,
                                    ' manual nor disabled; kernel15 has Type 15, below 16; plain
                                    ' meets every condition and is listed.
                                    Ui.AddService("bootsvc", 16, 1, "Boot Service")
                                    Ui.AddService("badstart", 32, 5, "Bad Start")
                                    Ui.AddService("kernel15", 15, 2, "Kernel Fifteen")
                                    Ui.AddService("bar", 16, 2, "Bar_x")
                                    Ui.AddService("plain", 16, 2, "Plain")
                                End Sub)
        Dim all = Ui.Names(main.ListView_auto).Concat(Ui.Names(main.ListView_manual)).Concat(Ui.Names(main.ListView_disabled)).ToList()
        Assert.Contains("Plain", all)
        Assert.Contains("my_agent", all)
        Assert.Contains("Sync Host", all)
        For Each dropped In {"Boot Service", "Bad Start", "Kernel Fifteen", "Bar_x", "Sync Host_4f2a1", "Microsoft USB PRINTER Class"}
            Assert.DoesNotContain(dropped, all)
        Next
    End Sub

    <Fact>
    Public Sub An_indirect_name_takes_the_description_that_wmi_gives()
        Ui.Run(Sub()
                   Ui.Press(main.ListView_manual, MouseButtons.Left, "@%SystemRoot%\system32\CDPSvc.dll,-100")
                   Ui.Raise(main.ListView_manual, "OnMouseClick", Ui.Mouse(MouseButtons.Left))
               End Sub)
        ' The label holds the Description value as the Win32_Service query returns it, not a text
        ' looked up from the display name.
        Assert.Equal("@%SystemRoot%\system32\CDPSvc.dll,-101", main.Label_Description.Text)
    End Sub

    <Fact>
    Public Sub A_service_moved_back_to_its_start_type_is_not_counted()
        Dim shown = Ui.Answering(Sub()
                                     Ui.Drag(main.ListView_auto, main.ListView_manual, "DHCP Client")
                                     Ui.Drag(main.ListView_manual, main.ListView_auto, "DHCP Client")
                                     main.Button_accept_changes.PerformClick()
                                 End Sub, Ui.Ok)
        ' The message box says no services changed while the status label still reports a count of
        ' zero; both texts are checked.
        Assert.Equal({"No services changed!"}, shown)
        Assert.Equal("0 Service(s) changed successfully!", main.Label_Description.Text)
    End Sub
End Class
