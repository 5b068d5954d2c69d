' Stand-in for WMI, which this machine lacks; compiled into the program only where the build is
' not on Windows. It answers "SELECT * FROM Win32_Service" from the services of the service
' control manager's stand-in and refuses any other query.
Namespace Global.System.Management

    Public Class ObjectQuery
        Public ReadOnly QueryString As String

        Public Sub New(query As String)
            QueryString = query
        End Sub
    End Class

    Public Class ManagementObjectSearcher
        Implements IDisposable

        Private ReadOnly query As ObjectQuery

        Public Sub New(query As ObjectQuery)
            Me.query = query
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            If Not query.QueryString.Equals("SELECT * FROM Win32_Service", StringComparison.OrdinalIgnoreCase) Then
                Throw New NotSupportedException("Invalid query: " & query.QueryString)
            End If
            Dim services As New ManagementObjectCollection
            For Each service In ServiceProcess.ServiceController.GetServices()
                services.Add(New ManagementObject From {{"Name", service.ServiceName}, {"DisplayName", service.DisplayName}, {"Description", service.Key().GetValue("Description")}})
            Next
            Return services
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class ManagementObjectCollection
        Inherits List(Of ManagementObject)
    End Class

    ''' <summary>
    ''' A Win32_Service row; its default property gives Name, DisplayName and Description.
    ''' </summary>
    Public Class ManagementObject
        Inherits Dictionary(Of String, Object)
    End Class

End Namespace
