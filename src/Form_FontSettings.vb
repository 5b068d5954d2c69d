''' <summary>
''' Lets the user choose a font size and bold style, applies them to every ListView in
''' Form_Services.TLP_Main and to several of its labels and a checkbox, and saves the choice to
''' My.Settings. On load the controls are filled from the saved settings with their handlers
''' detached, so filling them applies nothing. After that, a change to either control calls
''' LoadFontSettings(True). The bold state is held in a field rather than read from the checkbox, so
''' the checkbox handler sets that field before passing control to the size handler.
''' </summary>
Public Class Form_FontSettings
    ''' <summary>
    ''' Starts from the saved setting and is kept in step by the checkbox handler; LoadFontSettings
    ''' reads this flag, not the checkbox.
    ''' </summary>
    Dim bFontIsBold As Boolean = My.Settings.FontIsBold
    ''' <summary>
    ''' Set by the caller before the form loads; "en" gives English captions, any other non-blank
    ''' value German, and blank keeps the designer text.
    ''' </summary>
    Public currLang As String = String.Empty

    Private Sub FontSizeNumericUpDown_ValueChanged(sender As Object, e As EventArgs) Handles FontSizeNumericUpDown.ValueChanged
        ' While the form is hidden, value changes neither restyle Form_Services nor save settings.
        If Me.Visible Then
            LoadFontSettings(True)
        End If
    End Sub

    ''' <summary>
    ''' Paired with RemoveHandlerForControls to bracket changes made by code.
    ''' </summary>
    Private Sub AddHandlerForControls()
        AddHandler FontSizeNumericUpDown.ValueChanged, AddressOf FontSizeNumericUpDown_ValueChanged
        AddHandler FontBoldCheckBox.CheckedChanged, AddressOf FontBoldCheckBox_CheckedChanged
    End Sub
    Private Sub RemoveHandlerForControls()
        RemoveHandler FontSizeNumericUpDown.ValueChanged, AddressOf FontSizeNumericUpDown_ValueChanged
        RemoveHandler FontBoldCheckBox.CheckedChanged, AddressOf FontBoldCheckBox_CheckedChanged
    End Sub
    ''' <summary>
    ''' True means the spinner already holds the new size; False first reloads it from settings with
    ''' the handlers detached, so the load does not re-enter this method.
    ''' </summary>
    Sub LoadFontSettings(ByVal bValueChanged As Boolean)

        'Update Font Size and toggle between Bold And non-Bold
        If Not bValueChanged Then
            RemoveHandlerForControls()

            FontSizeNumericUpDown.Value = My.Settings.FontSize

            AddHandlerForControls()
        End If

        For Each ctl As Control In Form_Services.TLP_Main.Controls
            If TypeOf ctl Is ListView Then

                Dim LV As ListView = CType(ctl, ListView)
                ' Leaves a ListView whose font already matches; for example, size 9 regular with
                ' the spinner at 9 and bold off is untouched.
                If LV.Font.Size <> System.Convert.ToSingle(FontSizeNumericUpDown.Value) OrElse LV.Font.Bold <> bFontIsBold Then

                    LV.Font = New Font("Microsoft Sans Serif", System.Convert.ToSingle(FontSizeNumericUpDown.Value), If(bFontIsBold, System.Drawing.FontStyle.Bold, System.Drawing.FontStyle.Regular))

                End If

            End If
        Next

        ' These controls are restyled every time, with no comparison.
        Form_Services.Label_auto.Font = New Font("Microsoft Sans Serif", System.Convert.ToSingle(FontSizeNumericUpDown.Value), If(bFontIsBold, System.Drawing.FontStyle.Bold, System.Drawing.FontStyle.Regular))
        Form_Services.Label_manual.Font = New Font("Microsoft Sans Serif", System.Convert.ToSingle(FontSizeNumericUpDown.Value), If(bFontIsBold, System.Drawing.FontStyle.Bold, System.Drawing.FontStyle.Regular))
        Form_Services.Label_disabled.Font = New Font("Microsoft Sans Serif", System.Convert.ToSingle(FontSizeNumericUpDown.Value), If(bFontIsBold, System.Drawing.FontStyle.Bold, System.Drawing.FontStyle.Regular))
        Form_Services.Label_Description.Font = New Font("Microsoft Sans Serif", System.Convert.ToSingle(FontSizeNumericUpDown.Value), If(bFontIsBold, System.Drawing.FontStyle.Bold, System.Drawing.FontStyle.Regular))
        Form_Services.CheckBox_Running.Font = New Font("Microsoft Sans Serif", System.Convert.ToSingle(FontSizeNumericUpDown.Value), If(bFontIsBold, System.Drawing.FontStyle.Bold, System.Drawing.FontStyle.Regular))
        ' Refits column widths to the new font.
        Form_Services.AutoResizeColumheader()

        ' Every apply is saved at once, not only on close.
        My.Settings.FontSize = FontSizeNumericUpDown.Value
        My.Settings.FontIsBold = bFontIsBold
        My.Settings.Save()
    End Sub

    Private Sub FontBoldCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles FontBoldCheckBox.CheckedChanged
        If FontBoldCheckBox.Checked Then
            bFontIsBold = True
        Else
            bFontIsBold = False
        End If
        ' Goes through the size handler so its visibility check also governs bold changes.
        FontSizeNumericUpDown_ValueChanged(sender, e)
    End Sub

    Private Sub Form_FontSettings_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Without this, filling the controls from settings would apply and save the same values.
        RemoveHandlerForControls()

        FontSizeNumericUpDown.Value = My.Settings.FontSize
        If My.Settings.FontIsBold Then
            FontBoldCheckBox.Checked = True
        Else
            FontBoldCheckBox.Checked = False
        End If
        If Not String.IsNullOrWhiteSpace(currLang) Then ChangeLanguage(currLang)

        AddHandlerForControls()
    End Sub

    Private Sub Form_FontSettings_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Saves again on close, although each apply has already saved.
        My.Settings.Save()
    End Sub

    Private Sub ChangeLanguage(lang As String)
        If lang = "en" Then
            Me.Text = "Fontsize"
            FontBoldCheckBox.Text = "Bold"
        Else
            Me.Text = "Schriftgröße"
            FontBoldCheckBox.Text = "Fett"
        End If
    End Sub
End Class
