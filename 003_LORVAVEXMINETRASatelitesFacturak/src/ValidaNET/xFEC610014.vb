''' <summary>
''' Importación de CFDs de ValidaNET: the import screen of xFEC610015 (folder or files, validation against the SAT,
''' save to the received-CFD book), with the branch its callers leave at its default.
''' </summary>
Public Class xFEC610014
    Inherits xFEC610015

    Public Sub New()
        MyBase.New()
        Me.Name = "xFEC610014"
        Me.Text = "Importación de CFDs"
    End Sub

End Class
