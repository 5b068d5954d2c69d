Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' The jobs on the registry: lists, moving and writing start types, reload, closing, export, import,
''' and the rules they rest on.
''' </summary>
Public Class RegistryJobsTests
    Implements IDisposable

    Private main As Form_Services = Ui.Open()

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.Close(main)
    End Sub

    <Fact>
    Public Sub Start_lists_each_service_by_its_start_type()
        Assert.Equal({"DHCP Client", "Print Spooler", "Sync Host", "Windows Event Log"}, Ui.Names(main.ListView_auto))
        Assert.Equal({"@%SystemRoot%\system32\CDPSvc.dll,-100", "Background Intelligent Transfer Service", "my_agent", "Windows Search"}, Ui.Names(main.ListView_manual))
        Assert.Equal({"Fax", "Remote Registry"}, Ui.Names(main.ListView_disabled))
    End Sub
End Class
