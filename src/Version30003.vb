' Upgrades the GA Country Kit document structure to version 3.0.3. The constructor points the base
' class at the kit's help PDF and dialog definition file under the installation's template folder.
' The base class then calls the overridden hooks: model features are inserted by running SQL
' commands from resource strings, while feature searches and additional tasks are left empty. Two
' helpers fill position-finder entries: one builds a new entry, the other changes and saves an
' existing one.
Imports System.IO
Imports Autodesk.Map.IM.Data

''' <summary>
''' Represents version 3.0.3 of the document structure.
''' </summary>
Public Class Version30003
	Inherits DAL.CustomizableStructureUpdateVersion

#Region "Constructors"

	''' <summary>
	''' Initializes a new instance of the <see cref="Version30003"/> class.
	''' </summary>
	Public Sub New()
		' Needs an active application, because Application.Active is read without a null check, so
		' creating this class without one fails.
		Dim templatePath As String = Path.Combine(Autodesk.Map.IM.Forms.Application.Active.RootDirectory, "Template\GA_DE_CK")
		HelpFilePath = Path.Combine(templatePath, "GA_DE_Country Kit Workbook 2016.pdf")
		DialogDefinitionPath = Path.Combine(templatePath, "Forms\GA_DE_Forms.xml")
	End Sub

#End Region 'Constructors

#Region "Implementation of abstract methods"

	Public Overrides ReadOnly Property Commentary() As String
		Get
			Return "Zusatzinhalte Country Kit GA."
		End Get
	End Property

	Public Overrides ReadOnly Property Version() As VersionNumber
		Get
			Return New VersionNumber(3, 0, 3)
		End Get
	End Property

	Protected Overrides Sub ImportFeatureSearches()
	End Sub

	Protected Overrides Sub ImportModelFeatures()
		InsertModels(My.Resources.GA_ANODE_MODEL)
		InsertModels(My.Resources.GA_ARMATURE_MODEL)
		InsertModels(My.Resources.GA_CASING_MODEL)
		InsertModels(My.Resources.GA_FITTING_MODEL)
		InsertModels(My.Resources.GA_METER_MODEL)
		InsertModels(My.Resources.GA_PIPE_MODEL)
		InsertModels(My.Resources.GA_TANK_MODEL)
		InsertModels(My.Resources.GA_VALVE_MODEL)
	End Sub

	Protected Overrides Sub PerformAdditionalTasks()
	End Sub

#End Region 'Implementation of abstract methods

	''' <summary>
	''' Executes the semicolon separated commands of a model resource.
	''' </summary>
	''' <param name="insertCommands">The commands to execute.</param>
	Private Sub InsertModels(ByVal insertCommands As String)
		' Each resource holds several statements separated by semicolons; a trailing semicolon
		' leaves an empty last piece, which the length check below skips.
		For Each command As String In insertCommands.Split(";"c)
			If command.Trim().Length <> 0 Then
				If Autodesk.Map.IM.Forms.Application.Active.Connection.Identifier.DatabaseType.Equals("Oracle") Then
					TBConnection.ExecuteNonQuery(command)
				Else
					' Non-Oracle databases get the statement with "FROM dual " removed, so "SELECT
					' 1 FROM dual UNION" runs as "SELECT 1 UNION".
					TBConnection.ExecuteNonQuery(command.Replace("FROM dual ", ""))
				End If
			End If
		Next
	End Sub

	''' <summary>
	''' Fills only the first statement slot and gives all four input slots the same type; the entry
	''' is returned unsaved, with no Update call here.
	''' </summary>
	Private Function CreatePositionFinderEntryOneItem(ByVal title As String, ByVal guiType As PositionFinderEntry.GUITypeEnum, ByVal itemInputType As PositionFinderEntry.InputType, ByVal statementTitle As String, ByVal selectStatement As String, ByVal geometryStatement As String, ByVal priority As Integer) As PositionFinderEntry
		Dim entry As New PositionFinderEntry(TBConnection, title)
		entry.GeometryStatement1 = geometryStatement
		entry.GuiType = guiType
		entry.InputType1 = itemInputType
		entry.InputType2 = itemInputType
		entry.InputType3 = itemInputType
		entry.InputType4 = itemInputType
		entry.Priority = priority
		entry.SelectStatement1 = selectStatement
		entry.StatementTitle1 = statementTitle
		Return entry
	End Function

	''' <summary>
	''' Fills the first two statement slots, gives all four input slots one type, then saves the
	''' entry through Update.
	''' </summary>
	Private Sub UpdatePositionFinderEntryOneItem(ByRef entry As PositionFinderEntry, ByVal guiType As PositionFinderEntry.GUITypeEnum, ByVal itemInputType As PositionFinderEntry.InputType, ByVal statementTitle1 As String, ByVal statementTitle2 As String, ByVal selectStatement1 As String, ByVal selectStatement2 As String, ByVal geometryStatement1 As String, ByVal geometryStatement2 As String, ByVal priority As Integer)
		entry.GeometryStatement1 = geometryStatement1
		entry.GeometryStatement2 = geometryStatement2
		entry.GuiType = guiType
		entry.InputType1 = itemInputType
		entry.InputType2 = itemInputType
		entry.InputType3 = itemInputType
		entry.InputType4 = itemInputType
		entry.Priority = priority
		entry.SelectStatement1 = selectStatement1
		entry.SelectStatement2 = selectStatement2
		entry.StatementTitle1 = statementTitle1
		entry.StatementTitle2 = statementTitle2
		entry.Update()
	End Sub

End Class
