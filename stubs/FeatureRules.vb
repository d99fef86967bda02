' Stand-in for the host application's API, written for this project: feature rules, their
' plug-in base and the event arguments they receive. Only the members that the plug-ins and the
' host's part in example/ call.
Imports Autodesk.Map.IM.Data
Imports Autodesk.Map.IM.Data.FeatureRules

Namespace Autodesk.Map.IM.Data.FeatureRules

    Public Enum RuleTriggerEvent
        BeforeInsert
        BeforeUpdate
    End Enum

    Public Delegate Sub BeforeInsertUpdateFeatureRuleDelegate(ByVal eventArgs As Events.FeatureCancelEventArgs(), ByVal parameters As String())

    ''' <summary>
    ''' A rule that a feature rule plug-in offers: its name, when it fires, what it calls and with
    ''' which parameter.
    ''' </summary>
    Public Class FeatureRuleDef
        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal description As String, ByVal triggerEvent As RuleTriggerEvent, ByVal method As BeforeInsertUpdateFeatureRuleDelegate, ByVal parameter As String, ByVal version As VersionNumber)
            Me.Name = name
            Me.TriggerEvent = triggerEvent
            Me.Method = method
            Me.Parameter = parameter
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property TriggerEvent As RuleTriggerEvent
        Public ReadOnly Property Method As BeforeInsertUpdateFeatureRuleDelegate
        Public ReadOnly Property Parameter As String
    End Class

End Namespace

Namespace Autodesk.Map.IM.FeatureRules

    Public MustInherit Class FeatureRulePlugIn
        Public MustOverride Function GetRules() As FeatureRuleDef()

        ''' <summary>
        ''' Called once when the host loads the plug-in for a connection.
        ''' </summary>
        Public Overridable Sub OnLoad(ByVal sender As Object, ByVal e As EventArgs)
        End Sub

        Public ReadOnly Property Assembly As String
            Get
                Return [GetType]().Assembly.GetName().Name
            End Get
        End Property

        Public ReadOnly Property ClassName As String
            Get
                Return [GetType]().FullName
            End Get
        End Property
    End Class

End Namespace

Namespace Autodesk.Map.IM.Events

    Public Class FeatureCancelEventArgs
        Inherits EventArgs

        Public Sub New(ByVal feature As Feature)
            Me.Feature = feature
        End Sub

        Public ReadOnly Property Feature As Feature
    End Class

End Namespace
