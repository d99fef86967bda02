Imports System.IO
Imports Autodesk.Map.IM.Update
Imports CK_GA_DE
Imports Xunit

''' <summary>
''' Runs the kit's document update on fresh SQLite documents and checks what it imported, answering
''' the options dialog through Host. A dialog answer must be armed before UpdateDocument, since its
''' timer waits for the dialog that the update opens. OK imports dialog IDs 101 to 103 and two rows
''' per model table, while Abort throws and leaves those tables empty.
''' </summary>
Public Class UpdateDialogTests
    Private ReadOnly modelTables As String() = {"GA_ANODE_MODEL", "GA_ARMATURE_MODEL", "GA_CASING_MODEL", "GA_FITTING_MODEL", "GA_METER_MODEL", "GA_PIPE_MODEL", "GA_TANK_MODEL", "GA_VALVE_MODEL"}

    <Fact>
    Public Sub StartImportsTheDialogDefinitionsAndTheModels()
        Dim connection = UpdatedDocument()

        Assert.False(HelpShown)
        Assert.True(Answered.IsDisposed)
        ' Sequence equality is order-sensitive, so ORDER BY ID keeps the comparison stable.
        Assert.Equal({101L, 102L, 103L}, connection.Query("SELECT ID FROM TB_GN_DIALOG ORDER BY ID").Rows.Cast(Of DataRow).Select(Function(row) CLng(row(0))))
        Assert.All(modelTables, Sub(table) Assert.Equal(2, RowCount(connection, table)))
    End Sub

    <Theory>
    <InlineData("cbImportDialogDefinitions")>
    <InlineData("cbImportModelFeatures")>
    Public Sub UncheckedChoiceLeavesItsImportOut(ByVal choice As String)
        Dim connection = NewDocument()
        AnswerDialog("btnOk", choice)

        Call New CK_GA_DEDataModelPlugin().UpdateDocument(connection)

        ' With cbImportModelFeatures unchecked, dialog rows are expected to exist and
        ' GA_PIPE_MODEL stays empty.
        Assert.Equal(choice <> "cbImportDialogDefinitions", RowCount(connection, "TB_GN_DIALOG") > 0)
        Assert.Equal(choice <> "cbImportModelFeatures", RowCount(connection, "GA_PIPE_MODEL") > 0)
    End Sub

    <Fact>
    Public Sub AbortThrowsAndImportsNothing()
        ' Writes a PDF under Template/GA_DE_CK of a random root; with it there, the help button is
        ' expected to be visible.
        Dim root = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName(), "Template", "GA_DE_CK"))
        File.WriteAllText(Path.Combine(root.FullName, "GA_DE_Country Kit Workbook 2016.pdf"), "%PDF-1.4")
        Dim connection = NewDocument(root.Parent.Parent.FullName)
        AnswerDialog("btnAbort")

        Assert.Throws(Of StructureUpdateException)(Function() New CK_GA_DEDataModelPlugin().UpdateDocument(connection))

        Assert.True(HelpShown)
        Assert.True(Answered.IsDisposed)
        Assert.Equal(0, RowCount(connection, "TB_GN_DIALOG"))
        Assert.All(modelTables, Sub(table) Assert.Equal(0, RowCount(connection, table)))
    End Sub
End Class
