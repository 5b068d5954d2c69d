' Lists the services under the machine's Services registry key in three list views by their Start
' value (2 automatic, 3 manual, 4 disabled), lets the user drag entries between the views, and
' writes the new Start values back to the registry. Read_Services_Registry fills
' services_list_current and the views. It resolves "@" names and descriptions through a
' ServiceController snapshot and a WMI Win32_Service list, which must be built first. Each drop
' calls Create_ChangedServices_List, and SaveChanges passes either a pending XML import or the
' changed list to Update_Services. XML export and import serialise List(Of ClsService); while an
' import is pending, name and description lookups read it instead of the current list.
' lv_start_drag is set on mouse down and tells the drop, context-menu and registry-jump handlers
' which view the user is working in.
Imports System.ServiceProcess
Imports System.Management
Imports System.Security.Principal
Imports Microsoft.Win32

Public Class Form_Services
    ''' <summary>
    ''' Holds the Name, DisplayName and Description of one WMI Win32_Service object, as matched
    ''' against registry entries in Read_Services_Registry.
    ''' </summary>
    Private Structure Wmi_service_struct
        Public name As String
        Public displayName As String
        Public description As String
    End Structure

#Region "Variables"
    ''' <summary>
    ''' Scratch list for one-category exports: it is filled in
    ''' ToolStripMenuItem_Export_Single_Click, handed to Xml_save and cleared straight after, so it
    ''' is empty between clicks.
    ''' </summary>
    Private ReadOnly services_list_tmp As New List(Of ClsService)
    ''' <summary>
    ''' Services kept by the last registry read, each with an index equal to its position here. It
    ''' feeds the full export and the display-name lookups, and Create_ChangedServices_List only
    ''' accepts services found in it.
    ''' </summary>
    Private ReadOnly services_list_current As New List(Of ClsService)
    ''' <summary>
    ''' Not ReadOnly because Xml_load replaces the whole list with the deserialised one. While it
    ''' holds entries an import is pending: SaveChanges writes it ahead of any drag edits, and the
    ''' name and description lookups read it instead of the current list.
    ''' </summary>
    Private services_list_import As New List(Of ClsService)
    ''' <summary>
    ''' Pending drag-and-drop edits, one entry per display name, each with an index equal to its
    ''' position. It is emptied after Update_Services writes it, or on reload.
    ''' </summary>
    Private ReadOnly services_list_changed As New List(Of ClsService)
    ''' <summary>
    ''' Items hidden by the automatic view's filter, kept so they can be put back into that view;
    ''' the manual and disabled views have their own lists below.
    ''' </summary>
    Private ReadOnly services_list_removed_auto As New List(Of ListViewItem)
    Private ReadOnly services_list_removed_manual As New List(Of ListViewItem)
    Private ReadOnly services_list_removed_disabled As New List(Of ListViewItem)
    ''' <summary>
    ''' Filled by Create_wmi_List on the first LoadForm; later loads reuse it, since LoadForm only
    ''' queries WMI while it is empty.
    ''' </summary>
    Private ReadOnly wmi_service_list As New List(Of Wmi_service_struct)

    ''' <summary>
    ''' Controllers from the last ServiceController.GetServices call, taken at each registry read;
    ''' highlighting, the context-menu state and display-name resolution all search this array.
    ''' </summary>
    Private scServices() As ServiceController
    ''' <summary>
    ''' "a", "m" or "d" for the automatic, manual or disabled view, set on mouse down; drops, the
    ''' context menu and the registry jump use it to pick the view they act on.
    ''' </summary>
    Private lv_start_drag As String = Nothing
    ''' <summary>
    ''' "de" or "en"; every message checks for "de" and shows English otherwise.
    ''' </summary>
    Public current_lang As String = Nothing
    ''' <summary>
    ''' True only inside Reload_Click, so that filter boxes emptied during the reload discard their
    ''' hidden items instead of putting them back into rebuilt views.
    ''' </summary>
    Private bReloadPressed As Boolean = False

#End Region

