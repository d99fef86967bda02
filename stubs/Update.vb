' Stand-in for the host application's API, written for this project: the data model update
' plug-in bases, with the host's part of building and updating a document. Only the members that
' the plug-ins and the host's part in example/ call.
Imports System.IO
Imports Autodesk.Map.IM.Data
Imports Autodesk.Map.IM.Data.Util

Namespace Autodesk.Map.IM.Update

    Public Enum CategoryType
        Standard
    End Enum

    Public Structure DMCodeNumber
        Private ReadOnly major, minor, build As Integer

        Public Sub New(ByVal major As Integer, ByVal minor As Integer, ByVal build As Integer)
            Me.major = major
            Me.minor = minor
            Me.build = build
        End Sub

        Public Overrides Function ToString() As String
            Return String.Format("{0}.{1}.{2}", major, minor, build)
        End Function
    End Structure

    Public Class StructureUpdateException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class XmlBasedStructureVersionEvents
    End Class

    Public MustInherit Class DocumentStructureUpdatePlugIn
        Public MustOverride ReadOnly Property CaptionPrefixFallback As String
        Public MustOverride ReadOnly Property DataModelCode As DMCodeNumber
        Public MustOverride ReadOnly Property DataModelCodeText As String
        Public MustOverride Function Category() As CategoryType
        Public MustOverride Function IsCompatible(ByVal updatePlugIns As List(Of DocumentStructureUpdatePlugIn), ByRef errorMessage As String) As Boolean
        Protected MustOverride Function GetConventionalStructureVersions() As ICollection(Of DocumentStructureUpdateVersionBase)

        ''' <summary>
        ''' One instance of each concrete structure version class of the plug-in's own assembly.
        ''' </summary>
        Protected Function CollectAllStructureUpdateClasses() As ICollection(Of DocumentStructureUpdateVersionBase)
            Return [GetType]().Assembly.GetTypes().
                Where(Function(t) t.IsSubclassOf(GetType(DocumentStructureUpdateVersionBase)) AndAlso Not t.IsAbstract).
                Select(Function(t) CType(Activator.CreateInstance(t), DocumentStructureUpdateVersionBase)).ToList()
        End Function
    End Class

    Public MustInherit Class XmlBasedDocumentStructureUpdatePlugIn
        Inherits DocumentStructureUpdatePlugIn

        Protected MustOverride Sub AttachVersionEvents(ByVal versionEvents As IDictionary(Of System.Version, XmlBasedStructureVersionEvents))
        Protected MustOverride Sub GetXmlStructurePath(ByRef xmlStructureUpdateFile As FileInfo, ByRef fullQualifiedXmlStructureUpdateResourceName As String)

        ''' <summary>
        ''' The host's part: creates each table of the structure file that the document lacks,
        ''' registers its feature classes, then runs the versions above the one recorded in the
        ''' document for this data model, in ascending order, and records each. Returns the versions
        ''' applied.
        ''' </summary>
        Public Function UpdateDocument(ByVal connection As TBConnection) As List(Of DocumentStructureUpdateVersionBase)
            Dim structureFile As FileInfo = Nothing
            Dim resourceName As String = Nothing
            GetXmlStructurePath(structureFile, resourceName)
            If structureFile Is Nothing OrElse Not structureFile.Exists Then
                Throw New StructureUpdateException(String.Format("Structure file '{0}' ({1}) not found.", structureFile, resourceName))
            End If

            Using stream = structureFile.OpenRead()
                For Each table In XDocument.Load(stream).Root.Elements()
                    Dim columns = table.Elements("Column").Select(Function(c) c.@Name & " " & c.@Type)
                    connection.ExecuteNonQuery(String.Format("CREATE TABLE IF NOT EXISTS {0} ({1})", table.@Name, String.Join(", ", columns)))
                    If table.Name.LocalName = "FeatureClass" Then
                        connection.InsertRow("TB_FEATURE_CLASS", {"NAME"}, {table.@Name}, "IGNORE")
                    End If
                Next
            End Using

            Dim code = DataModelCode.ToString()
            Dim current = connection.Query("SELECT VERSION FROM TB_STRUCTURE_VERSION WHERE DM_CODE = @p0", code).Rows.Cast(Of DataRow).Select(Function(row) New VersionNumber(row(0))).Max()
            Dim applied As New List(Of DocumentStructureUpdateVersionBase)
            For Each version In GetConventionalStructureVersions().Where(Function(v) current Is Nothing OrElse v.Version.CompareTo(current) > 0).OrderBy(Function(v) v.Version)
                version.Connection = connection
                version.UpdateStructure(Nothing)
                connection.InsertRow("TB_STRUCTURE_VERSION", {"DM_CODE", "VERSION"}, {code, version.Version.ToString()})
                applied.Add(version)
            Next
            Return applied
        End Function
    End Class

    Public MustInherit Class DocumentStructureUpdateVersionBase
        Public MustOverride ReadOnly Property Commentary As String
        Public MustOverride ReadOnly Property Version As VersionNumber
        Public MustOverride Sub UpdateStructure(ByVal status As IStatusDisplay)

        ''' <summary>
        ''' The document's connection, set by the host before UpdateStructure.
        ''' </summary>
        Public Property Connection As TBConnection

        Protected ReadOnly Property TBConnection As TBConnection
            Get
                Return Connection
            End Get
        End Property

        Protected Sub SendUpdateInfoMessage(ByVal message As String)
            Console.WriteLine(message)
        End Sub

        ''' <summary>
        ''' This stub ignores the caption and the description and only adds the column to the
        ''' feature class table. The same holds for the VARCHAR helper below. The host's methods
        ''' also register the new attribute, with its caption and description, in the data model.
        ''' </summary>
        Protected Sub AddFeatureClassAttributeDate(ByVal featureClassName As String, ByVal name As String, ByVal caption As String, ByVal description As String)
            Connection.ExecuteNonQuery(String.Format("ALTER TABLE {0} ADD COLUMN {1} DATE", featureClassName, name))
        End Sub

        Protected Sub AddFeatureClassAttributeVarchar2(ByVal featureClassName As String, ByVal name As String, ByVal length As Integer, ByVal caption As String, ByVal description As String)
            Connection.ExecuteNonQuery(String.Format("ALTER TABLE {0} ADD COLUMN {1} VARCHAR({2})", featureClassName, name, length))
        End Sub
    End Class

End Namespace
