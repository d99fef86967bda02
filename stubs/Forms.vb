' Stand-in for the host application's API, written for this project: the active application,
' the installation folder, the dialog definition import and the template import. Only the members
' that the plug-ins and the host's part in example/ call.
Imports System.IO
Imports Autodesk.Map.IM.Data

Namespace Autodesk.Map.IM.Forms

    ''' <summary>
    ''' The running application with its open document; the host sets Active.
    ''' </summary>
    Public Class Application
        Public Sub New(ByVal connection As TBConnection, ByVal rootDirectory As String)
            Me.Connection = connection
            Me.RootDirectory = rootDirectory
        End Sub

        Public Shared Property Active As Application

        Public ReadOnly Property Connection As TBConnection
        Public ReadOnly Property RootDirectory As String
    End Class

End Namespace

Namespace Autodesk.Map.IM.Config

    Public NotInheritable Class InstallationInfo
        ''' <summary>
        ''' The folder of the running program.
        ''' </summary>
        Public Shared ReadOnly Property RootDirectory As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
    End Class

End Namespace

Namespace Autodesk.Map.IM.ImportExport

    Public Class DialogImport
        Private ReadOnly connection As TBConnection

        Public Sub New(ByVal connection As TBConnection)
            Me.connection = connection
        End Sub

        ''' <summary>
        ''' Writes the TB_GN_DIALOG rows of the DataSet file whose IDs are listed into the document's
        ''' TB_GN_DIALOG table, created where missing; with overwrite, a row of the same ID is replaced.
        ''' The last flag is not used by the stand-in.
        ''' </summary>
        Public Sub ImportDialog(ByVal fileName As String, ByVal dialogIds As List(Of Long), ByVal overwrite As Boolean, ByVal unused As Boolean)
            Using dialogSet As New DataSet()
                dialogSet.ReadXml(fileName)
                Dim table = dialogSet.Tables("TB_GN_DIALOG")
                Dim names = table.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToList()
                connection.ExecuteNonQuery(String.Format("CREATE TABLE IF NOT EXISTS TB_GN_DIALOG ({0})", String.Join(", ", names.Select(Function(n) If(n = "ID", "ID INTEGER PRIMARY KEY", n)))))
                For Each row As DataRow In table.Rows
                    If dialogIds.Contains(CLng(row("ID"))) Then
                        connection.InsertRow("TB_GN_DIALOG", names, row.ItemArray, If(overwrite, "REPLACE", "IGNORE"))
                    End If
                Next
            End Using
        End Sub
    End Class

End Namespace

Namespace Autodesk.Map.IM.Templates.ImportExport

    ' Declared for the template import of CustomizableStructureUpdateVersion, which nothing calls.

    Public Enum ConflictHandling
        OverwriteOrAdd
    End Enum

    Public Class XmlTemplateImportSettings
        Public Property DomainHandling As ConflictHandling
        Public Property TemplateHandling As ConflictHandling
    End Class

    Public Class XmlTemplateImporter
        Public Sub New(ByVal connection As TBConnection, ByVal settings As XmlTemplateImportSettings)
        End Sub

        Public Sub ReadIn(ByVal stream As Stream)
        End Sub

        Public Sub ImportTemplates()
        End Sub
    End Class

End Namespace
