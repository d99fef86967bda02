Imports System.Security.Principal
Imports Autodesk.Map.IM.Data
Imports CK_GA_DE
Imports Xunit

Public Class FeatureRuleTests
    Private ReadOnly fieldNames As String() = {"DATE_CREATED", "DATE_MODIFIED", "USER_CREATED", "USER_MODIFIED"}

    <Fact>
    Public Sub Version30002AddsTheFieldsWhereTheTableExistsAndBindsTheRules()
        Dim connection = NewDocument()
        ' GA_PIPE already has DATE_CREATED, and SQLite rejects adding a column twice, so the
        ' update has to add only the missing fields.
        connection.ExecuteNonQuery("CREATE TABLE GA_PIPE (ID INTEGER PRIMARY KEY, DATE_CREATED DATE)")
        ' This class is registered without a table, so the update has to pass it by and leave it
        ' tableless.
        connection.ExecuteNonQuery("INSERT INTO TB_FEATURE_CLASS (NAME) VALUES (@p0)", "GA_GONE")
        AnswerDialog("btnOk")

        Call New CK_GA_DEDataModelPlugin().UpdateDocument(connection)

        For Each featureClass In connection.FeatureClasses.Where(Function(fc) fc.Name <> "GA_GONE")
            Assert.All(fieldNames, Sub(name) Assert.True(featureClass.Attributes.Contains(name), featureClass.Name & "." & name))
        Next
        Assert.True(connection.FeatureClasses.Single(Function(fc) fc.Name = "GA_GONE").TableDoesNotExist)
        ' There are two rule rows per registered class, counting the tableless GA_GONE, so nine
        ' registered classes would give 18 rows.
        Assert.Equal(2 * connection.FeatureClasses.Count, RowCount(connection, "TB_RULE_BASE"))
    End Sub

    <Fact>
    Public Sub InsertSetsCreatedAndClearsModified()
        Dim pipes = UpdatedDocument().FeatureClasses.Single(Function(fc) fc.Name = "GA_PIPE")
        Dim feature = pipes.CreateFeature()
        ' Both modified fields are set before the insert, yet the stored row has to hold null for
        ' them.
        feature.Attributes("DATE_MODIFIED").Value = New Date(2000, 1, 1)
        feature.Attributes("USER_MODIFIED").Value = "someone"
        ' The lower bound allows one second of slack for the stored creation time.
        Dim before = Date.Now.AddSeconds(-1)

        pipes.InsertFeature(feature)

        Dim stored = pipes.GetFeature(feature.Attributes("ID").Value).Attributes
        Assert.InRange(CDate(stored("DATE_CREATED").Value), before, Date.Now)
        Assert.Equal(WindowsIdentity.GetCurrent().Name, stored("USER_CREATED").Value)
        Assert.True(stored("DATE_MODIFIED").IsDBNull)
        Assert.True(stored("USER_MODIFIED").IsDBNull)
    End Sub

    <Fact>
    Public Sub UpdateSetsModifiedAndKeepsCreated()
        Dim pipes = UpdatedDocument().FeatureClasses.Single(Function(fc) fc.Name = "GA_PIPE")
        Dim inserted = pipes.CreateFeature()
        pipes.InsertFeature(inserted)
        Dim id As Long = inserted.Attributes("ID").Value
        ' The creation date is read from the stored row before the update so it can be compared
        ' after it.
        Dim created = pipes.GetFeature(id).Attributes("DATE_CREATED").Value
        Dim feature = pipes.GetFeature(id)
        ' These lines try to overwrite the created fields; the assertions require the stored
        ' values to stay as they were inserted.
        feature.Attributes("DATE_CREATED").Value = New Date(2000, 1, 1)
        feature.Attributes("USER_CREATED").Value = "someone"
        Dim before = Date.Now.AddSeconds(-1)

        pipes.UpdateFeature(feature)

        Dim stored = pipes.GetFeature(id).Attributes
        Assert.Equal(created, stored("DATE_CREATED").Value)
        ' The insert stored the current Windows account as creator, and the update has to leave it
        ' unchanged.
        Assert.Equal(WindowsIdentity.GetCurrent().Name, stored("USER_CREATED").Value)
        Assert.InRange(CDate(stored("DATE_MODIFIED").Value), before, Date.Now)
        Assert.Equal(WindowsIdentity.GetCurrent().Name, stored("USER_MODIFIED").Value)
    End Sub
End Class
