' Thin data-access class over CLS_GenericSQLInterfaseDAO; its two constructors give the base
' either its default setup or the SQL connection string they are handed.
Namespace DataLayer.Interfaces
Public Class CLS_AlmacenInterfaseDAO
    Inherits CLS_GenericSQLInterfaseDAO

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal SQLConnString As String)
        MyBase.New(SQLConnString)
    End Sub
    Public Sub ImportDocuments()
        Try

            If gSystemConfig IsNot Nothing Then

            End If

        Catch ex As Exception

        End Try

    End Sub

End Class
End Namespace
