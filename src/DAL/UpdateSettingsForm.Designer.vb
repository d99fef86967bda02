Namespace DAL
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UpdateSettingsForm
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
        Me.components = New System.ComponentModel.Container()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnAbort = New System.Windows.Forms.Button()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cbImportModelFeatures = New System.Windows.Forms.CheckBox()
        Me.cbImportTemplateFeatures = New System.Windows.Forms.CheckBox()
        Me.cbImportFeatureSearches = New System.Windows.Forms.CheckBox()
        Me.cbImportDialogDefinitions = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Location = New System.Drawing.Point(19, 175)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(135, 37)
        Me.btnOk.TabIndex = 5
        Me.btnOk.Text = "Update &starten"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnAbort
        '
        Me.btnAbort.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAbort.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.btnAbort.Location = New System.Drawing.Point(160, 175)
        Me.btnAbort.Name = "btnAbort"
        Me.btnAbort.Size = New System.Drawing.Size(135, 37)
        Me.btnAbort.TabIndex = 6
        Me.btnAbort.Text = "&Abbrechen"
        Me.btnAbort.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.Location = New System.Drawing.Point(349, 175)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(135, 37)
        Me.btnHelp.TabIndex = 7
        Me.btnHelp.Text = "&Hilfe"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.cbImportModelFeatures)
        Me.GroupBox1.Controls.Add(Me.cbImportTemplateFeatures)
        Me.GroupBox1.Controls.Add(Me.cbImportFeatureSearches)
        Me.GroupBox1.Controls.Add(Me.cbImportDialogDefinitions)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 23)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(468, 136)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Bitte wählen Sie aus, welche Bestandteile des Country Kit installiert werden sollen"
        '
        'cbImportModelFeatures
        '
        Me.cbImportModelFeatures.AutoSize = True
        Me.cbImportModelFeatures.Checked = True
        Me.cbImportModelFeatures.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbImportModelFeatures.Location = New System.Drawing.Point(25, 79)
        Me.cbImportModelFeatures.Name = "cbImportModelFeatures"
        Me.cbImportModelFeatures.Size = New System.Drawing.Size(117, 17)
        Me.cbImportModelFeatures.TabIndex = 9
        Me.cbImportModelFeatures.Text = "Modelle importieren"
        Me.cbImportModelFeatures.UseVisualStyleBackColor = True
        '
        'cbImportTemplateFeatures
        '
        Me.cbImportTemplateFeatures.AutoSize = True
        Me.cbImportTemplateFeatures.Enabled = False
        Me.cbImportTemplateFeatures.Location = New System.Drawing.Point(25, 102)
        Me.cbImportTemplateFeatures.Name = "cbImportTemplateFeatures"
        Me.cbImportTemplateFeatures.Size = New System.Drawing.Size(287, 17)
        Me.cbImportTemplateFeatures.TabIndex = 8
        Me.cbImportTemplateFeatures.Text = "Vorlagen importieren (Querschnitte, Stationsinnenleben)"
        Me.cbImportTemplateFeatures.UseVisualStyleBackColor = True
        Me.cbImportTemplateFeatures.Visible = False
        '
        'cbImportFeatureSearches
        '
        Me.cbImportFeatureSearches.AutoSize = True
        Me.cbImportFeatureSearches.Checked = True
        Me.cbImportFeatureSearches.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbImportFeatureSearches.Location = New System.Drawing.Point(25, 56)
        Me.cbImportFeatureSearches.Name = "cbImportFeatureSearches"
        Me.cbImportFeatureSearches.Size = New System.Drawing.Size(146, 17)
        Me.cbImportFeatureSearches.TabIndex = 7
        Me.cbImportFeatureSearches.Text = "Objektsuchen importieren"
        Me.cbImportFeatureSearches.UseVisualStyleBackColor = True
        '
        'cbImportDialogDefinitions
        '
        Me.cbImportDialogDefinitions.AutoSize = True
        Me.cbImportDialogDefinitions.Checked = True
        Me.cbImportDialogDefinitions.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbImportDialogDefinitions.Location = New System.Drawing.Point(25, 33)
        Me.cbImportDialogDefinitions.Name = "cbImportDialogDefinitions"
        Me.cbImportDialogDefinitions.Size = New System.Drawing.Size(174, 17)
        Me.cbImportDialogDefinitions.TabIndex = 6
        Me.cbImportDialogDefinitions.Text = "Formulardefinitionen importieren"
        Me.ToolTip1.SetToolTip(Me.cbImportDialogDefinitions, "Eventuell vorhandene Formulardefinitionen werden überschrieben!")
        Me.cbImportDialogDefinitions.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Warning
        Me.ToolTip1.ToolTipTitle = "Achtung:"
        '
        'UpdateSettingsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(517, 240)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnAbort)
        Me.Controls.Add(Me.btnOk)
        Me.Name = "UpdateSettingsForm"
        Me.ShowIcon = False
        Me.Text = "Update-Optionen auswählen"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnAbort As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cbImportModelFeatures As System.Windows.Forms.CheckBox
    Friend WithEvents cbImportTemplateFeatures As System.Windows.Forms.CheckBox
    Friend WithEvents cbImportFeatureSearches As System.Windows.Forms.CheckBox
    Friend WithEvents cbImportDialogDefinitions As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
End Namespace
