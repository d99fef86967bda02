Imports Autodesk.Map.IM.Update
Imports CK_GA_DE
Imports GasDataModel
Imports Xunit

Public Class DataModelPlugInTests
    <Fact>
    Public Sub NamesTheKit()
        Dim kit As New CK_GA_DEDataModelPlugin()
        Assert.Equal(New DMCodeNumber(2, 8, 1), kit.DataModelCode)
        Assert.Equal("Gas-Datenmodell - Country Kit Deutschland", kit.DataModelCodeText)
        Assert.Equal(CategoryType.Standard, kit.Category())
        Assert.Equal("GA_", kit.CaptionPrefixFallback)
    End Sub

    <Fact>
    Public Sub IsCompatibleOnlyBesideTheGasDataModel()
        Dim kit As New CK_GA_DEDataModelPlugin()
        ' The message starts non-null, so the next assertion proves that a successful check sets
        ' it to Nothing.
        Dim errorMessage = "earlier text"
        Assert.True(kit.IsCompatible(New List(Of DocumentStructureUpdatePlugIn) From {kit, New GasDataModelPlugIn()}, errorMessage))
        Assert.Null(errorMessage)

        ' Without the gas data model plug-in the check fails, and the same variable now holds the
        ' reason.
        Assert.False(kit.IsCompatible(New List(Of DocumentStructureUpdatePlugIn) From {kit}, errorMessage))
        Assert.Equal("Das Gas Country Kit Deutschland kann nur in Verbindung mit dem Gas-Datenmodell verwendet werden.", errorMessage)

        ' A Nothing list throws instead of returning False.
        Assert.Throws(Of ArgumentNullException)(Function() kit.IsCompatible(Nothing, errorMessage))
    End Sub

    <Fact>
    Public Sub UpdateBuildsTheDocumentAndAppliesEachVersionOnce()
        Dim connection = NewDocument()
        Dim kit As New CK_GA_DEDataModelPlugin()
        AnswerDialog("btnOk")

        Dim applied = kit.UpdateDocument(connection)

        ' A new document records no version, so both versions are applied, in ascending order.
        Assert.Equal({"3.0.2", "3.0.3"}, applied.Select(Function(v) v.Version.ToString()))
        Assert.Equal(8, connection.FeatureClasses.Where(Function(fc) Not fc.TableDoesNotExist).Count())
        ' Both versions are now recorded in TB_STRUCTURE_VERSION, so a second update applies none.
        Assert.Empty(kit.UpdateDocument(connection))
    End Sub

    <Fact>
    Public Sub StructureFileIsOracleWithoutActiveApplication()
        Dim connection = NewDocument()
        ' Without an active application the structure file is not found, and the exception message
        ' names the file it expected.
        Autodesk.Map.IM.Forms.Application.Active = Nothing

        Dim thrown = Assert.Throws(Of StructureUpdateException)(Function() New CK_GA_DEDataModelPlugin().UpdateDocument(connection))

        Assert.Contains("ga_de_ck.genx", thrown.Message)
    End Sub
End Class
