' Stand-in for the host application's API, written for this project: the document connection
' runs on a real SQLite file through Mono.Data.Sqlite. Only the members that the plug-ins and the
' host's part in example/ call.
Imports System.Collections.ObjectModel
Imports Autodesk.Map.IM.Data.FeatureRules
Imports Autodesk.Map.IM.Events
Imports Autodesk.Map.IM.FeatureRules
Imports Mono.Data.Sqlite

Namespace Autodesk.Map.IM.Data

    Public Class ConnectionIdentifier
        Public Property DatabaseType As String
    End Class

    ''' <summary>
    ''' The connection to a document, a SQLite file. The document's own tables record its feature
    ''' classes, the rules bound to them and the structure versions applied.
    ''' </summary>
    Public Class TBConnection
        Private ReadOnly database As SqliteConnection
        Private ReadOnly loadedPlugIns As New Dictionary(Of String, FeatureRulePlugIn)

        Public Sub New(ByVal fileName As String)
            database = New SqliteConnection("Data Source=" & fileName)
            database.Open()
            ExecuteNonQuery("CREATE TABLE IF NOT EXISTS TB_FEATURE_CLASS (NAME TEXT PRIMARY KEY)")
            ExecuteNonQuery("CREATE TABLE IF NOT EXISTS TB_RULE_BASE (RULE_NAME TEXT, ASSEMBLY TEXT, CLASS_NAME TEXT, F_CLASS_NAME TEXT)")
            ExecuteNonQuery("CREATE TABLE IF NOT EXISTS TB_STRUCTURE_VERSION (DM_CODE TEXT, VERSION TEXT)")
        End Sub

        Public ReadOnly Property Identifier As New ConnectionIdentifier With {.DatabaseType = "SQLite"}

        Public ReadOnly Property RuleBases As New RuleBaseCollection(Me)

        Public ReadOnly Property FeatureClasses As List(Of FeatureClass)
            Get
                Return Query("SELECT NAME FROM TB_FEATURE_CLASS").Rows.Cast(Of DataRow).Select(Function(row) New FeatureClass(Me, row(0))).ToList()
            End Get
        End Property

        ''' <summary>
        ''' Runs a statement; the values, if any, are bound to @p0, @p1, ...
        ''' </summary>
        Public Function ExecuteNonQuery(ByVal sql As String, ByVal ParamArray values As Object()) As Integer
            Using command = CreateCommand(sql, values)
                Return command.ExecuteNonQuery()
            End Using
        End Function

        Public Function Query(ByVal sql As String, ByVal ParamArray values As Object()) As DataTable
            Using command = CreateCommand(sql, values), reader = command.ExecuteReader()
                Dim table As New DataTable()
                table.Load(reader)
                Return table
            End Using
        End Function

        Friend Sub InsertRow(ByVal tableName As String, ByVal names As IEnumerable(Of String), ByVal values As Object(), Optional ByVal conflict As String = "ABORT")
            ExecuteNonQuery(String.Format("INSERT OR {0} INTO {1} ({2}) VALUES ({3})", conflict, tableName, String.Join(", ", names), String.Join(", ", values.Select(Function(v, i) "@p" & i))), values)
        End Sub

        Private Function CreateCommand(ByVal sql As String, ByVal values As Object()) As SqliteCommand
            Dim command As New SqliteCommand(sql, database)
            For i = 0 To values.Length - 1
                command.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
            Next
            Return command
        End Function

        ''' <summary>
        ''' Finds the rule that the feature rule plug-in class of the assembly offers under this name.
        ''' </summary>
        Public Function RuleDefs(ByVal name As String, ByVal assembly As String, ByVal className As String) As RuleDef
            If Not PlugIn(assembly, className).GetRules().Any(Function(rule) rule.Name = name) Then
                Throw New ArgumentException(String.Format("No rule '{0}' in {1}, {2}", name, className, assembly))
            End If
            Return New RuleDef With {.Name = name, .Assembly = assembly, .ClassName = className}
        End Function

        ''' <summary>
        ''' Each rule plug-in is created and loaded once for the connection.
        ''' </summary>
        Private Function PlugIn(ByVal assembly As String, ByVal className As String) As FeatureRulePlugIn
            Dim key = assembly & "|" & className
            If Not loadedPlugIns.ContainsKey(key) Then
                Dim loaded = CType(Activator.CreateInstance(Reflection.Assembly.Load(assembly).GetType(className, True)), FeatureRulePlugIn)
                loaded.OnLoad(Me, EventArgs.Empty)
                loadedPlugIns(key) = loaded
            End If
            Return loadedPlugIns(key)
        End Function

        ''' <summary>
        ''' Calls the rules bound to the feature class that fire on this event.
        ''' </summary>
        Friend Sub FireRules(ByVal featureClassName As String, ByVal feature As Feature, ByVal triggerEvent As RuleTriggerEvent)
            For Each bound As DataRow In Query("SELECT RULE_NAME, ASSEMBLY, CLASS_NAME FROM TB_RULE_BASE WHERE F_CLASS_NAME = @p0", featureClassName).Rows
                For Each rule In PlugIn(bound(1), bound(2)).GetRules().Where(Function(r) r.Name = bound(0) AndAlso r.TriggerEvent = triggerEvent)
                    rule.Method.Invoke({New FeatureCancelEventArgs(feature)}, {rule.Parameter})
                Next
            Next
        End Sub
    End Class

    Public Class RuleDef
        Public Property Name As String
        Public Property Assembly As String
        Public Property ClassName As String
    End Class

    Public Class RuleBaseCollection
        Private ReadOnly connection As TBConnection

        Friend Sub New(ByVal connection As TBConnection)
            Me.connection = connection
        End Sub

        ''' <summary>
        ''' Binds the rule to the feature class.
        ''' </summary>
        Public Sub Add(ByVal rule As RuleDef, ByVal featureClass As FeatureClass)
            connection.InsertRow("TB_RULE_BASE", {"RULE_NAME", "ASSEMBLY", "CLASS_NAME", "F_CLASS_NAME"}, {rule.Name, rule.Assembly, rule.ClassName, featureClass.Name})
        End Sub
    End Class

    ''' <summary>
    ''' A feature class of the document, whose table has an ID key.
    ''' </summary>
    Public Class FeatureClass
        Private ReadOnly connection As TBConnection

        Friend Sub New(ByVal connection As TBConnection, ByVal name As String)
            Me.connection = connection
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String

        Public ReadOnly Property TableDoesNotExist As Boolean
            Get
                Return connection.Query("SELECT name FROM sqlite_master WHERE type = 'table' AND name = @p0 COLLATE NOCASE", Name).Rows.Count = 0
            End Get
        End Property

        ''' <summary>
        ''' The columns of the table, each with no value.
        ''' </summary>
        Public ReadOnly Property Attributes As AttributeCollection
            Get
                Dim result As New AttributeCollection()
                If Not TableDoesNotExist Then
                    For Each column As DataColumn In connection.Query(String.Format("SELECT * FROM {0} LIMIT 0", Name)).Columns
                        result.Add(New FeatureAttribute(column.ColumnName, DBNull.Value))
                    Next
                End If
                Return result
            End Get
        End Property

        Public Function CreateFeature() As Feature
            Return New Feature(Attributes)
        End Function

        Public Function GetFeature(ByVal id As Long) As Feature
            Dim row = connection.Query(String.Format("SELECT * FROM {0} WHERE ID = @p0", Name), id).Rows(0)
            Dim result As New Feature(New AttributeCollection())
            For Each column As DataColumn In row.Table.Columns
                result.Attributes.Add(New FeatureAttribute(column.ColumnName, row(column)))
            Next
            Return result
        End Function

        ''' <summary>
        ''' Fires the BeforeInsert rules, then writes all attributes; the new ID is set on the feature.
        ''' </summary>
        Public Sub InsertFeature(ByVal feature As Feature)
            connection.FireRules(Name, feature, RuleTriggerEvent.BeforeInsert)
            connection.InsertRow(Name, feature.Attributes.Select(Function(a) a.Name), feature.Attributes.Select(Function(a) a.Value).ToArray())
            feature.Attributes("ID").Value = connection.Query("SELECT last_insert_rowid()").Rows(0)(0)
            feature.ClearModified()
        End Sub

        ''' <summary>
        ''' Fires the BeforeUpdate rules, then writes the attributes whose Modified flag is set.
        ''' </summary>
        Public Sub UpdateFeature(ByVal feature As Feature)
            connection.FireRules(Name, feature, RuleTriggerEvent.BeforeUpdate)
            Dim modified = feature.Attributes.Where(Function(a) a.Modified).ToList()
            If modified.Count > 0 Then
                Dim assignments = modified.Select(Function(a, i) a.Name & " = @p" & i)
                Dim values = modified.Select(Function(a) a.Value).Concat({feature.Attributes("ID").Value}).ToArray()
                connection.ExecuteNonQuery(String.Format("UPDATE {0} SET {1} WHERE ID = @p{2}", Name, String.Join(", ", assignments), modified.Count), values)
            End If
            feature.ClearModified()
        End Sub
    End Class

    Public Class Feature
        Friend Sub New(ByVal attributes As AttributeCollection)
            Me.Attributes = attributes
        End Sub

        Public ReadOnly Property Attributes As AttributeCollection

        Friend Sub ClearModified()
            For Each attribute In Attributes
                attribute.Modified = False
            Next
        End Sub
    End Class

    Public Class AttributeCollection
        Inherits KeyedCollection(Of String, FeatureAttribute)

        Public Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub

        Protected Overrides Function GetKeyForItem(ByVal item As FeatureAttribute) As String
            Return item.Name
        End Function
    End Class

    ''' <summary>
    ''' An attribute value of a feature; setting the value marks it modified.
    ''' </summary>
    Public Class FeatureAttribute
        Private currentValue As Object

        Friend Sub New(ByVal name As String, ByVal value As Object)
            Me.Name = name
            currentValue = value
        End Sub

        Public ReadOnly Property Name As String

        Public Property Modified As Boolean

        Public Property Value As Object
            Get
                Return currentValue
            End Get
            Set(ByVal value As Object)
                currentValue = value
                Modified = True
            End Set
        End Property

        Public ReadOnly Property IsDBNull As Boolean
            Get
                Return currentValue Is Nothing OrElse Convert.IsDBNull(currentValue)
            End Get
        End Property
    End Class

    Public Class VersionNumber
        Implements IComparable(Of VersionNumber)

        Private ReadOnly number As System.Version

        Public Sub New(ByVal major As Integer, ByVal minor As Integer, ByVal build As Integer)
            number = New System.Version(major, minor, build)
        End Sub

        ''' <summary>
        ''' Reads a text such as "1.00.00".
        ''' </summary>
        Public Sub New(ByVal text As String)
            number = System.Version.Parse(text)
        End Sub

        Public Function CompareTo(ByVal other As VersionNumber) As Integer Implements IComparable(Of VersionNumber).CompareTo
            Return number.CompareTo(other.number)
        End Function

        Public Overrides Function ToString() As String
            Return number.ToString()
        End Function
    End Class

    ''' <summary>
    ''' Declared for the position finder helpers of Version30003, which nothing calls.
    ''' </summary>
    Public Class PositionFinderEntry
        Public Enum GUITypeEnum
            [Default]
        End Enum

        Public Enum InputType
            [Default]
        End Enum

        Public Sub New(ByVal connection As TBConnection, ByVal title As String)
        End Sub

        Public Property GeometryStatement1 As String
        Public Property GeometryStatement2 As String
        Public Property GuiType As GUITypeEnum
        Public Property InputType1 As InputType
        Public Property InputType2 As InputType
        Public Property InputType3 As InputType
        Public Property InputType4 As InputType
        Public Property Priority As Integer
        Public Property SelectStatement1 As String
        Public Property SelectStatement2 As String
        Public Property StatementTitle1 As String
        Public Property StatementTitle2 As String

        ''' <summary>
        ''' Update has an empty body in this stub, and the constructor keeps neither the connection
        ''' nor the title, so nothing reaches the document. The host's entry is stored in the
        ''' document when it is updated.
        ''' </summary>
        Public Sub Update()
        End Sub
    End Class

End Namespace

Namespace Autodesk.Map.IM.Data.Util
    Public Interface IStatusDisplay
    End Interface
End Namespace
