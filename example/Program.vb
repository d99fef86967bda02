' The start: does the host's part for the kit on the SQLite document named on the command line.
Imports Autodesk.Map.IM.Data
Imports Autodesk.Map.IM.Update
Imports CKGADE = CK_GA_DE.CK_GA_DEDataModelPlugin

Module Program
    ''' <summary>
    ''' Takes the SQLite file path as args(0), then returns 1 when the kit rejects the plug-in list
    ''' and 0 once the whole run is done.
    ''' </summary>
    Function Main(ByVal args As String()) As Integer
        Dim connection As New TBConnection(args(0))
        ' This is set before the kit runs, because the tests show that UpdateDocument throws a
        ' StructureUpdateException when Application.Active is Nothing.
        Autodesk.Map.IM.Forms.Application.Active = New Autodesk.Map.IM.Forms.Application(connection, AppDomain.CurrentDomain.BaseDirectory)

        Dim kit As New CKGADE()
        Console.WriteLine("{0}, code {1}, category {2}, caption prefix {3}", kit.DataModelCodeText, kit.DataModelCode, kit.Category(), kit.CaptionPrefixFallback)
        Dim errorMessage As String = Nothing
        ' The kit is compatible only when the gas data model plug-in is in the list; the kit alone
        ' gives False and a message.
        Dim compatible = kit.IsCompatible(New List(Of DocumentStructureUpdatePlugIn) From {kit, New GasDataModel.GasDataModelPlugIn()}, errorMessage)
        Console.WriteLine("compatible: {0}", compatible)
        If Not compatible Then
            Console.WriteLine(errorMessage)
            Return 1
        End If

        ' Only versions above those recorded in TB_STRUCTURE_VERSION run, so a second run on the
        ' same file prints none.
        For Each version In kit.UpdateDocument(connection)
            Console.WriteLine("applied {0}: {1}", version.Version, version.Commentary)
        Next
        For Each tableName In {"TB_GN_DIALOG"}.Concat(connection.FeatureClasses.Select(Function(fc) fc.Name & "_MODEL"))
            ' The table's existence is checked first because counting the rows of a missing table
            ' would throw; a count of 0 prints 0 without the second query.
            Dim count = connection.Query("SELECT COUNT(*) FROM sqlite_master WHERE name = @p0", tableName).Rows(0)(0)
            Console.WriteLine("{0}: {1} rows", tableName, If(count = 0, 0, connection.Query("SELECT COUNT(*) FROM " & tableName).Rows(0)(0)))
        Next

        ' Classes registered in TB_FEATURE_CLASS without a table are skipped, since inserting into
        ' them would fail.
        For Each featureClass In connection.FeatureClasses.Where(Function(fc) Not fc.TableDoesNotExist)
            Dim feature = featureClass.CreateFeature()
            featureClass.InsertFeature(feature)
            Dim id As Long = feature.Attributes("ID").Value
            Print("inserted", featureClass, id)
            ' A feature read back has no Modified flags set, so this update writes only what the
            ' BeforeUpdate rules set.
            featureClass.UpdateFeature(featureClass.GetFeature(id))
            Print("updated", featureClass, id)
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Prints the date and user fields of the feature as read back from the document.
    ''' </summary>
    Private Sub Print(ByVal action As String, ByVal featureClass As FeatureClass, ByVal id As Long)
        Dim attributes = featureClass.GetFeature(id).Attributes
        Console.WriteLine("{0} {1} {2}: {3}", action, featureClass.Name, id, String.Join(", ", {"DATE_CREATED", "USER_CREATED", "DATE_MODIFIED", "USER_MODIFIED"}.Select(Function(name) name & "=" & attributes(name).Value.ToString())))
    End Sub
End Module
