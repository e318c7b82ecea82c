Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

Namespace BusinessLayer.AssemblyStructures

    ''' <summary>
    ''' Install-and-check routine of ValidaNET: its books (configuration, company, suppliers, operation types,
    ''' certificates, received CFDs, mail templates) and its menu rows, committed or rolled back as one unit. Each step
    ''' moves the row of ProgressTable that the progress window follows.
    ''' </summary>
    Public Class CLS_ChkValidaNet

        Inherits LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_AssemblyStructure

        ''' <summary>
        ''' This name is the root of the menu, the owner of every book structure built here, and the
        ''' result of GetAssemblyName.
        ''' </summary>
        Private Const m_AssemblyName As String = "ValidaNET"
        Private Const AssemblyDescription As String = "Recepción y validación de Facturas Electrónicas de proveedores."
        ''' <summary>
        ''' Every menu option created by VerifyMenu runs this executable.
        ''' </summary>
        Private Const DefaultApplicationExe As String = "ValidaNET.exe"

        ''' <summary>
        ''' One row: Value (steps done, of 11) and Text (the step running).
        ''' </summary>
        Public ReadOnly Property ProgressTable As New DataTable("Progress")

        ''' <summary>
        ''' The single row starts at 0 steps and no text.
        ''' </summary>
        Public Sub New()
            ProgressTable.Columns.Add("Value", GetType(Integer))
            ProgressTable.Columns.Add("Text", GetType(String))
            ProgressTable.Rows.Add(0, String.Empty)
        End Sub

        ''' <summary>
        ''' Each call adds exactly one to Value; a successful run makes ten calls, ending at 10.
        ''' DoEvents lets the progress window repaint while the steps run on the calling thread.
        ''' </summary>
        Private Sub Progress(ByVal Text As String)
            ProgressTable.Rows(0)("Value") = CInt(ProgressTable.Rows(0)("Value")) + 1
            ProgressTable.Rows(0)("Text") = Text
            Application.DoEvents()
        End Sub

#Region " Override Methods"

        ''' <summary>
        ''' Every step runs through one connection set installed in SqlHelper.CHKConnections. It is
        ''' committed only after the last step, and any exception rolls all of it back.
        ''' </summary>
        Public Overrides Function ExecuteAssemblyBookStructure() As Integer
            Dim _CHKConnections As CLS_CHKConnections = Nothing
            Try
                _CHKConnections = New CLS_CHKConnections()
                ' The transactions are started before the set is installed, so no statement runs
                ' through it unopened.
                _CHKConnections.StartConnectionsAndTransactions()
                SqlHelper.CHKConnections = _CHKConnections

                Progress("Libros de ValidaNET")
                ' The base routine's result is kept and returned only after the commit.
                Dim result As Integer = MyBase.ExecuteAssemblyBookStructure

                Progress("Comprobantes recibidos")
                Call New CLS_ComprobanteBAL().VerifyComprobanteBook()

                Progress("Configuración")
                Call New CLS_GeneralConfigBAL().VerifyGuardataSetup()

                Progress("Tipos de documentos")
                Dim _TipoComprobanteBAL As New CLS_TipoComprobanteBAL
                _TipoComprobanteBAL.AlterTableFieldReport()
                _TipoComprobanteBAL.VerifyDefaultCFDTypes()

                Progress("Certificados")
                Dim _CertificadoBAL As New CLS_CertificadoBAL()
                ' An existing certificates book only has its fields checked; otherwise the book is
                ' created.
                If _CertificadoBAL.CheckIfBookExists() Then
                    _CertificadoBAL.CheckFields()
                Else
                    _CertificadoBAL.CreateBook()
                End If
                ' The SAT's seal certificates (SATsellos), which the certificate download registers.
                SqlHelper.ExecuteNonQuery(My.Resources.CreateTableSATsellos, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)

                Progress("Plantillas de correo")
                ' The mail templates book is created only if missing. CheckFields and the default
                ' templates then run in both cases.
                If Not New CoreFoundation.eBOOK.BusinessLayer.CLS_Book().ChkifBookExists(DataLayer.CLS_MailTemplateDAO.BookName) Then
                    CoreFoundation.eBook.EntityObjects.MOD_Funciones.CreateBook(DataLayer.CLS_MailTemplateDAO.BookName, "Plantillas de Correo", True, False, 370, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                End If
                Call New DataLayer.CLS_MailTemplateDAO().CheckFields()
                DataLayer.CLS_MailTemplateDAO.VerifyDefaultTemplatesCfg()

                Progress("Pagos recibidos")
                ' This writes into iSubSets and iSubSetProcesses, the books declared in
                ' GetDefaultBookStruct.
                VerifyPagosRecibidosSubset()

                Progress("Menú")
                VerifyMenu()

                Progress("Guardando")
                ' The set is committed and then uninstalled, so later SqlHelper calls no longer go
                ' through it.
                _CHKConnections.CloseWithCommit()
                SqlHelper.CHKConnections = Nothing
                Progress("Terminado")
                Return result
            Catch ex As Exception
                ' Rollback happens only once the set has been built and installed; a failure while
                ' building it skips the rollback.
                If SqlHelper.CHKConnections IsNot Nothing AndAlso _CHKConnections IsNot Nothing Then
                    _CHKConnections.CloseWithRollBack()
                End If
                SqlHelper.CHKConnections = Nothing
                ' Only the message travels on; the original exception type and stack are not kept.
                Throw New Exception(ex.Message)
            End Try
        End Function

        Public Overrides Function GetAssemblyDescription() As String
            Return AssemblyDescription
        End Function

        Public Overrides Function GetAssemblyIcon() As Drawing.Image
            ' ValidaNET supplies no icon and no URL.
            Return Nothing
        End Function

        Public Overrides Function GetAssemblyName() As String
            Return m_AssemblyName
        End Function

        Public Overrides Function GetAssemblyUrl() As String
            Return String.Empty
        End Function

        Public Overrides Function GetDefaultBookStruct() As List(Of CoreFoundation.eBook.BusinessLayer.CLS_BookStructure)
            ' Order: configuration, company, suppliers with their extra field, operation types,
            ' certificates, then four books of header fields only.
            Dim result As New List(Of CoreFoundation.eBook.BusinessLayer.CLS_BookStructure)
            result.Add(New CLS_GeneralConfigBAL().GetBookStructure(m_AssemblyName))
            result.Add(New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL().GetCompanyInfoBookStructure(m_AssemblyName))
            ' The suppliers, with the supplier's key (ClaveProveedor) that the ERP connectors' query (CLS_InterfazEvnerenDAO) reads.
            Dim Suppliers = New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_SupplierBAL().GetSupplierBookStructure(m_AssemblyName)
            ' The field is appended below the supplier template's existing fields.
            AddHeaderFields(Suppliers.Template, "ClaveProveedor:TEXTO")
            result.Add(Suppliers)
            result.Add(New CLS_TipoComprobanteBAL().GetTipoOperacionBookStructure())
            result.Add(New CLS_CertificadoBAL().GetCertificateBookStructure(m_AssemblyName))
            ' The branding (logo and legend) printed on the CFD, by company document (book_id; 0 for every company), that the general configuration assistant edits.
            result.Add(HeaderBookStructure("CFD", "Datos del CFD", "book_id:NUMERO", "Logotipo:TEXTO", "Leyenda:TEXTO"))
            ' The log of the CFDIs that the screen frmBitacoraCFDI queries, with the columns of its list.
            result.Add(HeaderBookStructure("Bitácora CFDI", "Bitácora CFDI", "ClienteMinetra:TEXTO", "Cliente:TEXTO", "Nombre Cliente:TEXTO", "Tabla Cliente:TEXTO", "Emisor:TEXTO", "PDF:TEXTO", "XML:TEXTO", "TipoDocumento:TEXTO", "FolioInterno:TEXTO", "Fecha:FECHA", "Usuario:TEXTO", "Estatus:TEXTO"))
            ' The subsets (chains of stored procedures) that the lists of ShowPagosRecibidos run (CLS_SubSet), with their processes.
            result.Add(HeaderBookStructure("iSubSets", "Subconjuntos", "Name:TEXTO", "Description:TEXTO"))
            result.Add(HeaderBookStructure("iSubSetProcesses", "Procesos de los subconjuntos", "SubsetId:NUMERO", "Orden:NUMERO", "Process:TEXTO", "Parameters:TEXTO"))
            Return result
        End Function

        ''' <summary>
        ''' The structure of a book of header fields only, each given as Name:TYPE.
        ''' </summary>
        Private Shared Function HeaderBookStructure(ByVal Name As String, ByVal Description As String, ParamArray Fields As String()) As CoreFoundation.eBook.BusinessLayer.CLS_BookStructure
            Dim Template As New CoreFoundation.eBook.BusinessLayer.CLS_Template With {.Description = Name, .Version = "1.0.0.0", .Fields = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Field_Collection()}
            AddHeaderFields(Template, Fields)
            Return New CoreFoundation.eBook.BusinessLayer.CLS_BookStructure(m_AssemblyName, New CoreFoundation.eBook.EntityObjects.CLS_BookInfo With {.Name = Name, .Description = Description}, Description, Template)
        End Function

        ''' <summary>
        ''' Adds header fields to the template, each given as Name:TYPE, below the fields it holds.
        ''' </summary>
        Private Shared Sub AddHeaderFields(ByVal Template As CoreFoundation.eBook.BusinessLayer.CLS_Template, ParamArray Fields As String())
            ' Each spec is split at ':', so "Fecha:FECHA" gives name Fecha and type FECHA. Each
            ' spec needs a colon, and only the first two parts are used.
            For Each Field As String() In Fields.Select(Function(f) f.Split(":"c))
                ' Coord_Y is read before the add, so fields stack 20 apart below any existing
                ' ones. With 3 fields present, the next goes at 60, then 80. Every field is an "E"
                ' section field of length 4001.
                Template.Fields.Add(New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With {.FieldName = Field(0), .Description = Field(0), .FieldType = Field(1), .SectionType = "E"c, .Length = 4001, .Coord_X = 5, .Coord_Y = Template.Fields.Count * 20, .Width = 200})
            Next
        End Sub

#End Region

#Region "Verificación de elementos propios del sistema"

        ''' <summary>
        ''' The ValidaNET folder of the Estuder menu, with a row per screen: ValidaNET.exe &amp;USR &amp;PASS &lt;code&gt;.
        ''' </summary>
        Public Sub VerifyMenu()
            Try
                Dim MenuBAL As New CLS_MENU
                ' The root folder is created with parent 0; its position becomes the parent of
                ' every folder below.
                Dim pos As Integer = MenuBAL.CreateMenuItem(0, m_AssemblyName, "", m_AssemblyName)
                Dim Folders As New Dictionary(Of String, Integer)
                ' Each row gives a folder, a caption and a screen code: 18 options in six folders.
                For Each Row As String() In {
                    New String() {"Configuración", "Configuración General", "AAK"},
                    New String() {"Configuración", "Configuración General ValidaNET", "AAK1"},
                    New String() {"Configuración", "Asistente de Configuración Inicial", "ACI"},
                    New String() {"Configuración", "Asistente de Configuración General", "AAL"},
                    New String() {"Configuración", "Reglas de Impresión", "AAJ"},
                    New String() {"Configuración", "Orden de las Reglas de Impresión", "AAJ2"},
                    New String() {"Configuración", "Formatos de Impresión", "FI"},
                    New String() {"Catálogos", "Proveedores", "BBA"},
                    New String() {"Operación", "Facturas Recibidas", "CEA"},
                    New String() {"Operación", "Facturas Recibidas 2", "CEA2"},
                    New String() {"Operación", "Facturas Recibidas 3", "63"},
                    New String() {"Operación", "Facturas Recibidas 4", "63.12"},
                    New String() {"Operación", "Importación de CFDs", "CDA"},
                    New String() {"Conectores", "Conector ValidaNET-SAP (Evneren)", "82"},
                    New String() {"Conectores", "Conector ValidaNET-Albedor", "82.01"},
                    New String() {"Conectores", "Conector ValidaNET-Dorvovik", "82.04"},
                    New String() {"Procesos", "Verificación de Tablas", "DCV"},
                    New String() {"Utilerías", "Parámetros en uso", "DJ"}}
                    ' A folder is created only the first time its name appears, and the dictionary
                    ' reuses it for the following rows.
                    If Not Folders.ContainsKey(Row(0)) Then Folders(Row(0)) = MenuBAL.CreateMenuItem(pos, Row(0), "", m_AssemblyName)
                    ' The parameters become, for example, "&USR &PASS AAK" for the first option.
                    MenuBAL.CreateMenuOption(Folders(Row(0)), Row(1), "", "EXE", DefaultApplicationExe, "&USR &PASS " & Row(2), Nothing, "", m_AssemblyName, "")
                Next
            Catch ex As Exception
                ' The prefix tells which step failed once ExecuteAssemblyBookStructure passes the
                ' message on.
                Throw New Exception(String.Format("VerifyMenu:  {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' The subset RecepcionPagoRecibidosSubset of the received payments list (ShowPagosRecibidos): one process, the
        ''' procedure SP_VALIDANET_RECEPCION_PAGOS that lists the documents of the payments series' book eFact_SRECPAG09.
        ''' </summary>
        Public Sub VerifyPagosRecibidosSubset()
            ' The procedure script runs on every check, even when the subset already exists.
            SqlHelper.ExecuteNonQuery(My.Resources.SP_VALIDANET_RECEPCION_PAGOS, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
            ' An existing subset ends the step, so reruns never add a second subset or process.
            If New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet().GetSubSetConfiguration("RecepcionPagoRecibidosSubset") IsNot Nothing Then Return
            ' The ID returned by the insert links the process row, with Orden 1, to this subset.
            Dim SubsetId As Integer = CoreFoundation.eBook.DataLayer.Functions.InsertinBook("iSubSets", New List(Of CoreFoundation.Common.DataLayer.CLS_FieldValues) From {
                New CoreFoundation.Common.DataLayer.CLS_FieldValues("Name", "RecepcionPagoRecibidosSubset"), New CoreFoundation.Common.DataLayer.CLS_FieldValues("Description", "Pagos recibidos")}, Nothing)
            CoreFoundation.eBook.DataLayer.Functions.InsertinBook("iSubSetProcesses", New List(Of CoreFoundation.Common.DataLayer.CLS_FieldValues) From {
                New CoreFoundation.Common.DataLayer.CLS_FieldValues("SubsetId", SubsetId), New CoreFoundation.Common.DataLayer.CLS_FieldValues("Orden", 1),
                New CoreFoundation.Common.DataLayer.CLS_FieldValues("Process", "SP_VALIDANET_RECEPCION_PAGOS")}, Nothing)
        End Sub

#End Region

    End Class

End Namespace
