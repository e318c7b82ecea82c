Namespace BusinessLayer

    ''' <summary>Sucursales (lugares de expedición) de la compañía, del libro eFact_Sucursales.</summary>
    Public Class CLS_SucursalBAL

        Private ReadOnly m_DAO As New CLS_SucursalDAO

        Public Property ConnectionString As String
            Get
                Return m_DAO.ConnectionString
            End Get
            Set(ByVal value As String)
                m_DAO.ConnectionString = value
            End Set
        End Property

        Public Function GetSucursal(ByVal SucursalId As Integer) As CLS_SurcursalInfo
            Return m_DAO.GetSucursal(SucursalId)
        End Function

        Public Function GetSucursales() As List(Of CLS_SurcursalInfo)
            Return m_DAO.GetSucursales()
        End Function

        ''' <summary>El documento de la sucursal que se abre para editar.</summary>
        Public Function GetDocumentNumber() As Integer
            Return m_DAO.GetDocumentNumber()
        End Function

    End Class

End Namespace
