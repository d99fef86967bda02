' Runs a document structure update in which a settings dialog picks the import steps. Dialog
' definitions are imported from DialogDefinitionPath here, while feature searches and model
' features are imported by subclass overrides. PerformAdditionalTasks then runs after the dialog
' has closed. Subclasses set the paths, the help file and the template file list, and supply
' Version and Commentary.
Imports System.Data
Imports System.IO

Imports Autodesk.Map.IM.Data
Imports Autodesk.Map.IM.Forms
Imports Autodesk.Map.IM.Update
Imports Autodesk.Map.IM.Data.Util
Imports Autodesk.Map.IM.Templates.ImportExport
Imports Autodesk.Map.IM.ImportExport

Namespace DAL
Public MustInherit Class CustomizableStructureUpdateVersion
    Inherits Autodesk.Map.IM.Update.DocumentStructureUpdateVersionBase

    Protected Sub New()
    End Sub

    Public Overrides Sub UpdateStructure(ByVal status As IStatusDisplay)
        Using dlg As UpdateSettingsForm = New UpdateSettingsForm(HelpFilePath)
            If dlg.ShowDialog() <> DialogResult.OK Then
                ' Throwing here cancels the whole update, so no import and no
                ' PerformAdditionalTasks runs.
                Throw New StructureUpdateException("Aktualisierung wurde durch den Benutzer abgebrochen.")
            End If

            ' Import der Formulardefinitionen
            If dlg.cbImportDialogDefinitions.Checked Then
                ImportDialogDefinitions()
            End If
            ' Import der Objektsuchen
            If dlg.cbImportFeatureSearches.Checked Then
                ImportFeatureSearches()
            End If
            ' Import der Vorlagenfeatures (Querschnitte und Stationsinnenleben)
            If dlg.cbImportTemplateFeatures.Checked Then
            End If
            ' Import der Modelle
            If dlg.cbImportModelFeatures.Checked Then
                ImportModelFeatures()
            End If
        End Using

        ' Runs even when every checkbox was cleared, because only the imports depend on the dialog
        ' choices.
        Me.PerformAdditionalTasks()
    End Sub

    Protected MustOverride Sub ImportFeatureSearches()
    Protected MustOverride Sub ImportModelFeatures()
    Protected MustOverride Sub PerformAdditionalTasks()

    Public MustOverride Overrides ReadOnly Property Commentary As String
    Public MustOverride Overrides ReadOnly Property Version As VersionNumber

    Protected Property DialogDefinitionPath As String = String.Empty
    ''' <summary>
    ''' Passed to the settings form, which shows its help button only if this file exists.
    ''' </summary>
    Protected Property HelpFilePath As String
    Protected Property TemplateFileNames As List(Of String) = New List(Of String)

    Private Sub ImportDialogDefinitions()

        ' The default value is empty, so a subclass that never sets the path skips this import
        ' without a message.
        If String.IsNullOrEmpty(DialogDefinitionPath) Then
            Return
        End If

        SendUpdateInfoMessage(String.Format("Importiere Formulardefinitionen aus '{0}'", DialogDefinitionPath))

        Dim existingDialogDefinitions As List(Of Long) = New List(Of Long)

        Using dialogSet As DataSet = New DataSet("Map3D")
            dialogSet.ReadXml(DialogDefinitionPath)

            ' Collects the ID column of every table named TB_GN_DIALOG, matched
            ' case-insensitively, from the same XML file that ImportDialog reads next.
            For Each tab In dialogSet.Tables
                If tab.TableName.ToUpper = "TB_GN_DIALOG" Then
                    For Each row In tab.Rows
                        existingDialogDefinitions.Add(row("ID"))
                    Next
                End If
            Next
        End Using

        Dim dialogImport As DialogImport = New DialogImport(Connection)

        dialogImport.ImportDialog(DialogDefinitionPath, existingDialogDefinitions, True, True)

    End Sub

    Private Sub ImportTemplateFeatures()
        Dim importSettings = New XmlTemplateImportSettings()
        ' Both domains and templates use OverwriteOrAdd conflict handling, and every file shares
        ' these settings.
        importSettings.DomainHandling = ConflictHandling.OverwriteOrAdd
        importSettings.TemplateHandling = ConflictHandling.OverwriteOrAdd

        Dim importer As XmlTemplateImporter
        For Each filePath In TemplateFileNames
            ' A new importer is built for each file, so no state from one file's import carries
            ' over to the next.
            importer = New XmlTemplateImporter(TBConnection, importSettings)

            SendUpdateInfoMessage(String.Format("Importiere die Vorlagen aus '{0}'", filePath))
            importer.ReadIn(New FileStream(filePath, FileMode.Open))
            importer.ImportTemplates()

        Next
    End Sub
End Class
End Namespace
