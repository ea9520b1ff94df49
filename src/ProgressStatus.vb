''' <summary>
''' Status bar that can show a progress bar inside one of its panels. The progress bar starts
''' hidden, and the stored panel index starts at -1. Assigning setProgressBar stores a panel index
''' and makes that panel owner-drawn. Each DrawItem event then moves and resizes the progress bar to
''' the drawn bounds and shows it.
''' </summary>
Public Class ProgressStatus
    Inherits StatusBar
    Public progressBar As ProgressBar
    Private _progressBar As Integer

    Public Sub New()

        progressBar = New ProgressBar()
        _progressBar = -1
        progressBar.Hide()
        Me.Controls.Add(progressBar)
    End Sub
    Public Property setProgressBar() As Integer

        Get
            Return _progressBar
        End Get

        Set(ByVal value As Integer)
            _progressBar = value
            Me.Panels(_progressBar).Style = StatusBarPanelStyle.OwnerDraw
        End Set

    End Property
    Private Sub Reposition(ByVal sender As Object, ByVal sbdevent As StatusBarDrawItemEventArgs) Handles Me.DrawItem

        progressBar.Location = New Point(sbdevent.Bounds.X, _
            sbdevent.Bounds.Y)
        progressBar.Size = New Size(sbdevent.Bounds.Width, _
            sbdevent.Bounds.Height)
        progressBar.Show()
    End Sub

End Class
