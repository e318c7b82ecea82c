Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace BusinessLayer

    ''' <summary>Configuración general de Facturak: un renglón del libro eFact_GralConfig con un campo por opción.</summary>
    Public Class CLS_GeneralConfigBAL

        Public Const BookName As String = "eFact_GralConfig"

        Private ReadOnly m_Book As New CLS_EntityBook(Of CLS_GeneralConfigInfo)(BookName)

        Public Property ConnectionString As String
            Get
                Return m_Book.ConnectionString
            End Get
            Set(ByVal value As String)
                m_Book.ConnectionString = value
            End Set
        End Property

        ''' <summary>La configuración guardada, o una nueva con sus valores por omisión cuando no hay ninguna.</summary>
        Public Function GetGeneralConfig() As CLS_GeneralConfigInfo
            Dim all As List(Of CLS_GeneralConfigInfo) = m_Book.GetAll("")
            Return If(all.Count > 0, all(0), New CLS_GeneralConfigInfo)
        End Function

        Public Function GetEntityObject() As CLS_GeneralConfigInfo
            Return GetGeneralConfig()
        End Function

        ''' <summary>Lee la configuración de la base del sistema del proyecto actual.</summary>
        Public Shared Function LoadGeneralConfiguracion() As CLS_GeneralConfigInfo
            Return New CLS_GeneralConfigBAL().GetGeneralConfig()
        End Function

        Public Function Save(ByVal GeneralConfig As CLS_GeneralConfigInfo) As Integer
            Return m_Book.Save(GeneralConfig, GeneralConfig.Id)
        End Function

        ''' <summary>
        ''' Deja grabada la configuración cuando aún no existe, para que el proyecto de Guardata pueda asignarse; las consultas
        ''' de estatus van al PAC cuyas credenciales crea la instalación (SW, CLS_ConfiguracionPacBAL.DefaultValue).
        ''' </summary>
        Public Sub VerifyGuardataSetup()
            If m_Book.GetTable("").Rows.Count = 0 Then Save(New CLS_GeneralConfigInfo With {.PSECFDIconsultas = CLS_GeneralConfigInfo.ePSECFDI.SW})
        End Sub

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return m_Book.GetStructure(AssemblyName, "Configuración general de Facturak")
        End Function

    End Class

    ''' <summary>Control de folios comprados y consumidos (libro eFact_FoliosControl).</summary>
    Public Class CLS_FoliosControlBAL

        Public Const BookName As String = "eFact_FoliosControl"

        Private ReadOnly m_Book As New CLS_EntityBook(Of CLS_FoliosControlInfo)(BookName)

        Public Property ConnectionString As String
            Get
                Return m_Book.ConnectionString
            End Get
            Set(ByVal value As String)
                m_Book.ConnectionString = value
            End Set
        End Property

        Public Function GetFoliosControl() As CLS_FoliosControlInfo
            Dim all As List(Of CLS_FoliosControlInfo) = m_Book.GetAll("")
            Return If(all.Count > 0, all(0), Nothing)
        End Function

        ''' <summary>El control de folios leído dentro de la transacción del comprobante que se genera.</summary>
        Public Function GetFoliosControl(ByVal Transaction As PROCNASA.DataAccess.CLS_SqlCommandWithTransaction) As CLS_FoliosControlInfo
            Return GetFoliosControl()
        End Function

        Public Function GetEntityObject() As CLS_FoliosControlInfo
            Return GetFoliosControl()
        End Function

        ''' <summary>Crea el renglón de control cuando falta, sin folios consumidos.</summary>
        Public Sub SetFoliosControl()
            If GetFoliosControl() Is Nothing Then m_Book.Save(New CLS_FoliosControlInfo, 0)
        End Sub

        ''' <summary>El documento del control de folios en su libro (creado sin folios cuando falta).</summary>
        Public Function GetDocumentNumber() As Integer
            SetFoliosControl()
            Return CInt(m_Book.GetTable("").Rows(0)("NUM_DOC"))
        End Function

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return m_Book.GetStructure(AssemblyName, "Control de folios")
        End Function

    End Class

End Namespace
