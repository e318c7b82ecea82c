Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace BusinessLayer

    ''' <summary>Series asignadas a cada usuario (libro eFact_UserSerie).</summary>
    Public Class CLS_UserSerieBAL

        Public Const BookName As String = "eFact_UserSerie"

        ''' <summary>Columnas del libro: el usuario (también como AsignadoAUsuario, como lo filtran las operaciones) y la serie.</summary>
        Friend Class CLS_UserSerieRow
            Public Property Id As Integer
            Public Property Usuario As String
            Public Property AsignadoAUsuario As String
            Public Property Serie As String
        End Class

        ''' <summary>
        ''' Each instance keeps its own book, and the ConnectionString property below only forwards
        ''' to it, so set it before reading or saving.
        ''' </summary>
        Private ReadOnly m_Book As New CLS_EntityBook(Of CLS_UserSerieRow)(BookName)

        Public Property ConnectionString As String
            Get
                Return m_Book.ConnectionString
            End Get
            Set(ByVal value As String)
                m_Book.ConnectionString = value
            End Set
        End Property

        ''' <summary>Las asignaciones que cumplen la condición dada (con o sin WHERE); sin condición, todas.</summary>
        Public Function GetUserSerie(ByVal Filter As String) As List(Of EntityObjects.CLS_UserSerieInfo)
            ' The filter is first reduced by CLS_UserSucursalBAL.Condition, so a filter with no
            ' '=' becomes empty and returns every assignment; AsignadoAUsuario is not copied into
            ' the result.
            Return m_Book.GetAll(CLS_UserSucursalBAL.Condition(Filter)).Select(Function(r) New EntityObjects.CLS_UserSerieInfo With {.Id = r.Id, .Usuario = r.Usuario, .Serie = r.Serie}).ToList()
        End Function

        ''' <summary>El resultado de la consulta de series dada.</summary>
        Public Function GetUserSerieAsDataTable(ByVal Sql As String) As DataTable
            ' Unlike GetUserSerie, the SQL text runs as given and does not pass through Condition.
            Return QueryTable(ConnectionString, Sql)
        End Function

        Public Function DeleteByUser(ByVal Filter As String) As Integer
            ' It loads the matching rows, deletes each by Id and adds up the counts Delete
            ' returns; a filter with no '=' matches, and so deletes, every row.
            Return GetUserSerie(Filter).Sum(Function(u) m_Book.Delete(u.Id))
        End Function

        Public Function Save(ByVal Info As EntityObjects.CLS_UserSerieInfo) As Integer
            ' The user goes into both Usuario and AsignadoAUsuario, and the Id passed in is
            ' replaced by the one Save returns, so the caller's object carries it afterwards.
            Info.Id = m_Book.Save(New CLS_UserSerieRow With {.Usuario = Info.Usuario, .AsignadoAUsuario = Info.Usuario, .Serie = Info.Serie}, Info.Id)
            Return Info.Id
        End Function

    End Class

    ''' <summary>Sucursales asignadas a cada usuario (libro eFact_UserSucursal).</summary>
    Public Class CLS_UserSucursalBAL

        Public Const BookName As String = "eFact_UserSucursal"

        Friend Class CLS_UserSucursalRow
            Public Property Id As Integer
            Public Property Usuario As String
            Public Property AsignadoAUsuario As String
            Public Property Sucursal As String
        End Class

        Private ReadOnly m_Book As New CLS_EntityBook(Of CLS_UserSucursalRow)(BookName)

        Public Property ConnectionString As String
            Get
                Return m_Book.ConnectionString
            End Get
            Set(ByVal value As String)
                m_Book.ConnectionString = value
            End Set
        End Property

        ''' <summary>La condición de un filtro dado como "WHERE cond" o "cond"; vacío si no es una condición.</summary>
        Friend Shared Function Condition(ByVal Filter As String) As String
            ' For example, " where Usuario='u1' " is trimmed, loses its six-character WHERE prefix
            ' in any letter case, and is kept because it contains '='. Null, a bare WHERE, or a
            ' text without '=' such as a LIKE yields an empty condition.
            Dim text As String = If(Filter, "").Trim()
            If text.StartsWith("WHERE ", StringComparison.OrdinalIgnoreCase) Then text = text.Substring(6).Trim()
            Return If(text.Contains("="), text, String.Empty)
        End Function

        Public Function GetUserSucursal(ByVal Filter As String) As List(Of EntityObjects.CLS_UserSucursalInfo)
            Return m_Book.GetAll(Condition(Filter)).Select(Function(r) New EntityObjects.CLS_UserSucursalInfo With {.Id = r.Id, .Usuario = r.Usuario, .Sucursal = r.Sucursal}).ToList()
        End Function

        Public Function DeleteByUser(ByVal Filter As String) As Integer
            ' As in the series version, each matching Id is deleted one at a time and the counts
            ' are summed.
            Return GetUserSucursal(Filter).Sum(Function(u) m_Book.Delete(u.Id))
        End Function

        Public Function Save(ByVal Info As EntityObjects.CLS_UserSucursalInfo) As Integer
            ' As in the series Save, Usuario is stored twice and Info.Id is overwritten with the
            ' saved row's id.
            Info.Id = m_Book.Save(New CLS_UserSucursalRow With {.Usuario = Info.Usuario, .AsignadoAUsuario = Info.Usuario, .Sucursal = Info.Sucursal}, Info.Id)
            Return Info.Id
        End Function

    End Class

End Namespace
