Imports System.Xml.Serialization
Public Class ClsService
    Public subkeyname As String
    Public displayname As String
    Public startparam As Int32
    Public regkey As String
    Public index As Integer
    ''' <summary>
    ''' XmlSerializer skips this field, so it is never saved or loaded.
    ''' </summary>
    <XmlIgnore()> Public description As String

    ''' <summary>
    ''' XmlSerializer needs this public parameterless constructor.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
