' Stand-in for the Windows service control manager, which this machine lacks; compiled into the
' program only where the build is not on Windows. It answers from the service database that
' Windows keeps in the registry, HKLM\SYSTEM\CurrentControlSet\Services, and keeps each service's
' running or stopped state itself: the automatic services run from its first answer on, as they
' do once Windows has started.
Imports Microsoft.Win32

Namespace Global.System.ServiceProcess

    Public Enum ServiceControllerStatus
        Stopped = 1
        StartPending = 2
        StopPending = 3
        Running = 4
        ContinuePending = 5
        PausePending = 6
        Paused = 7
    End Enum

    Public Class ServiceController
        Implements IDisposable

        Private Const ServicesPath As String = "SYSTEM\CurrentControlSet\Services\"
        Private Shared running_services As HashSet(Of String)

        Public Property ServiceName As String
        Public Property DisplayName As String

        ''' <summary>
        ''' One controller per Win32 service (Type 16 and above); drivers are left out. A service's key
        ''' is opened by the path the form uses, trailing backslash included: under Mono only keys of
        ''' the same path share their values. The keys stay open, since closing one would close the
        ''' form's keys of that path.
        ''' </summary>
        Public Shared Function GetServices() As ServiceController()
            Dim services As New List(Of ServiceController)
            For Each name In Registry.LocalMachine.OpenSubKey(ServicesPath).GetSubKeyNames()
                Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey(ServicesPath & name & "\")
                If CInt(key.GetValue("Type", 0)) >= 16 Then
                    services.Add(New ServiceController With {.ServiceName = name, .DisplayName = CStr(key.GetValue("DisplayName", name))})
                End If
            Next
            Return services.ToArray()
        End Function

        Private Shared Function Running() As HashSet(Of String)
            If running_services Is Nothing Then
                running_services = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
                For Each service In GetServices()
                    If CInt(service.Key().GetValue("Start", 0)) = 2 Then running_services.Add(service.ServiceName)
                Next
            End If
            Return running_services
        End Function

        Friend Function Key() As RegistryKey
            Dim regkey As RegistryKey = Registry.LocalMachine.OpenSubKey(ServicesPath & ServiceName & "\")
            If regkey Is Nothing Then Throw New InvalidOperationException("Service " & ServiceName & " was not found on computer '.'.")
            Return regkey
        End Function

        Public ReadOnly Property Status As ServiceControllerStatus
            Get
                Key()
                Return If(Running().Contains(ServiceName), ServiceControllerStatus.Running, ServiceControllerStatus.Stopped)
            End Get
        End Property

        Public Sub Start()
            If CInt(Key().GetValue("Start", 0)) = 4 Then
                Throw New InvalidOperationException("Cannot start service " & ServiceName & " on computer '.': the service is disabled.")
            End If
            Running().Add(ServiceName)
        End Sub

        Public Sub [Stop]()
            Key()
            Running().Remove(ServiceName)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
