<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_FontSettings
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_FontSettings))
        Me.FontSizeNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.FontBoldCheckBox = New System.Windows.Forms.CheckBox()
        CType(Me.FontSizeNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FontSizeNumericUpDown
        '
        Me.FontSizeNumericUpDown.Location = New System.Drawing.Point(12, 12)
        Me.FontSizeNumericUpDown.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.FontSizeNumericUpDown.Minimum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.FontSizeNumericUpDown.Name = "FontSizeNumericUpDown"
        Me.FontSizeNumericUpDown.Size = New System.Drawing.Size(120, 20)
        Me.FontSizeNumericUpDown.TabIndex = 0
        Me.FontSizeNumericUpDown.Value = New Decimal(New Integer() {9, 0, 0, 0})
        '
        'FontBoldCheckBox
        '
        Me.FontBoldCheckBox.AutoSize = True
        Me.FontBoldCheckBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FontBoldCheckBox.Location = New System.Drawing.Point(12, 39)
        Me.FontBoldCheckBox.Name = "FontBoldCheckBox"
        Me.FontBoldCheckBox.Size = New System.Drawing.Size(48, 17)
        Me.FontBoldCheckBox.TabIndex = 2
        Me.FontBoldCheckBox.Text = "Fett"
        Me.FontBoldCheckBox.UseVisualStyleBackColor = True
        '
        'Form_FontSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(136, 69)
        Me.Controls.Add(Me.FontBoldCheckBox)
        Me.Controls.Add(Me.FontSizeNumericUpDown)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_FontSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Schriftgröße"
        Me.TopMost = True
        CType(Me.FontSizeNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FontSizeNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents FontBoldCheckBox As System.Windows.Forms.CheckBox
End Class
