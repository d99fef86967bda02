' Stand-in, written for this project, for the gas data model plug-in (code 2.8.10) that the kit
' requires beside it: it has no structure versions.
Imports Autodesk.Map.IM.Update

Namespace GasDataModel

    Public Class GasDataModelPlugIn
        Inherits DocumentStructureUpdatePlugIn

        Public Overrides ReadOnly Property CaptionPrefixFallback As String
            Get
                Return "GA_"
            End Get
        End Property

        Public Overrides ReadOnly Property DataModelCode As DMCodeNumber
            Get
                Return New DMCodeNumber(2, 8, 10)
            End Get
        End Property

        Public Overrides ReadOnly Property DataModelCodeText As String
            Get
                Return "Gas-Datenmodell"
            End Get
        End Property

        Public Overrides Function Category() As CategoryType
            Return CategoryType.Standard
        End Function

        Public Overrides Function IsCompatible(ByVal updatePlugIns As List(Of DocumentStructureUpdatePlugIn), ByRef errorMessage As String) As Boolean
            errorMessage = Nothing
            Return True
        End Function

        Protected Overrides Function GetConventionalStructureVersions() As ICollection(Of DocumentStructureUpdateVersionBase)
            Return New List(Of DocumentStructureUpdateVersionBase)
        End Function
    End Class

End Namespace
