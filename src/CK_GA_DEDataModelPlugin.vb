Imports System.Collections.Generic
Imports Autodesk.Map.IM.Config
Imports Autodesk.Map.IM.Data
Imports Autodesk.Map.IM.Update
Imports Autodesk.Map.IM.Forms
Imports System.IO

''' <summary>
''' Data model version upgrade/downgrade plugin.
''' </summary>
Public Class CK_GA_DEDataModelPlugin
	Inherits XmlBasedDocumentStructureUpdatePlugIn

#Region "Member variables"

	''' <summary>
	''' Also returned as CaptionPrefixFallback below.
	''' </summary>
	Private Const dataModelCaptionPrefix As String = "GA_"

#End Region

#Region "Implementation of abstract methods"

	''' <summary>
	''' Gets the prefix that is to be removed from LUDESC entries when making a displayed text.
	''' </summary>
	Public Overrides ReadOnly Property CaptionPrefixFallback() As String
		Get
			Return dataModelCaptionPrefix
		End Get
	End Property

	''' <summary>
	''' Gets the data model code.
	''' </summary>
	Public Overrides ReadOnly Property DataModelCode() As DMCodeNumber
		Get
			' This plug-in's own code. IsCompatible requires a different one, 2.8.10, from
			' another plug-in.
			Return New DMCodeNumber(2, 8, 1)
		End Get
	End Property

	''' <summary>
	''' Gets the data model code text.
	''' </summary>
	Public Overrides ReadOnly Property DataModelCodeText() As String
		Get
			Return "Gas-Datenmodell - Country Kit Deutschland"
		End Get
	End Property

	''' <summary>
	''' Attaches the events for each version to the parameter.
	''' </summary>
	''' <param name="versionEvents">The dictionary to attach the events to.</param>
	Protected Overrides Sub AttachVersionEvents(ByVal versionEvents As IDictionary(Of System.Version, XmlBasedStructureVersionEvents))
	End Sub

	''' <summary>
	''' Gets the category type of the plugin.
	''' </summary>
	''' <returns>The category type</returns>
	Public Overrides Function Category() As CategoryType
		Return CategoryType.Standard
	End Function

	''' <summary>
	''' Gets all structure version(s) that this plugin can handle, as created with the current tools.
	''' </summary>
	''' <returns>The array of structure version objects.</returns>
	Protected Overrides Function GetConventionalStructureVersions() As ICollection(Of DocumentStructureUpdateVersionBase)
		Return CollectAllStructureUpdateClasses()
	End Function

	''' <summary>
	''' Returns the path and name of the structure update file and its corresponding resource name.
	''' </summary>
	''' <param name="xmlStructureUpdateFile">Contians the path and name of the file upon return.</param>
	''' <param name="fullQualifiedXmlStructureUpdateResourceName">Contians the name of the resource upon return.</param>
	''' <remarks>If overriding this method, the FileInfo object should be constructed from a fully-qualified path and name in order to use
	''' the ToString method that is applied on catching exceptions.</remarks>
	Protected Overrides Sub GetXmlStructurePath(ByRef xmlStructureUpdateFile As FileInfo, ByRef fullQualifiedXmlStructureUpdateResourceName As String)
		' Same template folder that Version30003 uses for the help and form files.
		Dim tmpPath As String = Path.Combine(InstallationInfo.RootDirectory.FullName, "Template\GA_DE_CK")
		Dim tmpDBType As String = String.Empty
		' With no active application, for example outside a running session, the Oracle
		' structure file is chosen.
		If Autodesk.Map.IM.Forms.Application.Active Is Nothing Then
			tmpDBType = "Oracle"
		Else
			tmpDBType = Autodesk.Map.IM.Forms.Application.Active.Connection.Identifier.DatabaseType
		End If

		' For any other database type, both ByRef outputs are left as the caller passed them.
		Select Case tmpDBType
			Case "Oracle"
				xmlStructureUpdateFile = New FileInfo(Path.Combine(tmpPath, "Data Model\ga_de_ck.genx"))
				fullQualifiedXmlStructureUpdateResourceName = "ga_de_ck.genx"
			Case "SQL Server"
				xmlStructureUpdateFile = New FileInfo(Path.Combine(tmpPath, "Data Model\ga_de_ck_sqlserver2008.genx"))
				fullQualifiedXmlStructureUpdateResourceName = "ga_de_ck_sqlserver2008.genx"
			Case "SQLite"
				xmlStructureUpdateFile = New FileInfo(Path.Combine(tmpPath, "Data Model\ga_de_ck_sqlite.genx"))
				fullQualifiedXmlStructureUpdateResourceName = "ga_de_ck_sqlite.genx"
		End Select
	End Sub

	Public Overrides Function IsCompatible(ByVal updatePlugIns As System.Collections.Generic.List(Of Autodesk.Map.IM.Update.DocumentStructureUpdatePlugIn), ByRef errorMessage As String) As Boolean
		' The code a companion plug-in must report for this kit to be usable.
		Dim dmGA = New DMCodeNumber(2, 8, 10)

		' A null list is an error, while an empty list only fails the check below.
		If updatePlugIns Is Nothing Then
			Throw New ArgumentNullException("updatePlugIns")
		End If
		Dim hasGA As Boolean = (From plugIn In updatePlugIns
								Where plugIn.DataModelCode.Equals(dmGA)
								Select plugIn).Any()

		If Not hasGA Then
			' Returned to the caller as the reason this plug-in cannot be used.
			errorMessage = "Das Gas Country Kit Deutschland kann nur in Verbindung mit dem Gas-Datenmodell verwendet werden."
			Return False

		End If

		' Cleared on success, so the caller never sees text left over from an earlier call.
		errorMessage = Nothing
		Return True
	End Function
#End Region

End Class
