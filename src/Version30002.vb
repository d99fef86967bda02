Imports Autodesk.Map.IM.Data
Imports Autodesk.Map.IM.Update

''' <summary>
''' Represents version 3.0.2 of the document structure.
''' </summary>
Public Class Version30002
	Inherits DocumentStructureUpdateVersionBase

#Region "Constructors"

	''' <summary>
	''' Initializes a new instance of the <see cref="Version30002"/> class.
	''' </summary>
	Public Sub New()
	End Sub

#End Region 'Constructors

#Region "Implementation of abstract methods"

	Public Overrides ReadOnly Property Commentary() As String
		Get
			Return My.Resources.Version30002Commentary
		End Get
	End Property

	Public Overrides ReadOnly Property Version() As VersionNumber
		Get
			Return New VersionNumber(3, 0, 2)
		End Get
	End Property

	''' <summary>
	''' Performs the structure update for version 3.0.2.
	''' </summary>
	''' <param name="status">Can be used by a subclass to display the status of the update process.</param>
	Public Overrides Sub UpdateStructure(ByVal status As Autodesk.Map.IM.Data.Util.IStatusDisplay)
		' Actual structure update
		For Each fc As FeatureClass In TBConnection.FeatureClasses.Where(Function(f) Not f.TableDoesNotExist)
			' Each attribute is added only when missing, so this update can run on a class
			' that already has some of the four fields without adding them twice.
			If Not fc.Attributes.Contains(My.Resources.AttrDATE_CREATED) Then
				AddFeatureClassAttributeDate(fc.Name, My.Resources.AttrDATE_CREATED, "Erstellt am", "")
			End If
			If Not fc.Attributes.Contains(My.Resources.AttrDATE_MODIFIED) Then
				AddFeatureClassAttributeDate(fc.Name, My.Resources.AttrDATE_MODIFIED, "Zuletzt geändert am", "")
			End If
			If Not fc.Attributes.Contains(My.Resources.AttrUSER_CREATED) Then
				' User columns hold up to 255 characters for the account name that the feature
				' rules write.
				AddFeatureClassAttributeVarchar2(fc.Name, My.Resources.AttrUSER_CREATED, 255, "Erstellt von", "")
			End If
			If Not fc.Attributes.Contains(My.Resources.AttrUSER_MODIFIED) Then
				AddFeatureClassAttributeVarchar2(fc.Name, My.Resources.AttrUSER_MODIFIED, 255, "Zuletzt geändert von", "")
			End If
		Next

		' assign new FeatureRules to FeatureClasses
		Dim fr As New UpdateDateUserAttributesFeatureRules()
		' GetRules returns two rules, one for insert and one for update, and each is bound to
		' every feature class.
		For Each rule As Autodesk.Map.IM.Data.FeatureRules.FeatureRuleDef In fr.GetRules()
			' The lookup uses the same rule name, assembly and class name under which the rule
			' plug-in registers its rules.
			Dim rd = TBConnection.RuleDefs(rule.Name, fr.Assembly, fr.ClassName)
			For Each clss As Autodesk.Map.IM.Data.FeatureClass In TBConnection.FeatureClasses
				TBConnection.RuleBases.Add(rd, clss)
			Next
		Next
	End Sub

#End Region 'Implementation of abstract methods

End Class
