Imports System.Security.Principal
Imports System.Windows.Forms
Imports Autodesk.Map.IM.Data
Imports Autodesk.Map.IM.Data.FeatureRules
Imports Autodesk.Map.IM.Events
Imports Autodesk.Map.IM.FeatureRules

''' <summary>
''' Sets the date and user fields when inserting or updating GA features.
''' </summary>
Public Class UpdateDateUserAttributesFeatureRules
	Inherits FeatureRulePlugIn

	''' <summary>
	''' Stays Nothing until OnLoad runs, and is then shared by every feature the rules process.
	''' </summary>
	Dim userName As String

#Region "Contitional configuration methods"

	''' <summary>
	''' This method is called by the TBCore framework to query the IFeatureRulePlugin implementation
	''' of the available rules. The FeatureRule attributes in the corresponding class configure
	''' the name, rule trigger events, and the parameters for the methods which actually implement
	''' the rule.
	''' </summary>
	''' <returns>An array containing FeatureRuleDef definitions.</returns>
	Public Overrides Function GetRules() As FeatureRuleDef()
		' Define the rules
		Dim result(1) As FeatureRuleDef
		' Both rules share the description and the "UpdateModificationHistory" parameter. They
		' differ only in trigger event and handler, and their names are looked up by
		' Version30002.
		result(0) = New FeatureRuleDef(30,
									   "GA_CK_DE_UpdateDateUserAttributes_BI",
									   My.Resources.FEATURE_RULE_UPDATE_DATE_USER_ATTRIBUTES_DESCRIPTION,
									   RuleTriggerEvent.BeforeInsert,
									   New BeforeInsertUpdateFeatureRuleDelegate(AddressOf UpdateDateUserAttributes_BI),
									   "UpdateModificationHistory",
									   New VersionNumber("1.00.00"))
		result(1) = New FeatureRuleDef(30,
									   "GA_CK_DE_UpdateDateUserAttributes_BU",
									   My.Resources.FEATURE_RULE_UPDATE_DATE_USER_ATTRIBUTES_DESCRIPTION,
									   RuleTriggerEvent.BeforeUpdate,
									   New BeforeInsertUpdateFeatureRuleDelegate(AddressOf UpdateDateUserAttributes_BU),
									   "UpdateModificationHistory",
									   New VersionNumber("1.00.00"))
		' The array has two entries, because "Dim result(1)" declares upper bound 1.
		Return result
	End Function

#End Region 'Contitional configuration methods

	Public Overrides Sub OnLoad(sender As Object, e As EventArgs)
		MyBase.OnLoad(sender, e)
		Dim p As New WindowsPrincipal(WindowsIdentity.GetCurrent())
		' Read once at load, so every insert and update in this session records the same
		' Windows account name.
		userName = p.Identity.Name
	End Sub

	''' <summary>
	''' Update date attributes on insert.
	''' TBCore has already populated relevant columns with data, but the timestamp should be current
	''' </summary>
	''' <param name="eventArgs">Each TBEventObject defines a feature to process.</param>
	''' <param name="parameters">The parameters set in the FeatureRuleDef definitions.</param>
	Private Sub UpdateDateUserAttributes_BI(ByVal eventArgs As FeatureCancelEventArgs(), ByVal ParamArray parameters As String())
		For Each e As FeatureCancelEventArgs In eventArgs
			Dim feature = e.Feature
			' Each field is checked first, so feature classes without these attributes are
			' left untouched.
			If feature.Attributes.Contains(My.Resources.AttrDATE_CREATED) Then
				feature.Attributes.Item(My.Resources.AttrDATE_CREATED).Value = Date.Now
			End If
			If feature.Attributes.Contains(My.Resources.AttrUSER_CREATED) Then
				feature.Attributes.Item(My.Resources.AttrUSER_CREATED).Value = userName
			End If
			' A new feature starts with no modification date or user, even if values were
			' supplied. Fields that are already null are not written.
			If feature.Attributes.Contains(My.Resources.AttrDATE_MODIFIED) AndAlso Not feature.Attributes.Item(My.Resources.AttrDATE_MODIFIED).IsDBNull Then
				feature.Attributes.Item(My.Resources.AttrDATE_MODIFIED).Value = Nothing
			End If
			If feature.Attributes.Contains(My.Resources.AttrUSER_MODIFIED) AndAlso Not feature.Attributes.Item(My.Resources.AttrUSER_MODIFIED).IsDBNull Then
				feature.Attributes.Item(My.Resources.AttrUSER_MODIFIED).Value = Nothing
			End If
		Next
	End Sub

	''' <summary>
	''' Update date attributes for update.
	''' </summary>
	''' <param name="eventArgs">Each TBEventObject defines a feature to process.</param>
	''' <param name="parameters">The parameters set in the FeatureRuleDef definitions.</param>
	Private Sub UpdateDateUserAttributes_BU(ByVal eventArgs As FeatureCancelEventArgs(), ByVal ParamArray parameters As String())
		For Each e As FeatureCancelEventArgs In eventArgs
			Dim feature = e.Feature
			' Clearing the Modified flag keeps edits to the creation fields from being treated
			' as changes, so the insert values are preserved.
			If feature.Attributes.Contains(My.Resources.AttrDATE_CREATED) AndAlso feature.Attributes.Item(My.Resources.AttrDATE_CREATED).Modified Then
				feature.Attributes.Item(My.Resources.AttrDATE_CREATED).Modified = False
			End If
			If feature.Attributes.Contains(My.Resources.AttrUSER_CREATED) AndAlso feature.Attributes.Item(My.Resources.AttrUSER_CREATED).Modified Then
				feature.Attributes.Item(My.Resources.AttrUSER_CREATED).Modified = False
			End If
			If feature.Attributes.Contains(My.Resources.AttrDATE_MODIFIED) Then
				' Date.Now is the local time of the machine running the rule.
				feature.Attributes.Item(My.Resources.AttrDATE_MODIFIED).Value = Date.Now
			End If
			If feature.Attributes.Contains(My.Resources.AttrUSER_MODIFIED) Then
				feature.Attributes.Item(My.Resources.AttrUSER_MODIFIED).Value = userName
			End If
		Next
	End Sub
End Class
