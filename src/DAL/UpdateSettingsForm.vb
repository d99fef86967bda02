Namespace DAL
Public Class UpdateSettingsForm
    Private ReadOnly _helpFilePath As String

    Public ReadOnly Property HelpFilePath As String
        Get
            Return _helpFilePath
        End Get
    End Property


    Public Sub New(ByVal helpFilePath As String)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _helpFilePath = helpFilePath
        ' File.Exists is false for null, empty or missing paths, so Process.Start only receives an
        ' existing file.
        btnHelp.Visible = IO.File.Exists(_helpFilePath)
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Process.Start(HelpFilePath)
    End Sub

End Class
End Namespace