#Region "load save"

    ''' <summary>
    ''' Builds the lists and views first, then applies the stored font settings to the filled form.
    ''' </summary>
    Private Sub Form_Services_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadForm()
        Form_FontSettings.LoadFontSettings(False)
    End Sub

    ''' <summary>
    ''' Shared by the first load and ReloadServices. The WMI list has to exist before
    ''' Read_Services_Registry, which uses it for readable descriptions, and the views must be
    ''' empty, since the registry read only appends items.
    ''' </summary>
    Private Sub LoadForm()
        If wmi_service_list.Count = 0 Then
            Create_wmi_List()
        End If
        Read_Services_Registry()
        Listviews_sort()
        InitFilterControls()
        AutoResizeColumheader()
        ' A language already set survives reloads; only the first load picks one from the culture.
        If Me.current_lang = Nothing Then
            ' The full culture name is compared, so only "de-DE" gives German; "de-AT" or "en-US",
            ' for example, give English.
            If System.Globalization.CultureInfo.CurrentCulture.ToString() = "de-DE" Then
                Me.current_lang = "de"
                Change_lang("de")
            Else
                Me.current_lang = "en"
                Change_lang("en")
            End If
        End If
        ' Restores the saved "show running" choice; the checkbox is set first because
        ' ShowRunningServices reads it.
        If My.Settings.running Then
            CheckBox_Running.Checked = True
            ShowRunningServices()
        End If
        ' Runs after Change_lang, which sets the caption to a translated word, so after loading
        ' the caption shows the assembly name and version.
        Me.Text = My.Application.Info.AssemblyName & " " & My.Application.Info.Version.ToString()
    End Sub

    ''' <summary>
    ''' highlights running services in listviews
    ''' </summary>
    ''' <param name="show">True = show else = hide</param>
    ''' <remarks></remarks>
    Private Sub HighlightRunningServices(ByVal show As Boolean)
        ' Colours the text of each running service green, or black when hiding. For each running
        ' controller, the first item whose text equals its display name is coloured, searching
        ' automatic, then manual, then disabled. Stopped services and items hidden by a filter
        ' keep their colour.
        Dim c As System.Drawing.Color = If(show, Drawing.Color.Green, Drawing.Color.Black)
        ' Depends on scServices, so Read_Services_Registry must have run first; the status read is
        ' that of the controller objects in that array.
        For Each svc As System.ServiceProcess.ServiceController In scServices
            Dim item_exists As Boolean = False
            Dim svc_displayname As String = svc.DisplayName
            If svc.Status = ServiceControllerStatus.Running Then
                For Each lvi As ListViewItem In ListView_auto.Items
                    If lvi.Text = svc_displayname Then
                        lvi.ForeColor = c
                        item_exists = True
                        Exit For
                    End If
                Next
                ' item_exists stops the search once a view has matched, so a name present in two
                ' views is coloured only in the first.
                If Not item_exists Then
                    For Each lvi As ListViewItem In ListView_manual.Items
                        If lvi.Text = svc_displayname Then
                            lvi.ForeColor = c
                            item_exists = True
                            Exit For
                        End If
                    Next
                End If
                If Not item_exists Then
                    For Each lvi As ListViewItem In ListView_disabled.Items
                        If lvi.Text = svc_displayname Then
                            lvi.ForeColor = c
                            item_exists = True
                            Exit For
                        End If
                    Next
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Asks once before closing if edits are pending. e.Cancel is never set, so the form closes
    ''' whether the user answers OK or Cancel; only OK writes to the registry.
    ''' </summary>
    Private Sub Form_Services_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If services_list_changed.Count > 0 Then
            If Me.current_lang = "de" Then
                If MsgBox("Sie haben Änderungen vorgenommen aber nicht abgespeichert. Sollen diese Änderungen jetzt in die Registry geschrieben werden?", MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, "Änderungen speichern?") = MsgBoxResult.Ok Then
                    SaveChanges()
                    Return
                End If
            Else
                If MsgBox("You have unsaved changes. Would you like to write your changes into the Registry?", MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, "Save changes?") = MsgBoxResult.Ok Then
                    SaveChanges()
                    Return
                End If
            End If
        ElseIf services_list_import.Count > 0 Then
            If Me.current_lang = "de" Then
                If MsgBox("Sie haben Daten importiert aber nicht abgespeichert. Sollen diese Änderungen jetzt gespeichert werden?", MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, "Änderungen speichern?") = MsgBoxResult.Ok Then
                    SaveChanges()
                    Return
                End If
            Else
                If MsgBox("You have imported a file. Would you like to save your changes now?", MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, "Save changes?") = MsgBoxResult.Ok Then
                    SaveChanges()
                End If
            End If
        End If
    End Sub

#End Region

#Region "Methods"
    ''' <summary>
    ''' Read service names and startparameters from list and update them in registry. Shows Messageboxes with result.
    ''' </summary>
    ''' <param name="svc_list">List of ClsService</param>
    ''' <remarks></remarks>
    Private Sub Update_Services(ByVal svc_list As List(Of ClsService))
        ' Writes each entry's startparam to the Start value of its Services subkey, touching only
        ' keys whose current value differs. Example: with registry Start 3 and startparam 4, the
        ' key is reopened writable, iChanged becomes 1 and 4 is written as a DWORD, the kind
        ' SetValue infers from an Integer. Entries whose key does not open are skipped without
        ' being counted.
        Dim regkey As RegistryKey
        Dim iFailed As Integer = 0
        Dim iChanged As Integer = 0
        For Each service In svc_list
            ' The path is built from subkeyname, so imported entries are matched by subkey and not
            ' by display name.
            regkey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services\" & service.subkeyname & "\", False)
            ' A missing Start value reads as 0 through CInt, which differs from 2, 3 and 4 and so
            ' counts as a change.
            If regkey IsNot Nothing AndAlso CInt(regkey.GetValue("Start")) <> service.startparam Then
                Try
                    regkey.Close()
                    regkey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services\" & service.subkeyname & "\", True)
                    ' A service counts as changed once its key opens for writing, before the value
                    ' is written. A write that then fails is counted in iFailed as well.
                    iChanged += 1
                Catch
                End Try
                ' If the writable open threw, regkey is still the read-only key closed above, so
                ' this write throws too and the service is counted as failed and painted red.
                Try
                    regkey.SetValue("Start", service.startparam)
                Catch
                    iFailed += 1
                    ' The red back colour marks the item so the user can find it and use the
                    ' context menu's registry jump on it.
                    SetListViewItemColors(service, Drawing.Color.Red)
                End Try
                regkey.Close()
            ElseIf regkey IsNot Nothing Then
                regkey.Close()
            End If
        Next
        ' Both language branches show the same three messages, and the German branch returns
        ' early. The label gets the changed count even when it is 0.
        If Me.current_lang = "de" Then
            If iChanged > 0 Then MsgBox(CStr(iChanged) & " Dienst(e) wurde(n) erfolgreich abgeändert!", MsgBoxStyle.Information)
            Me.Label_Description.Text = CStr(iChanged) & " Dienst(e) wurde(n) erfolgreich abgeändert!"
            If iFailed > 0 Then MsgBox(CStr(iFailed) & " Dienst(e) konnte(n) nicht gespeichert werden, da die Zugriffsberechtigungen nicht ausreichen!" & vbNewLine & "Sie können per Rechtsklick auf einen rot markierten Dienst direkt zur Registry springen und die Zugriffsrechte ändern!", MsgBoxStyle.Information)
            If iChanged = 0 AndAlso iFailed = 0 Then MsgBox("Es wurden keine Dienste geändert!", MsgBoxStyle.Information)
            Return
        End If
        If iChanged > 0 Then MsgBox(CStr(iChanged) & " Service(s) changed successfully!", MsgBoxStyle.Information)
        Me.Label_Description.Text = CStr(iChanged) & " Service(s) changed successfully!"
        If iFailed > 0 Then MsgBox(CStr(iFailed) & " Service(s) couldn't be altered, Security Access Level too low!" & vbNewLine & "You can rightclick on a red marked Service to jump directly to the Registrykey and change Access Rights!", MsgBoxStyle.Information)
        If iChanged = 0 AndAlso iFailed = 0 Then MsgBox("No services changed!", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' creates a list of changed services
    ''' </summary>
    ''' <param name="display_name"></param>
    ''' <param name="start_param"></param>
    ''' <remarks></remarks>
    Private Sub Create_ChangedServices_List(ByVal display_name As String, ByVal start_param As Integer)
        ' Records a target Start value for the service shown as display_name. If an entry with
        ' that display name is already pending, its startparam is overwritten; otherwise a new
        ' entry copies subkeyname and regkey from services_list_current. Example: dragging a
        ' service from automatic to manual adds it with startparam 3 at index 0; dragging it on to
        ' disabled finds it and sets 4, so a single write of 4 follows.
        Dim service As New ClsService
        ' New entries get the current count as index, so the index matches the position that
        ' Get_index_listitem is used to address.
        Dim idx As Integer = Me.services_list_changed.Count
        For Each c_service In Me.services_list_current
            If c_service.displayname = display_name Then
                If Compare_list(display_name) Then
                    Me.services_list_changed(Get_index_listitem(c_service.displayname, Me.services_list_changed)).startparam = start_param
                Else
                    service.subkeyname = c_service.subkeyname
                    ' The pending entry's display name comes from the controller whose ServiceName
                    ' equals the subkey name, not from the current list.
                    For Each svc As ServiceController In scServices
                        If service.subkeyname = svc.ServiceName Then
                            service.displayname = svc.DisplayName
                            Exit For
                        End If
                    Next
                    service.startparam = start_param
                    service.regkey = c_service.regkey
                    service.index = idx
                    Me.services_list_changed.Add(service)
                    idx += 1
                End If
                ' Only the first current entry with that display name is used; names not in
                ' services_list_current are ignored.
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' check if displayname already exists in services_list_changed
    ''' </summary>
    ''' <param name="displayname">displayname to search for</param>
    ''' <returns>True = exists, False = not exists</returns>
    ''' <remarks></remarks>
    Private Function Compare_list(ByVal displayname As String) As Boolean
        ' Linear search by display name; its result decides between updating and appending in
        ' Create_ChangedServices_List.
        For Each item In Me.services_list_changed
            If item.displayname = displayname Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns the stored index of the first entry with that display name, or -1 when there is
    ''' none. The caller checks Compare_list first, so -1 is not used as an index there.
    ''' </summary>
    Private Function Get_index_listitem(ByVal displayname As String, ByVal list As List(Of ClsService)) As Integer
        For Each p_svc In list
            If p_svc.displayname = displayname Then Return p_svc.index
        Next
        Return -1
    End Function

    ''' <summary>
    ''' complicated Way to check if Service is running and display correct Contextmenu state
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CheckRunningServices()
        ' Sets the Start and Stop menu entries for the item selected in the view named by
        ' lv_start_drag. ListView_MouseUp calls it only when exactly one item is selected, which
        ' SelectedItems(0) relies on. A Start value of 4 disables both entries; otherwise a
        ' running service gets only Stop, a stopped one only Start, and any other state leaves
        ' both as they were.
        Dim displayname As String
        If lv_start_drag = "a" Then
            displayname = ListView_auto.SelectedItems(0).Text
        ElseIf lv_start_drag = "m" Then
            displayname = ListView_manual.SelectedItems(0).Text
        Else
            displayname = ListView_disabled.SelectedItems(0).Text
        End If
        Try
            For Each service As ServiceController In Me.scServices
                If service.DisplayName.Equals(displayname) Then
                    ' The Start value comes from services_list_current, so it is the registry
                    ' value of the last load, not a pending drag or import.
                    Dim c_service As ClsService = Me.services_list_current.Where(Function(x) x.displayname.Equals(displayname)).FirstOrDefault()
                    If c_service IsNot Nothing AndAlso c_service.startparam = 4 Then
                        Me.ToolStripMenuItem_Start.Enabled = False
                        Me.ToolStripMenuItem_Stop.Enabled = False
                    ElseIf service.Status = ServiceControllerStatus.Running Then
                        Me.ToolStripMenuItem_Start.Enabled = False
                        Me.ToolStripMenuItem_Stop.Enabled = True
                    ElseIf service.Status = ServiceControllerStatus.Stopped Then
                        Me.ToolStripMenuItem_Start.Enabled = True
                        Me.ToolStripMenuItem_Stop.Enabled = False
                    End If
                End If
            Next
        Catch
            MsgBox(Err.Description & vbNewLine & "Errorsource: CheckRunningServices")
        End Try
    End Sub

    ''' <summary>
    ''' Read Services DisplayName,Type,Start and Description from Registry
    ''' </summary>
    ''' <remarks>Reads Services from Registry Hive Local Machine\SYSTEM\CurrentControlSet\Services\ </remarks>
    Private Sub Read_Services_Registry()
        ' Rebuilds services_list_current from the Services key, then adds each entry's display
        ' name to the view for its Start value. Any exception ends the read with a message:
        ' entries added so far stay in the list, but the views stay unfilled, because they are
        ' filled only after the loop.
        Try
            Me.services_list_current.Clear()
            Dim regs As RegistryKey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services", False)
            Dim regkey As RegistryKey
            Dim idx As Integer = 0
            Dim displayname As String = String.Empty
            ' Refreshes the controller snapshot used below and by the rest of the form.
            Me.scServices = ServiceController.GetServices()
            For Each sz In regs.GetSubKeyNames()
                Try
                    ' A subkey that cannot be opened is skipped.
                    regkey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services\" & sz & "\", False)
                Catch
                    Continue For
                End Try
                ' A service without a DisplayName value is listed under its subkey name.
                If regkey.GetValue("DisplayName") IsNot Nothing Then
                    displayname = CStr(regkey.GetValue("DisplayName"))
                Else
                    displayname = sz
                End If
                ' Type values up to 15 carry only the driver bits 1, 2, 4 and 8, and Start values
                ' 0 and 1 are boot and system start. So only Win32 services set to automatic (2),
                ' manual (3) or disabled (4) remain, and missing values read as 0 and are skipped.
                ' Example: Type 16 with Start 3 is kept; Type 1 with Start 0 is dropped.
                If CInt(regkey.GetValue("Type")) <= 15 Or CInt(regkey.GetValue("Start")) < 2 Or CInt(regkey.GetValue("Start")) > 4 Then
                    regkey.Close()
                    Continue For
                End If
                ' regkey.ToString yields the key's full name beginning with HKEY_LOCAL_MACHINE,
                ' which Open_Registry later hands to regedit. index counts only the entries kept
                ' so far.
                Dim svc As New ClsService With {
                    .subkeyname = sz,
                    .displayname = displayname,
                    .startparam = CInt(regkey.GetValue("Start")),
                    .regkey = regkey.ToString,
                    .index = idx
                }
                ' The registry description is taken only when the display name is literal; for
                ' names starting with "@" the description is looked up below.
                If regkey.GetValue("Description") IsNot Nothing AndAlso Not svc.displayname.StartsWith("@") Then
                    svc.description = CStr(regkey.GetValue("Description"))
                End If
                ' A display name starting with "@" is replaced by the DisplayName of the first
                ' controller whose ServiceName, cut at its first underscore, starts with the
                ' subkey name, or which equals it. Example: subkey "Foo" takes the name of
                ' controller "Foo_1a2b", but just as well that of "FooBar" if that comes first.
                If svc.displayname IsNot Nothing AndAlso svc.displayname.StartsWith("@") Then
                    For Each _service As System.ServiceProcess.ServiceController In Me.scServices
                        Dim _substitute_servicename As String = _service.ServiceName.Split("_"c)(0)
                        If _substitute_servicename.StartsWith(sz) Then
                            svc.displayname = _service.DisplayName
                            Exit For
                        ElseIf _service.ServiceName.Equals(sz) Then
                            svc.displayname = _service.DisplayName
                            Exit For
                        End If
                    Next
                    ' With the display name resolved, the first WMI service that matches it
                    ' supplies the description, unless a readable one is already set. A match is
                    ' by name, by the name before the first underscore, by display name, or by the
                    ' name being a prefix of the display name.
                    For Each wmi_service As Wmi_service_struct In wmi_service_list
                        Dim _substitute_servicename As String = wmi_service.name.Split("_"c)(0)
                        ' If no controller matched, the display name still starts with "@" and is
                        ' compared in that form.
                        If _substitute_servicename.Equals(svc.displayname) OrElse wmi_service.name.Equals(svc.displayname) OrElse wmi_service.displayName.Equals(svc.displayname) OrElse svc.displayname.StartsWith(wmi_service.name) Then
                            If Not String.IsNullOrWhiteSpace(svc.description) AndAlso Not svc.description.StartsWith("@") Then Exit For
                            svc.description = wmi_service.description
                            Exit For
                        End If
                    Next
                End If
                ' if Descriptionstring = numeric try to find correct description using wmi
                If svc.description IsNot Nothing AndAlso svc.description.StartsWith("@") Then
                    ' Also covers services whose display name was readable but whose registry
                    ' description begins with "@"; the same matching as above picks the WMI
                    ' description, here without keeping an existing one.
                    For Each wmi_service As Wmi_service_struct In wmi_service_list
                        Dim _substitute_servicename As String = wmi_service.name.Split("_"c)(0)
                        If _substitute_servicename.Equals(svc.displayname) OrElse wmi_service.name.Equals(svc.displayname) OrElse wmi_service.displayName.Equals(svc.displayname) OrElse svc.displayname.StartsWith(wmi_service.name) Then
                            svc.description = wmi_service.description
                            Exit For
                        End If
                    Next
                End If
                ' An empty description falls back to the display name, so the description label
                ' shows text for every listed service.
                If svc.description Is Nothing OrElse svc.description = String.Empty Then
                    svc.description = svc.displayname
                End If
                ' Display names containing an underscore are dropped unless they equal the subkey
                ' name. Example: subkey "Foo" shown as "Foo_1a2b" is dropped, subkey "Foo_x" shown
                ' as "Foo_x" is kept, and names without an underscore are kept. idx advances only
                ' on adding, which keeps each index equal to its list position.
                Dim is_dropped As Boolean = (svc.displayname.Contains("_") AndAlso Not svc.displayname.Equals(svc.subkeyname))
                If svc.displayname.Contains("_") AndAlso svc.displayname.Equals(svc.subkeyname) Then
                    Me.services_list_current.Add(svc)
                    idx += 1
                ElseIf Not is_dropped Then
                    Me.services_list_current.Add(svc)
                    idx += 1
                End If
                regkey.Close()
            Next
            ' The filter above admits only Start values 2, 3 and 4, so each kept entry lands in
            ' exactly one view.
            For Each svc In Me.services_list_current
                Select Case svc.startparam
                    Case 2
                        ListView_auto.Items.Add(svc.displayname)
                    Case 3
                        ListView_manual.Items.Add(svc.displayname)
                    Case 4
                        ListView_disabled.Items.Add(svc.displayname)
                End Select
            Next
            regs.Close()
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' saves list of services in XML File
    ''' </summary>
    ''' <param name="list">List(of ClsService)</param>
    ''' <remarks></remarks>
    Private Sub Xml_save(ByVal list As List(Of ClsService))
        ' Serialises the given list unchanged to a user-chosen file, replacing an existing one;
        ' cancelling the dialog does nothing. A full export passes services_list_current, so the
        ' file holds the registry values of the last load, not pending drags.
        Dim diaSave As New SaveFileDialog
        With diaSave
            If Me.current_lang = "de" Then
                .Title = "speichern unter ..."
                .Filter = "xml Datei|*.xml"
            Else
                .Title = "save as ..."
                .Filter = "xml File|*.xml"
            End If
            .InitialDirectory = Application.StartupPath
            If .ShowDialog = DialogResult.OK Then
                Try
                    Using writer As New System.IO.StreamWriter(.FileName)
                        ' XmlSerializer needs ClsService to be public with a parameterless
                        ' constructor; Xml_load uses the same type, so exported files load back
                        ' directly.
                        Dim xserial As New Xml.Serialization.XmlSerializer(GetType(System.Collections.Generic.List(Of ClsService)))
                        xserial.Serialize(writer, list)
                        If Me.current_lang = "de" Then
                            Label_Description.Text = CStr(list.Count) & " Dienst(e) erfolgreich exportiert!"
                        Else
                            Label_Description.Text = CStr(list.Count) & " Service(s) successfully exported!"
                        End If
                    End Using
                Catch
                    ' Errors from creating the file or serialising are reported, and the label
                    ' then keeps its old text.
                    MsgBox(Err.Description & vbNewLine & "Errorsource: xml_save()")
                End Try
            End If
        End With
        diaSave.Dispose()
    End Sub

    ''' <summary>
    ''' Load Services from XML File and fill Listviews
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Xml_load()
        ' Clearing first means that a cancelled or failed load leaves no pending import, even if
        ' one was pending before.
        Me.services_list_import.Clear()
        Dim diaLoad As New OpenFileDialog
        With diaLoad
            If Me.current_lang = "de" Then
                .Title = "laden von ..."
                .Filter = "xml Datei|*.xml"
            Else
                .Title = "load from ..."
                .Filter = "xml File|*.xml"
            End If
            .InitialDirectory = Application.StartupPath
            If .ShowDialog = DialogResult.OK Then
                Try
                    Using reader As New System.IO.StreamReader(.FileName)
                        Dim xserial As New Xml.Serialization.XmlSerializer(GetType(System.Collections.Generic.List(Of ClsService)))
                        ' The deserialised list replaces the field; an exception from Deserialize
                        ' leaves it empty after the clear above.
                        Me.services_list_import = CType(xserial.Deserialize(reader), System.Collections.Generic.List(Of ClsService))
                        If Me.current_lang = "de" Then
                            Label_Description.Text = CStr(Me.services_list_import.Count) & " Dienst(e) erfolgreich importiert. Drücken Sie zum speichern bitte den speichern Button!"
                        Else
                            Label_Description.Text = CStr(Me.services_list_import.Count) & " Service(s) successfully imported. Press accept changes Button to write into Registry!"
                        End If
                    End Using
                    ' Called after the Using block, so the file is closed before the views are
                    ' rebuilt; an error here is caught by the same handler.
                    Fill_ListView_from_XML()
                Catch
                    .Dispose()
                    MsgBox(Err.Description & vbNewLine & "Errorsource: Xml_load()")
                End Try
            End If
        End With
        ' Runs whether or not a file was loaded; it reapplies the running highlight to whatever
        ' the views now hold and saves the setting.
        ShowRunningServices()
        diaLoad.Dispose()
    End Sub

    ''' <summary>
    ''' fill listviews from Collection Xml_list, checking running services
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Fill_ListView_from_XML()
        ' Replaces the views' contents with the imported services. Entries whose subkey no longer
        ' exists are not shown but stay in the import list, and Update_Services skips them too.
        ' Each display name is replaced by that of the first controller whose ServiceName starts
        ' with the subkey name, so later lookups match current names; startparam values outside 2
        ' to 4 are not shown.
        ClearListViews()
        ' The filter's hidden items belong to the old lists; they are dropped and the boxes cleared.
        ClearFilterListsAndControls()
        Dim regkey As RegistryKey
        For Each svc In Me.services_list_import
            regkey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services\" & svc.subkeyname & "\", False)
            If regkey Is Nothing Then
                Continue For
            End If
            regkey.Close()
            For Each sc As ServiceController In scServices
                If sc.ServiceName.StartsWith(svc.subkeyname) Then
                    svc.displayname = sc.DisplayName
                    Exit For
                End If
            Next
            Select Case svc.startparam
                Case 2
                    ListView_auto.Items.Add(svc.displayname)
                Case 3
                    ListView_manual.Items.Add(svc.displayname)
                Case 4
                    ListView_disabled.Items.Add(svc.displayname)
            End Select
        Next
    End Sub

#End Region

#Region " Filter "

    ''' <summary>
    ''' During a reload, clearing the box discards the hidden items, since the views are rebuilt
    ''' from the registry. Otherwise the view is filtered and the other two boxes are emptied, so
    ''' one filter applies at a time. The ActiveControl test keeps this cascade from emptying the
    ''' box being typed in: typing in the manual box empties this one, and this handler, seeing the
    ''' manual box active, then empties only the disabled box.
    ''' </summary>
    Private Sub TextBox_FilterAutomatic_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox_FilterAutomatic.TextChanged
        If Me.services_list_removed_auto.Count > 0 AndAlso Me.bReloadPressed Then
            Me.services_list_removed_auto.Clear()
            Return
        End If
        Me.FilterListview(TextBox_FilterAutomatic, Me.ListView_auto, Me.services_list_removed_auto)
        If Me.ActiveControl Is TextBox_FilterManual Then
            TextBox_FilterDisabled.Text = String.Empty
        ElseIf Me.ActiveControl Is TextBox_FilterDisabled Then
            TextBox_FilterManual.Text = String.Empty
        Else
            TextBox_FilterManual.Text = String.Empty
            TextBox_FilterDisabled.Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the automatic handler, for the manual view and its hidden list.
    ''' </summary>
    Private Sub TextBox_FilterManual_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox_FilterManual.TextChanged
        If Me.services_list_removed_manual.Count > 0 AndAlso Me.bReloadPressed Then
            Me.services_list_removed_manual.Clear()
            Return
        End If
        Me.FilterListview(TextBox_FilterManual, Me.ListView_manual, Me.services_list_removed_manual)
        If Me.ActiveControl Is TextBox_FilterAutomatic Then
            TextBox_FilterDisabled.Text = String.Empty
        ElseIf Me.ActiveControl Is TextBox_FilterDisabled Then
            TextBox_FilterAutomatic.Text = String.Empty
        Else
            TextBox_FilterAutomatic.Text = String.Empty
            TextBox_FilterDisabled.Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the automatic handler, for the disabled view and its hidden list.
    ''' </summary>
    Private Sub TextBox_FilterDisabled_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox_FilterDisabled.TextChanged
        If Me.services_list_removed_disabled.Count > 0 AndAlso Me.bReloadPressed Then
            Me.services_list_removed_disabled.Clear()
            Return
        End If
        Me.FilterListview(TextBox_FilterDisabled, Me.ListView_disabled, Me.services_list_removed_disabled)
        If Me.ActiveControl Is TextBox_FilterAutomatic Then
            TextBox_FilterManual.Text = String.Empty
        ElseIf Me.ActiveControl Is TextBox_FilterManual Then
            TextBox_FilterAutomatic.Text = String.Empty
        Else
            TextBox_FilterAutomatic.Text = String.Empty
            TextBox_FilterManual.Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Matching is case-insensitive through ToUpperInvariant on both sides. With text and a
    ''' non-empty view, each non-matching item moves to the hidden list, and while a matching item
    ''' is passed, hidden items that match again are restored. With text and an empty view, hidden
    ''' matches are restored directly; with empty text, hidden items go back to the view.
    ''' </summary>
    Private Sub FilterListview(ByVal filteredTextBox As TextBox, ByRef filteredListview As ListView, ByRef filteredServicesList As List(Of ListViewItem))
        If Not String.IsNullOrWhiteSpace(filteredTextBox.Text) Then
            If filteredListview.Items.Count > 0 Then
                ' Enumerates a copy, since items are removed from the listview in the loop.
                For Each item As ListViewItem In filteredListview.Items.OfType(Of ListViewItem).ToList()
                    If Not item.Text.ToUpperInvariant().Contains(filteredTextBox.Text.ToUpperInvariant()) Then
                        filteredServicesList.Add(item)
                        filteredListview.Items.Remove(item)
                    ElseIf filteredServicesList.Count > 0 AndAlso Not String.IsNullOrWhiteSpace(filteredTextBox.Text) Then
                        ' A hidden item matching the text is restored when some visible item's
                        ' text does not contain it. Example: with "DHCP Client", "DNS Client" and
                        ' "Print Spooler", typing "dn" hides the other two. Erasing back to "d"
                        ' reaches "DNS Client", finds "DHCP Client" matching, sees that "DNS
                        ' CLIENT" lacks "DHCP CLIENT" and restores it. Reverse buffers the
                        ' selection, so removing from the list inside the loop is allowed.
                        For Each itemtoremove In filteredServicesList.Where(Function(x) x.Text.ToUpperInvariant().Contains(filteredTextBox.Text.ToUpperInvariant())).OfType(Of ListViewItem).Reverse()
                            If filteredListview.Items.OfType(Of ListViewItem).Where(Function(x) Not x.Text.ToUpperInvariant().Contains(itemtoremove.Text.ToUpperInvariant())).Any() Then
                                filteredListview.Items.Add(itemtoremove)
                                filteredServicesList.Remove(itemtoremove)
                            End If
                        Next
                    End If
                Next
            Else
                ' An empty view has no matching item to trigger the restore above, so hidden
                ' matches are added back here.
                For Each itemtoadd As ListViewItem In filteredServicesList.OfType(Of ListViewItem).Reverse()
                    If itemtoadd.Text.ToUpperInvariant().Contains(filteredTextBox.Text.ToUpperInvariant()) Then
                        filteredListview.Items.Add(itemtoadd)
                        filteredServicesList.Remove(itemtoadd)
                    End If
                Next
            End If
        Else
            ' Each hidden item goes back when some visible item's text does not contain its text,
            ' or when the view is empty; it lands in sorted position because the views sort
            ' ascending.
            For Each itemtoinvalidate As ListViewItem In filteredServicesList.OfType(Of ListViewItem).Reverse()
                If filteredListview.Items.OfType(Of ListViewItem).Where(Function(x) Not x.Text.ToUpperInvariant().Contains(itemtoinvalidate.Text.ToUpperInvariant())).Any OrElse filteredListview.Items.Count = 0 Then
                    filteredListview.Items.Add(itemtoinvalidate)
                    filteredServicesList.Remove(itemtoinvalidate)
                End If
            Next
        End If
    End Sub

#End Region

#Region "Clicks"

    Private Sub Accept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_accept_changes.Click
        SaveChanges()
    End Sub

    ''' <summary>
    ''' checks if Import changes need saved otherwise mark changes in list changed Save list into registry
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveChanges()
        ' The import takes precedence, and drag edits made meanwhile stay pending for a later
        ' save. A list is cleared after writing whatever the number of failures, while red marks
        ' stay until the views are rebuilt.
        If Me.services_list_import.Count > 0 Then
            Update_Services(Me.services_list_import)
            Me.services_list_import.Clear()
        ElseIf services_list_changed.Count > 0 Then
            Update_Services(services_list_changed)
            services_list_changed.Clear()
        Else
            If Me.current_lang = "de" Then
                MsgBox("Es wurden keine Dienste geändert!", MsgBoxStyle.Information)
            Else
                MsgBox("No services changed!", MsgBoxStyle.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Click handler reload services
    ''' </summary>
    Private Sub Reload_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_Reload.Click
        ' The flag spans both calls because ReloadServices empties the filter boxes through
        ' InitFilterControls, and their TextChanged handlers must then discard hidden items rather
        ' than add them to the rebuilt views.
        Me.bReloadPressed = True
        ReloadServices()
        ClearFilterListsAndControls()
        Me.bReloadPressed = False
    End Sub

    ''' <summary>
    ''' The hidden lists are emptied before the boxes, so the TextChanged raised by clearing finds
    ''' nothing to put back.
    ''' </summary>
    Private Sub ClearFilterListsAndControls()
        Me.services_list_removed_auto.Clear()
        Me.services_list_removed_manual.Clear()
        Me.services_list_removed_disabled.Clear()
        Me.ClearFilterTextboxes()
    End Sub

    ''' <summary>
    ''' The boxes are emptied before hiding, so switching the filter off first returns hidden items
    ''' to their views.
    ''' </summary>
    Private Sub ShowHideFilterControls(ByVal bVisible As Boolean)
        ClearFilterTextboxes()
        Me.TextBox_FilterAutomatic.Visible = bVisible
        Me.Button_ResetFilter_Auto.Visible = bVisible
        Me.TextBox_FilterManual.Visible = bVisible
        Me.Button_ResetFilter_Manual.Visible = bVisible
        Me.TextBox_FilterDisabled.Visible = bVisible
        Me.Button_ResetFilter_Disabled.Visible = bVisible
    End Sub

    Private Sub ClearFilterTextboxes()
        Me.TextBox_FilterAutomatic.Text = String.Empty
        Me.TextBox_FilterManual.Text = String.Empty
        Me.TextBox_FilterDisabled.Text = String.Empty
    End Sub

    ''' <summary>
    ''' The views and pending lists are emptied before LoadForm because Read_Services_Registry only
    ''' appends; Reload_Click clears the other hidden lists afterwards. Unsaved drag edits and
    ''' imports are discarded.
    ''' </summary>
    Private Sub ReloadServices()
        ClearListViews()
        Me.services_list_changed.Clear()
        Me.services_list_import.Clear()
        Me.services_list_removed_auto.Clear()
        ' Creates new list from registry
        LoadForm()
        Me.Label_Description.Text = String.Empty
        If Me.CheckBox_Running.Checked Then ShowRunningServices()
    End Sub

    Private Sub ToolStripMenuItem_all_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem_Export_all.Click
        Xml_save(Me.services_list_current)
    End Sub

    ''' <summary>
    ''' Click handler, exports single list auto/man/dis
    ''' </summary>
    Private Sub ToolStripMenuItem_Export_Single_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem_Export_auto.Click, ToolStripMenuItem_Export_man.Click, ToolStripMenuItem_Export_deact.Click
        ' The sender's name picks the Start value to export: the automatic item gives 2, the
        ' manual item 3 and any other 4. Values come from the last registry read, not from pending
        ' drags.
        For Each item In Me.services_list_current
            If item.startparam = If(sender.name = "ToolStripMenuItem_Export_auto", 2, If(sender.name = "ToolStripMenuItem_Export_man", 3, 4)) Then
                Me.services_list_tmp.Add(item)
            End If
        Next
        Xml_save(Me.services_list_tmp)
        Me.services_list_tmp.Clear()
    End Sub

    Private Sub ImportSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem_Import.Click
        Xml_load()
    End Sub

    Private Sub About_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem_About.Click
        ' opens the About-Information Form
        Dim f As New Form_AboutBox
        f.ShowDialog()
        f.Dispose()
    End Sub

    ''' <summary>
    ''' A mouse click has already toggled Checked, so ShowRunningServices sees the new state;
    ''' toggling from the keyboard raises no MouseClick and does not reach this handler.
    ''' </summary>
    Private Sub CheckBox_Running_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles CheckBox_Running.MouseClick
        ShowRunningServices()
    End Sub

    ''' <summary>
    ''' The choice is stored and saved on every call, so LoadForm can restore it at the next start.
    ''' </summary>
    Private Sub ShowRunningServices()
        ' Checked = True -> Show Running
        If CheckBox_Running.Checked Then
            HighlightRunningServices(True)
            My.Settings.running = True
        Else
            HighlightRunningServices(False)
            My.Settings.running = False
        End If
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Emptying a box raises its TextChanged handler, which returns that view's hidden items.
    ''' </summary>
    Private Sub Button_ResetFilter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_ResetFilter_Auto.Click, Button_ResetFilter_Manual.Click, Button_ResetFilter_Disabled.Click
        If sender.name.Equals(Me.Button_ResetFilter_Auto.Name) Then
            Me.TextBox_FilterAutomatic.Text = String.Empty
        ElseIf sender.name.Equals(Me.Button_ResetFilter_Manual.Name) Then
            Me.TextBox_FilterManual.Text = String.Empty
        ElseIf sender.name.Equals(Me.Button_ResetFilter_Disabled.Name) Then
            Me.TextBox_FilterDisabled.Text = String.Empty
        End If
    End Sub

#End Region

#Region " Options ToolstripmenuItems "

    Private Sub ToolStripMenuItem_Font_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem_Font.Click
        ' The font settings form opens modally, with the current language, only if none is already
        ' open.
        If Application.OpenForms.OfType(Of Form_FontSettings)().Count() = 0 Then
            Dim f As New Form_FontSettings
            f.currLang = Me.current_lang
            f.ShowDialog()
            f.Dispose()
        End If
    End Sub

    Private Sub ToolStripMenuItem_Filter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem_Filter.Click
        InitFilterControls()
    End Sub

    Private Sub InitFilterControls()
        ' Shows or hides the filter boxes by the menu item's Checked state; LoadForm runs it too.
        If ToolStripMenuItem_Filter.Checked = True Then
            Me.ShowHideFilterControls(True)
        Else
            Me.ShowHideFilterControls(False)
        End If
    End Sub

#End Region

#Region "ListViews"

    ''' <summary>
    ''' Set Sorting Order Ascending
    ''' </summary>
    ''' <remarks>Sorts Items in Listview ascending </remarks>
    Private Sub Listviews_sort()
        ' With Sorting set, items added later are inserted in alphabetical order, including those
        ' restored by the filter.
        Me.ListView_auto.Sorting = SortOrder.Ascending
        Me.ListView_manual.Sorting = SortOrder.Ascending
        Me.ListView_disabled.Sorting = SortOrder.Ascending
    End Sub

    ''' <summary>
    ''' just clears 3 Listviews
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearListViews()
        Me.ListView_auto.Items.Clear()
        Me.ListView_manual.Items.Clear()
        Me.ListView_disabled.Items.Clear()
    End Sub

    Public Sub AutoResizeColumheader()
        ' Fits each column to its widest item at the time of the call, so it has to run after the
        ' views are filled.
        Me.ColumnHeader1.AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
        Me.ColumnHeader2.AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
        Me.ColumnHeader3.AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
    End Sub

    Private Sub SetListViewItemColors(ByVal svc As ClsService, ByVal newColor As System.Drawing.Color)
        ' Sets the back colour of the first item whose text equals the service's display name,
        ' searching automatic, manual, then disabled; only one item changes.
        For Each item As ListViewItem In ListView_auto.Items
            If svc.displayname = item.Text Then
                item.BackColor = newColor
                Return
            End If
        Next
        For Each item As ListViewItem In ListView_manual.Items
            If svc.displayname = item.Text Then
                item.BackColor = newColor
                Return
            End If
        Next
        For Each item As ListViewItem In ListView_disabled.Items
            If svc.displayname = item.Text Then
                item.BackColor = newColor
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Gets the Service Name to the display name of the service
    ''' </summary>
    ''' <param name="item_name">display_name of service</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Get_service_name_from_item(ByVal item_name As String) As String
        ' Returns the subkey name for a shown display name, from the import while one is pending
        ' and otherwise from the current list, or Nothing when no entry matches. Used for tooltips
        ' and for starting and stopping services.
        If Me.services_list_import.Count > 0 Then
            For Each svc In Me.services_list_import
                If svc.displayname.Equals(item_name) Then
                    Return svc.subkeyname
                End If
            Next
        Else
            For Each svc In Me.services_list_current
                If svc.displayname.Equals(item_name) Then
                    Return svc.subkeyname
                End If
            Next
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Gets the Description to a display name of the service
    ''' </summary>
    ''' <param name="item_name">display_name of service</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Get_service_description_from_item(ByVal item_name As String) As String
        ' Same lookup as Get_service_name_from_item, but returns the description shown in the
        ' label.
        If Me.services_list_import.Count > 0 Then
            For Each svc In Me.services_list_import
                If svc.displayname.Equals(item_name) Then
                    Return svc.description
                End If
            Next
        Else
            For Each svc In Me.services_list_current
                If svc.displayname.Equals(item_name) Then
                    Return svc.description
                End If
            Next
        End If
        Return Nothing
    End Function

    Private Function Get_registrykey_from_item_name(ByVal item_name As String) As String
        ' Searches services_list_current even during an import, so a name shown only from an
        ' imported file gives Nothing.
        For Each svc In Me.services_list_current
            If svc.displayname = item_name Then
                Return svc.regkey
            End If
        Next
        Return Nothing
    End Function

    Private Sub ListView_ItemMouseHover(ByVal sender As Object, ByVal e As ListViewItemMouseHoverEventArgs) Handles ListView_disabled.ItemMouseHover, ListView_manual.ItemMouseHover, ListView_auto.ItemMouseHover
        ' The tooltip shows the subkey name behind the hovered display name.
        e.Item.ToolTipText = Me.Get_service_name_from_item(e.Item.Text)
    End Sub

    Private Sub ListView_auto_ItemDrag(ByVal sender As Object, ByVal e As ItemDragEventArgs) Handles ListView_auto.ItemDrag
        ListView_ItemDrag(sender, e)
    End Sub

    ''' <summary>
    ''' does the Drop and deletes Item
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ListView_auto_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles ListView_auto.DragDrop
        ' Moves dropped items from the manual or disabled view into the automatic view and records
        ' Start 2 for each; a drop from the automatic view itself does nothing. New items are
        ' coloured by origin: LightBlue from manual and MistyRose from disabled, with LightGreen
        ' marking items from automatic in the other drop handlers.
        Dim oItemToRemove As ListViewItem
        Dim moveitem() As ListViewItem = CType(e.Data.GetData("System.Windows.Forms.ListViewItem()"), ListViewItem())
        For Each oItemToRemove In moveitem
            If Me.lv_start_drag = "m" Then
                CType(sender.Items.Add(oItemToRemove.Text), ListViewItem).BackColor = Drawing.Color.LightBlue
                ' Each pass removes the first selected item of the source. The dropped items are
                ' exactly those selected, so after all passes every dragged item has left the
                ' source.
                Me.ListView_manual.Items.Remove(Me.ListView_manual.SelectedItems(0))
                Me.Create_ChangedServices_List(oItemToRemove.Text, 2)
            ElseIf Me.lv_start_drag = "d" Then
                CType(sender.Items.Add(oItemToRemove.Text), ListViewItem).BackColor = Drawing.Color.MistyRose
                Me.ListView_disabled.Items.Remove(Me.ListView_disabled.SelectedItems(0))
                Me.Create_ChangedServices_List(oItemToRemove.Text, 2)
            End If
        Next
    End Sub

    ''' <summary>
    ''' enables the drop into the screen
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ListView_auto_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles ListView_auto.DragEnter
        ListView_DragEnter(sender, e)
    End Sub

    Private Sub ListView_manual_ItemDrag(ByVal sender As Object, ByVal e As ItemDragEventArgs) Handles ListView_manual.ItemDrag
        ListView_ItemDrag(sender, e)
    End Sub

    ''' <summary>
    ''' Same pattern as the automatic drop handler, with the manual view as target and Start 3.
    ''' </summary>
    Private Sub ListView_manual_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles ListView_manual.DragDrop
        Dim oItemToRemove As ListViewItem
        Dim moveitem() As ListViewItem = CType(e.Data.GetData("System.Windows.Forms.ListViewItem()"), ListViewItem())

        For Each oItemToRemove In moveitem
            If Me.lv_start_drag = "a" Then
                CType(sender.Items.Add(oItemToRemove.Text), ListViewItem).BackColor = Drawing.Color.LightGreen
                Me.ListView_auto.Items.Remove(Me.ListView_auto.SelectedItems(0))
                Me.Create_ChangedServices_List(oItemToRemove.Text, 3)
            ElseIf Me.lv_start_drag = "d" Then
                CType(sender.Items.Add(oItemToRemove.Text), ListViewItem).BackColor = Drawing.Color.MistyRose
                Me.ListView_disabled.Items.Remove(Me.ListView_disabled.SelectedItems(0))
                Me.Create_ChangedServices_List(oItemToRemove.Text, 3)
            End If
        Next
    End Sub

    Private Sub ListView_manual_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles ListView_manual.DragEnter
        ListView_DragEnter(sender, e)
    End Sub

    Private Sub ListView_ItemDrag(ByVal sender As Object, ByVal e As ItemDragEventArgs)
        ' Packs the selected items into an array under a custom format name that the drag-enter
        ' and drop handlers look for; only a left-button drag starts it.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim dragitems(sender.SelectedItems.Count - 1) As ListViewItem
            Dim i As Integer = 0
            For Each selectedItem As ListViewItem In sender.SelectedItems
                dragitems(i) = selectedItem
                i += 1
            Next
            sender.DoDragDrop(New DataObject("System.Windows.Forms.ListViewItem()", dragitems), DragDropEffects.Move)
        End If
    End Sub

    Private Sub ListView_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs)
        ' Only data in that format is accepted as a move, so drops from elsewhere are refused.
        If e.Data.GetDataPresent("System.Windows.Forms.ListViewItem()") Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub ListView_auto_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ListView_auto.MouseDown
        ' MouseDown comes before ItemDrag and MouseUp, so by the time a drop or context menu is
        ' handled, lv_start_drag names the view where it started.
        lv_start_drag = "a"
    End Sub

    Private Sub ListView_manual_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ListView_manual.MouseDown
        lv_start_drag = "m"
    End Sub

    Private Sub ListView_deactivated_ItemDrag(ByVal sender As Object, ByVal e As ItemDragEventArgs) Handles ListView_disabled.ItemDrag
        ListView_ItemDrag(sender, e)
    End Sub

    Private Sub ListView_deactivated_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles ListView_disabled.DragDrop
        ' Same pattern as the automatic drop handler, with the disabled view as target and Start
        ' 4.
        Dim oItemToRemove As ListViewItem
        Dim moveitem() As ListViewItem = CType(e.Data.GetData("System.Windows.Forms.ListViewItem()"), ListViewItem())

        For Each oItemToRemove In moveitem
            If Me.lv_start_drag = "a" Then
                CType(sender.Items.Add(oItemToRemove.Text), ListViewItem).BackColor = Drawing.Color.LightGreen
                Me.ListView_auto.Items.Remove(Me.ListView_auto.SelectedItems(0))
                Me.Create_ChangedServices_List(oItemToRemove.Text, 4)
            ElseIf Me.lv_start_drag = "m" Then
                CType(sender.Items.Add(oItemToRemove.Text), ListViewItem).BackColor = Drawing.Color.LightBlue
                Me.ListView_manual.Items.Remove(Me.ListView_manual.SelectedItems(0))
                Me.Create_ChangedServices_List(oItemToRemove.Text, 4)
            End If
        Next
    End Sub

    Private Sub ListView_deactivated_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles ListView_disabled.DragEnter
        ListView_DragEnter(sender, e)
    End Sub

    Private Sub ListView_deactivated_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ListView_disabled.MouseDown
        lv_start_drag = "d"
    End Sub

    ''' <summary>
    ''' Statusstrip when Listview is hovered
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ListView_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles ListView_auto.MouseHover, ListView_manual.MouseHover, ListView_disabled.MouseHover
        ' Shows the drag-and-drop and registry-jump hint in the current language.
        If Me.current_lang = "de" Then
            Me.ToolStripStatusLabel1.Text = "Sie können items per Drag and Drop zwischen den Listviews verschieben! | Sie können über Rechtsklick auf ein Listview Item direkt zum Registryschlüssel springen!"
        Else
            Me.ToolStripStatusLabel1.Text = "You can move items per Drag and Drop between the Listviews! | You can right click a Listview item to jump directly to the Registrykey!"
        End If
    End Sub

    ''' <summary>
    ''' reset statusstrip
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ListView_auto_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles ListView_auto.MouseLeave, ListView_manual.MouseLeave, ListView_disabled.MouseLeave
        ' Restores the administrator status text when the pointer leaves. The flag is held as "Ja"
        ' or "Nein" and mapped to "Yes" or "No" for English.
        Dim principal As New WindowsPrincipal(WindowsIdentity.GetCurrent())
        Dim bAdmin As String = If(principal.IsInRole(WindowsBuiltInRole.Administrator), "Ja", "Nein")
        If Me.current_lang = "de" Then
            Me.ToolStripStatusLabel1.Text = "ist Administrator : " & bAdmin
        Else
            Me.ToolStripStatusLabel1.Text = "is Administrator : " & If(bAdmin = "Ja", "Yes", "No")
        End If
    End Sub

    Private Sub ListView_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ListView_auto.MouseClick, ListView_disabled.MouseClick, ListView_manual.MouseClick
        ' Shows the description of the first selected item, or clears the label when nothing is
        ' selected.
        Dim lvw As ListView = CType(sender, ListView)
        If lvw.SelectedItems.Count > 0 Then
            Me.Label_Description.Text = Me.Get_service_description_from_item(lvw.SelectedItems(0).Text)
        Else
            Me.Label_Description.Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Open Registry Editor and jump to keyPath
    ''' </summary>
    ''' <param name="keyPath"></param>
    ''' <remarks></remarks>
    Public Sub Open_Registry(ByVal keyPath As String)
        ' Regedit opens at the key stored in LastKey under its own settings key, so the path is
        ' written there and regedit is started. The first running regedit process is killed so
        ' that the new instance opens at the updated key. A keyPath of Nothing makes SetValue
        ' throw, and the message box reports it.
        Try
            Dim reg As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Applets\RegEdit", True)
            If reg Is Nothing Then
                ' CreateSubKey's result is closed; the key is reopened for writing below.
                Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Applets\RegEdit").Close()
                reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Applets\RegEdit", True)
            End If
            Dim processes As Process() = Process.GetProcesses
            For Each p As Process In processes
                If p.ProcessName = "regedit" Then
                    p.Kill()
                    Exit For
                End If
            Next
            reg.SetValue("LastKey", keyPath, RegistryValueKind.String)
            ' Closing writes LastKey through before regedit reads it.
            reg.Close()
            Process.Start("regedit")
        Catch
            MsgBox(Err.Description & vbNewLine & "Errorsource: Open_Registry()")
        End Try
    End Sub

    Private Sub ListView_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ListView_auto.MouseUp, ListView_manual.MouseUp, ListView_disabled.MouseUp
        ' On right-button release, the shared context menu is attached only when exactly one item
        ' is selected in the view last pressed, after CheckRunningServices has set its entries;
        ' otherwise that view gets no menu.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If Me.lv_start_drag = "a" Then
                If Me.ListView_auto.SelectedItems.Count = 1 Then
                    Me.CheckRunningServices()
                    Me.ListView_auto.ContextMenuStrip = ListviewContextMenuStrip
                Else
                    Me.ListView_auto.ContextMenuStrip = Nothing
                End If
            ElseIf Me.lv_start_drag = "m" Then
                If Me.ListView_manual.SelectedItems.Count = 1 Then
                    Me.CheckRunningServices()
                    Me.ListView_manual.ContextMenuStrip = ListviewContextMenuStrip
                Else
                    Me.ListView_manual.ContextMenuStrip = Nothing
                End If
            ElseIf Me.lv_start_drag = "d" Then
                If Me.ListView_disabled.SelectedItems.Count = 1 Then
                    Me.CheckRunningServices()
                    Me.ListView_disabled.ContextMenuStrip = ListviewContextMenuStrip
                Else
                    Me.ListView_disabled.ContextMenuStrip = Nothing
                End If
            End If
        End If
    End Sub

    Private Sub Open_Registry(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem_jump_to_Registry.Click
        ' Menu-click overload of Open_Registry; it passes the full key name of the item selected
        ' in the view named by lv_start_drag.
        Try
            If Me.lv_start_drag = "a" Then
                Me.Open_Registry(Me.Get_registrykey_from_item_name(Me.ListView_auto.SelectedItems(0).Text))
            ElseIf Me.lv_start_drag = "m" Then
                Me.Open_Registry(Me.Get_registrykey_from_item_name(Me.ListView_manual.SelectedItems(0).Text))
            ElseIf Me.lv_start_drag = "d" Then
                Me.Open_Registry(Me.Get_registrykey_from_item_name(Me.ListView_disabled.SelectedItems(0).Text))
            End If
        Catch
            MsgBox(Err.Description & vbNewLine & "Errorsource: Open_Registry()")
        End Try
    End Sub

    Private Sub Start_Stop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem_Start.Click, ToolStripMenuItem_Stop.Click
        ' Both menu entries share this handler, which acts on the service's status rather than on
        ' which entry was clicked: a running service is stopped, a stopped one started, and other
        ' states do nothing. The call does not wait for the change, and the highlight is not
        ' updated here.
        Dim service As New ServiceController()
        Try
            If Me.lv_start_drag = "a" Then
                service.ServiceName = Get_service_name_from_item(Me.ListView_auto.SelectedItems(0).Text)
            ElseIf Me.lv_start_drag = "m" Then
                service.ServiceName = Get_service_name_from_item(Me.ListView_manual.SelectedItems(0).Text)
            ElseIf Me.lv_start_drag = "d" Then
                service.ServiceName = Get_service_name_from_item(Me.ListView_disabled.SelectedItems(0).Text)
            End If
            If service.Status = ServiceControllerStatus.Running Then
                service.Stop()
            ElseIf service.Status = ServiceControllerStatus.Stopped Then
                service.Start()
            End If
        Catch
            MsgBox(Err.Description)
        Finally
            service.Dispose()
        End Try
    End Sub

#End Region

#Region "Language"

    Private Sub Change_lang(ByVal lang As String)
        ' Sets the captions for "en" or "de"; any other value changes nothing. The administrator
        ' flag is worked out the same way as in ListView_auto_MouseLeave.
        If lang = "en" Then
            ToolStripMenuItem_File.Text = "File"
            ToolStripMenuItem_Export.Text = "export"
            ToolStripMenuItem_Import.Text = "import"
            Me.Text = "Services"
            Dim principal As New WindowsPrincipal(WindowsIdentity.GetCurrent())
            Dim bAdmin As String = If(principal.IsInRole(WindowsBuiltInRole.Administrator), "Ja", "Nein")
            Me.ToolStripStatusLabel1.Text = "is Administrator : " & If(bAdmin = "Ja", "Yes", "No")
            Label_auto.Text = "automatic"
            Label_manual.Text = "manual"
            Label_disabled.Text = "deactivated"
            ToolStripMenuItem_jump_to_Registry.Text = "open registrykey"
            ToolStripMenuItem_language.Text = "Language"
            ToolStripMenuItem_English.Text = "english"
            ToolStripMenuItem_German.Text = "german"
            ToolStripMenuItem_About.Text = "about"
            ToolStripMenuItem_Options.Text = "Options"
            ToolStripMenuItem_Filter.Text = "filter Services"
            ToolStripMenuItem_Font.Text = "Fontsize"
            ToolStripMenuItem_Export_auto.Text = "automatic"
            ToolStripMenuItem_Export_man.Text = "manual"
            ToolStripMenuItem_Export_deact.Text = "deactivated"
            ToolStripMenuItem_Export_all.Text = "full"
            CheckBox_Running.Text = "show running processes"
            ToolTip1.SetToolTip(Button_Reload, "Reload")
            ToolTip1.SetToolTip(Button_accept_changes, "Write changes into Registry")
        ElseIf lang = "de" Then
            ToolStripMenuItem_File.Text = "Datei"
            ToolStripMenuItem_Export.Text = "exportieren"
            ToolStripMenuItem_Import.Text = "importieren"
            Me.Text = "Dienste"
            Dim principal As New WindowsPrincipal(WindowsIdentity.GetCurrent())
            Dim bAdmin As String = If(principal.IsInRole(WindowsBuiltInRole.Administrator), "Ja", "Nein")
            Me.ToolStripStatusLabel1.Text = "ist Administrator : " & bAdmin
            Label_auto.Text = "automatisch"
            Label_manual.Text = "manuell"
            Label_disabled.Text = "deaktiviert"
            ToolStripMenuItem_jump_to_Registry.Text = "Registryschlüssel öffnen"
            ToolStripMenuItem_language.Text = "Sprache"
            ToolStripMenuItem_English.Text = "Englisch"
            ToolStripMenuItem_German.Text = "Deutsch"
            ToolStripMenuItem_About.Text = "Über"
            ToolStripMenuItem_Options.Text = "Optionen"
            ToolStripMenuItem_Filter.Text = "Dienste filtern"
            ToolStripMenuItem_Font.Text = "Schriftgröße"
            ToolStripMenuItem_Export_auto.Text = "automatisch"
            ToolStripMenuItem_Export_man.Text = "manuell"
            ToolStripMenuItem_Export_deact.Text = "deaktiviert"
            ToolStripMenuItem_Export_all.Text = "gesamt"
            CheckBox_Running.Text = "laufende Prozesse anzeigen"
            ToolTip1.SetToolTip(Button_Reload, "Neu Laden")
            ToolTip1.SetToolTip(Button_accept_changes, "Änderungen in die Regsitry eintragen")
        End If
    End Sub

    Private Sub ToolStripMenuItem_English_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_English.Click
        ' The description label is cleared because its text would stay in the previous language.
        Me.Label_Description.Text = String.Empty
        Me.current_lang = "en"
        Change_lang("en")
    End Sub

    Private Sub ToolStripMenuItem_German_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_German.Click
        Me.Label_Description.Text = String.Empty
        Me.current_lang = "de"
        Change_lang("de")
    End Sub

    ''' <summary>
    ''' Queries every Win32_Service object through WMI and stores its name, display name and
    ''' description; LoadForm calls this only while the list is empty.
    ''' </summary>
    Private Sub Create_wmi_List()
        ' wmi_item is a Structure, so each Add stores a copy, and refilling the same variable in
        ' the loop leaves earlier entries unchanged.
        Dim wmi_item As New Wmi_service_struct
        Me.wmi_service_list.Clear()
        Dim Service As ManagementObject
        Dim mgmtQuery As New ObjectQuery("SELECT * FROM Win32_Service")
        Dim mgmtSearcher As New ManagementObjectSearcher(mgmtQuery)
        Dim Services As ManagementObjectCollection = mgmtSearcher.Get()
        For Each Service In Services
            wmi_item.displayName = CStr(Service("DisplayName"))
            wmi_item.description = CStr(Service("Description"))
            wmi_item.name = CStr(Service("Name"))
            Me.wmi_service_list.Add(wmi_item)
        Next Service
        mgmtSearcher.Dispose()
    End Sub

#End Region

End Class
