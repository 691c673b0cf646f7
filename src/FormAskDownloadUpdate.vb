''' <summary>
''' Shows a new version to the user. Yes closes the dialog with DialogResult.Yes, and Details tries
''' to open DetailsLink, ignoring any failure to start it.
''' </summary>
Public Class FormAskDownloadUpdate

    Public Link As String
    Public Version As String
    Public DetailsLink As String


    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub YesButton_Click(sender As Object, e As EventArgs) Handles YesButton.Click

        Me.DialogResult = DialogResult.Yes
        Me.Close()

    End Sub

    Private Sub DetailsButton_Click(sender As Object, e As EventArgs) Handles DetailsButton.Click
        Try
            Process.Start(Me.DetailsLink)
        Catch
        End Try
    End Sub
End Class
