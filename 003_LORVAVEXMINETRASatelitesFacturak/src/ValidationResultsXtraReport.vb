''' <summary>
''' Runs the base constructor, then InitializeComponent to set up this instance's components.
''' </summary>
Public Class ValidationResultsXtraReport
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
