Imports System.IO
Imports System.Windows.Forms
Imports Autodesk.Map.IM.Data
Imports CK_GA_DE
Imports Xunit

' Every test sets the one active application, so none runs beside another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The host's part for the tests: a new SQLite document as the active application, updated by
''' the kit, with the update options dialog answered by pressing its buttons.
''' </summary>
Friend Module Host
    ''' <summary>
    ''' Whether the help button was visible when the dialog was last answered.
    ''' </summary>
    Friend HelpShown As Boolean

    ''' <summary>
    ''' The update options dialog that was last answered.
    ''' </summary>
    Friend Answered As Form

    Friend Function NewDocument(Optional ByVal rootDirectory As String = Nothing) As TBConnection
        Dim connection As New TBConnection(Path.GetTempFileName())
        Autodesk.Map.IM.Forms.Application.Active = New Autodesk.Map.IM.Forms.Application(connection, If(rootDirectory, AppDomain.CurrentDomain.BaseDirectory))
        Return connection
    End Function

    Friend Function UpdatedDocument() As TBConnection
        Dim connection = NewDocument()
        AnswerDialog("btnOk")
        Call New CK_GA_DEDataModelPlugin().UpdateDocument(connection)
        Return connection
    End Function

    ''' <summary>
    ''' Once the update options dialog shows, unchecks the named check boxes and presses the button.
    ''' </summary>
    Friend Sub AnswerDialog(ByVal button As String, ByVal ParamArray uncheck As String())
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim dialog = System.Windows.Forms.Application.OpenForms.OfType(Of DAL.UpdateSettingsForm)().FirstOrDefault()
                If dialog Is Nothing Then Return
                timer.Dispose()
                Answered = dialog
                HelpShown = dialog.Controls.Find("btnHelp", True)(0).Visible
                For Each name In uncheck
                    CType(dialog.Controls.Find(name, True)(0), CheckBox).Checked = False
                Next
                CType(dialog.Controls.Find(button, True)(0), Button).PerformClick()
            End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' The rows of the table, none where it is missing.
    ''' </summary>
    Friend Function RowCount(ByVal connection As TBConnection, ByVal table As String) As Long
        If connection.Query("SELECT name FROM sqlite_master WHERE name = @p0", table).Rows.Count = 0 Then Return 0
        Return connection.Query("SELECT COUNT(*) FROM " & table).Rows(0)(0)
    End Function
End Module
