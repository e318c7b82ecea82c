Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.Complementos
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos

Namespace Business

    ''' <summary>Los complementos de pago leídos de otro sistema: sus pagos y documentos relacionados en los libros de RecepcionPagos.</summary>
    Partial Public Class CLS_ComplementosPagosBAL

        Private ReadOnly m_DAO As New CLS_RecepcionPagosDAO

        Public Property ConnectionString As String
            Get
                Return m_DAO.ConnectionString
            End Get
            Set(ByVal value As String)
                m_DAO.ConnectionString = value
            End Set
        End Property

        ''' <summary>Graba el pago como nuevo (Nuevo) o sobre el de su Id; devuelve su Id.</summary>
        Public Function Insert2(ByVal Pago As CLS_Pago, ByVal Nuevo As Boolean) As Integer
            Return If(Nuevo OrElse Pago.Id <= 0, m_DAO.Insert2(Pago), m_DAO.Update2(Pago))
        End Function

        ''' <summary>Graba el documento relacionado del pago como nuevo (Nuevo) o sobre el de su Id; devuelve su Id.</summary>
        Public Function Insert3(ByVal Doc As CLS_DoctoRelacionado, ByVal Nuevo As Boolean) As Integer
            Return If(Nuevo OrElse Doc.Id <= 0, m_DAO.Insert3(Doc), m_DAO.Update3(Doc))
        End Function

    End Class

End Namespace
