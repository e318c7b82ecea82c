Namespace DataLayer.Interfaces

    ''' <summary>El nombre con que las pantallas y los lectores de interfaces llaman a la base de las interfaces (EntityObjects.CLS_GenericSQLInterfaseDAO).</summary>
    Public Class CLS_GenericSQLInterfaseDAO
        Inherits EntityObjects.CLS_GenericSQLInterfaseDAO

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal SQLConnString As String)
            MyBase.New(SQLConnString)
        End Sub

    End Class

End Namespace
