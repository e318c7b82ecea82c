Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace BusinessLayer.Interfase

    ''' <summary>La configuración de la interfaz de archivos (libro eFact_InterfaseConfig, un campo por opción).</summary>
    Public Class CLS_ConfiguracionBAL

        Public Const BookName As String = "eFact_InterfaseConfig"

        Private ReadOnly m_Book As New CLS_EntityBook(Of CLS_ConfiguracionInfo)(BookName)

        Public Property ConnectionString As String
            Get
                Return m_Book.ConnectionString
            End Get
            Set(ByVal value As String)
                m_Book.ConnectionString = value
            End Set
        End Property

        ''' <summary>La configuración guardada, o una con los valores por omisión si aún no hay.</summary>
        Public Function LoadConfiguracionInterfase() As CLS_ConfiguracionInfo
            Return If(m_Book.GetAll("").FirstOrDefault(), New CLS_ConfiguracionInfo)
        End Function

        Public Function Save(ByVal Info As CLS_ConfiguracionInfo) As Integer
            Dim existing As DataTable = If(String.IsNullOrEmpty(m_Book.TableName()), New DataTable, m_Book.GetTable(""))
            Return m_Book.SaveCreatingBook(Info, If(existing.Rows.Count > 0, CInt(existing.Rows(0)("NUM_DOC")), 0), "Configuración de la interfaz de archivos")
        End Function

    End Class

End Namespace
