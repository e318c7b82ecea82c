' Registers the cancellation module with the host program and brings its database objects, menus
' and ribbon entries up to date. ExecuteAssemblyBookStructure opens the shared connections, runs
' the base processing, then checks certificates, configuration, document types, series, stored
' procedures and reports. It finishes with VerifyMenu and VerifyRibbon, and commits all of it in
' one transaction, or rolls back if anything fails. The menu and ribbon helpers first look for an
' existing element by caption or description, and create one only when the lookup returns 0, so
' repeated runs reuse earlier rows. MenuFix and RibbonFixProgramCode rewrite rows left from
' earlier runs so that those lookups match them again.
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.EntityObjects
Imports LORVAVEX.PROCNASA.Clases
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.PROCNASA.GLOBAL
Imports System.Reflection
Imports System.Drawing
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Config
Imports System.Text

Public Class CLS_Cancelacion_CHK

    Inherits LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_AssemblyStructure

    ''' <summary>
    ''' Stored as the ProgramCode of every menu item, ribbon row and book structure this class
    ''' creates; the ribbon lookups filter on it, so changing it hides rows created under the old
    ''' value.
    ''' </summary>
    Private Const m_AssemblyName As String = "CancelaNet"
    Private Const AssemblyDescription As String = "Módulo Integral de Cancelacón de Facturas Electrónicas."
    ''' <summary>
    ''' Executable written into several menu options and copied by MenuFix into ARCHIVO01 of every
    ''' row it rewrites.
    ''' </summary>
    Private Const DefaultApplicationExe As String = "CancelaNET.exe"
    Public ApplicationPath As String = String.Empty

#Region " Override Methods"

    ''' <summary>
    ''' Returns the base result only when every step succeeds and the commit is done;
    ''' SqlHelper.CHKConnections stays assigned to the shared connections afterwards.
    ''' </summary>
    Public Overrides Function ExecuteAssemblyBookStructure() As Integer
        Dim _CHKConnections As CLS_CHKConnections = Nothing
        Try
            _CHKConnections = New CLS_CHKConnections()
            _CHKConnections.StartConnectionsAndTransactions()

            ' If StartConnectionsAndTransactions left every public property of the connections
            ' object unset, Exit Function returns the default 0, with nothing committed and
            ' nothing rolled back.
            If _CHKConnections.GetType().GetProperties().All(Function(x) x.GetValue(_CHKConnections) Is Nothing) Then
                Exit Function
            End If

            ' Publishes the connections through SqlHelper so the business-layer calls below run
            ' inside the same transactions that are committed or rolled back at the end.
            SqlHelper.CHKConnections = _CHKConnections

            ' Call the Default Processing
            Dim result As Integer
            result = MyBase.ExecuteAssemblyBookStructure

            Dim _CertificadoBAL As New CLS_CertificadoBAL()
            ' An existing certificate book only has its fields checked; a missing one is created.
            ' AlterTableCertificateTable then runs in both cases.
            If _CertificadoBAL.CheckIfBookExists() Then
                _CertificadoBAL.CheckFields()
            Else
                _CertificadoBAL.CreateBook()
            End If

            _CertificadoBAL.AlterTableCertificateTable()
            CLS_LibrosFacturakBAL.VerifyDefaultData()

            '** Configuración
            Dim _GeneralConfigBAL As New CLS_GeneralConfigBAL
            _GeneralConfigBAL.VerifyGuardataSetup()

            CLS_ConfiguracionPacBAL.DefaultValue()

            '** Tipos de Documentos.
            Dim _TipoComprobanteBAL As New CLS_TipoComprobanteBAL
            _TipoComprobanteBAL.AlterTableFieldReport()
            _TipoComprobanteBAL.VerifyDefaultCFDTypes()

            '** Series
            Dim _SerieBAL As New Facturak.BusinessLayer.CLS_FoliosControlBAL
            _SerieBAL.SetFoliosControl()

            ' The operations books of the series get their fields (CLS_OperacionDAO.CheckFields) by the general configuration.
            If gGeneralConfig Is Nothing Then gGeneralConfig = CLS_GeneralConfigBAL.LoadGeneralConfiguracion()
            Facturak.BusinessLayer.CLS_CancelacionCFDI.VerifySeriesCancelacionEmitidas()
            Facturak.BusinessLayer.CLS_CancelacionCFDI.VerifySeriesCancelacionRecibidas()
            Facturak.BusinessLayer.CLS_CancelacionCFDI.VerifyMailTemplate()

            Dim _FacturasCancelacion As New Facturak.BusinessLayer.CLS_FacturasCancelacion_BAL
            _FacturasCancelacion.CreateStoredProcedureCancelacionesPendientes()
            Facturak.BusinessLayer.CLS_FacturasCancelacion_BAL.GetOrCreateReportCancelacionesPendientes()
            VerifyMenu()
            VerifyRibbon()
            ' Commit is the last step, after the menu and ribbon changes, so a failure in any
            ' earlier step leaves everything to the rollback in the catch block.
            _CHKConnections.CloseWithCommit()
            Return result
        Catch ex As Exception
            ' Rollback happens only once SqlHelper.CHKConnections has been assigned. A failure
            ' while the connections are being started or checked skips it.
            If SqlHelper.CHKConnections IsNot Nothing AndAlso _CHKConnections IsNot Nothing Then
                _CHKConnections.CloseWithRollBack()
            End If
            ' Rethrown as a new Exception that carries only the original message text.
            Throw New Exception(ex.Message)
        Finally

        End Try
    End Function

    Public Overrides Function GetAssemblyDescription() As String
        Return AssemblyDescription
    End Function

    ''' <summary>
    ''' No icon is supplied; callers receive Nothing.
    ''' </summary>
    Public Overrides Function GetAssemblyIcon() As Drawing.Image
        Return Nothing
    End Function


    Public Overrides Function GetAssemblyName() As String
        Return m_AssemblyName
    End Function

    Public Overrides Function GetAssemblyUrl() As String
        Return String.Empty
    End Function

    ''' <summary>
    ''' Builds the list of book structures for configuration, PAC settings, certificates, series,
    ''' folio control, cancellations, document types, user classification, web service settings,
    ''' documents to cancel and company data, then appends the books the Facturak screens read.
    ''' </summary>
    Public Overrides Function GetDefaultBookStruct() As System.Collections.Generic.List(Of CoreFoundation.eBook.BusinessLayer.CLS_BookStructure)
        Try
            Dim result As New List(Of CoreFoundation.eBook.BusinessLayer.CLS_BookStructure)

            '-> Configuración.
            Dim _GeneralConfigBAL As New CLS_GeneralConfigBAL
            result.Add(_GeneralConfigBAL.GetBookStructure(m_AssemblyName))
            result.Add(CLS_ConfiguracionPacBAL.GetBookStructure(m_AssemblyName))

            Dim _CertificadoBAL As New CLS_CertificadoBAL()
            result.Add(_CertificadoBAL.GetCertificateBookStructure(m_AssemblyName))

            Dim _SerieBAL As New Facturak.BusinessLayer.CLS_SerieBAL
            result.Add(_SerieBAL.GetSeriesBookStructure(m_AssemblyName))

            Dim _FoliosControlBAL As New Facturak.BusinessLayer.CLS_FoliosControlBAL
            result.Add(_FoliosControlBAL.GetBookStructure(m_AssemblyName))

            Dim _FacturasCancelacionBAL As New Facturak.BusinessLayer.CLS_FacturasCancelacion_BAL
            result.Add(_FacturasCancelacionBAL.GetBookStructure(m_AssemblyName))

            Dim _TipoComprobante As New CLS_TipoComprobanteBAL
            result.Add(_TipoComprobante.GetTipoOperacionBookStructure())

            Dim _ClasificacionUsuario As New CLS_ClasificacionUsuario_BAL
            result.Add(_ClasificacionUsuario.GetBookStructure(m_AssemblyName))

            Dim _WebServiceBAL As New CLS_WebServiceConfig_BAL
            result.Add(_WebServiceBAL.GetBookStructure(m_AssemblyName))

            Dim _ComprobantesAcancelar As New CLS_ComprobantesACancelar_BAL
            result.Add(_ComprobantesAcancelar.GetBookStructure(m_AssemblyName))

            Dim _CompaniaBAL As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
            result.Add(_CompaniaBAL.GetCompanyInfoBookStructure(m_AssemblyName))

            '-> Libros que leen las pantallas de Facturak.
            result.AddRange(CLS_LibrosFacturakBAL.GetBookStructures(m_AssemblyName))

            ''** SELLOS
            Dim strQuery As String = My.Resources.CreateTableSATsellos
            ' A side effect outside the returned list: every call runs the script from the
            ' resources against the system connection, not through the shared transactions.
            SqlHelper.ExecuteNonQuery(strQuery, CONFIG.SystemConnectionString)

            Return result
        Catch ex As Exception
            Throw New Exception(ex.Message)
        Finally

        End Try
    End Function

#End Region

#Region "Verificación de elementos propios del sistema"

    ''' <summary>
    ''' Creates the module's menu tree under a root item named after the assembly: Configuración
    ''' with Configuración Básica, Operación with Diaria, and Procesos. Existing items are matched
    ''' by caption in MenusExistentes.
    ''' </summary>
    Public Sub VerifyMenu()
        Try
            Dim _MenuInfo As New CLS_MenuInfo
            _MenuInfo.OptionName = m_AssemblyName
            _MenuInfo.ParentId = 0

            Dim MenuBAL As New CLS_MENU
            ' The existing menus come from one FindBy query made before any creation. Items
            ' created during this run are not added to the list, so later lookups in the same run
            ' only see what existed at the start.
            Dim MenusExistentes As List(Of CLS_MenuInfo) = MenuBAL.FindBy(_MenuInfo)
            Dim _CreacionMenuBAL As New CLS_ReportBAL
            Dim _BookBAL As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book
            Dim NewOptionId As Integer

            ' The root uses parent 0; the id it returns becomes the parent of the three top-level
            ' groups.
            Dim pos As Integer = CreateMenuItem(MenuBAL, MenusExistentes, 0, m_AssemblyName, "", m_AssemblyName)

            '++   CONFIIGURACION
            Dim pos01 As Integer = CreateMenuItem(MenuBAL, MenusExistentes, pos, "Configuración", "", m_AssemblyName)

            Dim pos010 As Integer = CreateMenuItem(MenuBAL, MenusExistentes, pos01, "Configuración Básica", "", m_AssemblyName)

            'Configuracion General
            NewOptionId = MenuBAL.CreateMenuOption(pos010, "Configuración General", "", "EXE", DefaultApplicationExe, "&USR &PASS A", Nothing, "", m_AssemblyName, "")
            'Certificados
            NewOptionId = MenuBAL.CreateMenuOption(pos010, "Certificados", "", "EXE", "Cancelanet.exe", "&USR &PASS F", Nothing, "http://help.example/facturak/media/certificados", m_AssemblyName, "")
            'Series
            NewOptionId = MenuBAL.CreateMenuOption(pos010, "Series/Folios", "", "EXE", "Cancelanet.exe", "&USR &PASS H", Nothing, "http://help.example/facturak/media/series", m_AssemblyName, "")
            'Control de Folios
            NewOptionId = MenuBAL.CreateMenuOption(pos010, "Control de Folios", "", "EXE", "Cancelanet.exe", "&USR &PASS G", Nothing, "", m_AssemblyName, "")
            ' Configuración Multiempresa
            NewOptionId = MenuBAL.CreateMenuOption(pos010, "Configuración Multiempresa", "", "EXE", "Cancelanet.exe", "&USR &PASS CFGA", Nothing, "", m_AssemblyName, "")
            ' Datos de la empresa
            NewOptionId = MenuBAL.CreateMenuOption(pos010, "Datos de la Empresa", "", "EXE", "Cancelanet.exe", "&USR &PASS E", Nothing, "", m_AssemblyName, "")
            ' ** operación
            Dim pos02 As Integer = CreateMenuItem(MenuBAL, MenusExistentes, pos, "Operación", "", m_AssemblyName)

            Dim pos020 As Integer = CreateMenuItem(MenuBAL, MenusExistentes, pos02, "Diaria", "", m_AssemblyName)
            'Cancelaciones Pendientes
            NewOptionId = CreateMenuOption(MenuBAL, MenusExistentes, pos020, "Cancelaciones Pendientes", "", "EXE", DefaultApplicationExe, "&USR &PASS PCAN 1", Nothing, "", m_AssemblyName)
            'Histórico de Cancelaciones
            NewOptionId = CreateMenuOption(MenuBAL, MenusExistentes, pos020, "Histórico de Cancelaciones", "", "EXE", DefaultApplicationExe, "&USR &PASS REP 1", Nothing, "", m_AssemblyName)
            ' ** PROCESOS
            Dim pos03 As Integer = CreateMenuItem(MenuBAL, MenusExistentes, pos, "Procesos", "", m_AssemblyName)
            'Verificación de Tablas
            NewOptionId = MenuBAL.CreateMenuOption(pos03, "Verificación de Tablas", "", "EXE", "Cancelanet.exe", "&USR &PASS CHK", Nothing, "", m_AssemblyName, "")

            '  Correcto bug v5
            MenuFix()
        Catch ex As Exception
            Throw New Exception(String.Format("VerifyMenu:  {0}", ex.Message))
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Order matters: the ribbon table is read once, RibbonFixProgramCode stamps the existing page
    ''' tree with this assembly's ProgramCode in that same table, and only then do the add helpers
    ''' search it by ProgramCode. Without the fix, a page saved under another code would not be
    ''' found and a second page would be inserted.
    ''' </summary>
    Public Sub VerifyRibbon()
        Try
            Dim IdPaginaHome, IdGrupoOperaciones As Integer

            Dim _RibbonConfigurationBAL As New CLS_RibbonConfiguration()
            Dim _dtRibbonConfig As DataTable = _RibbonConfigurationBAL.GetSimpleTable()

            RibbonFixProgramCode("Cancelaciones", _dtRibbonConfig)
            IdPaginaHome = RibbonAddPage("Cancelaciones", _RibbonConfigurationBAL, _dtRibbonConfig)
            IdGrupoOperaciones = RibbonAddGroup("Operación Diaria", IdPaginaHome, _RibbonConfigurationBAL, _dtRibbonConfig)

            '** agregar items al grupo en memoria
            Dim opciones As New List(Of String)
            opciones.Add("Cancelaciones Pendientes")
            opciones.Add("Histórico de Cancelaciones")
            ' Adds both options to the "Operación Diaria" group; an option name missing from the
            ' menu option table makes RibbonAddItems throw, and the error is reported with the
            ' VerifyRibbon prefix.
            RibbonAddItems(opciones, IdGrupoOperaciones, _RibbonConfigurationBAL, _dtRibbonConfig)
        Catch ex As Exception
            Throw New Exception(String.Format("VerifyRibbon: {0}", ex.Message))
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Matches on MenuConfig.OptionName and returns the existing id; otherwise creation is left to
    ''' CLS_MENU with the supplied menu and option info.
    ''' </summary>
    Public Function CreateMenuItem(ByVal MenuBAL As CLS_MENU, ByVal Menus As List(Of CLS_MenuInfo), ByVal MenuConfig As CLS_MenuInfo, ByVal OptionConfig As CLS_MenuOptionInfo) As Integer
        Dim id = MenuFindOptionId(MenuConfig.OptionName, Menus)
        If id > 0 Then Return id

        Return MenuBAL.CreateMenuItem(MenuConfig, OptionConfig)
    End Function

    ''' <summary>
    ''' The lookup ignores ParentId: any item in the list with the same caption counts as existing,
    ''' whatever its parent.
    ''' </summary>
    Public Function CreateMenuItem(ByVal MenuBAL As CLS_MENU, ByVal Menus As List(Of CLS_MenuInfo), ByVal ParentId As Integer, ByVal Caption As String, ByVal Description As String, ByVal ProgramCode As String) As Integer
        Dim id = MenuFindOptionId(Caption, Menus)
        If id > 0 Then Return id

        Return MenuBAL.CreateMenuItem(ParentId, Caption, Description, ProgramCode)
    End Function

    ''' <summary>
    ''' Differs from the next overload by taking an OptionId instead of an assembly path and
    ''' parameter string; both pass an empty string as the last argument.
    ''' </summary>
    Public Function CreateMenuOption(ByVal MenuBAL As CLS_MENU, ByVal Menus As List(Of CLS_MenuInfo), ByVal ParentId As Integer, ByVal Caption As String, ByVal Description As String, ByVal OptionType As String, ByVal OptionId As Integer, ByVal Icon() As Byte, ByVal UrlDocumentation As String, ByVal ProgramCode As String) As Integer
        Dim id = MenuFindOptionId(Caption, Menus)
        If id > 0 Then Return id

        Return MenuBAL.CreateMenuOption(ParentId, Caption, Description, OptionType, OptionId, Icon, UrlDocumentation, ProgramCode, "")
    End Function

    Public Function CreateMenuOption(ByVal MenuBAL As CLS_MENU, ByVal Menus As List(Of CLS_MenuInfo), ByVal ParentId As Integer, ByVal Caption As String, ByVal Description As String, ByVal OptionType As String, ByVal AssemblyPath As String, ByVal Parameters As String, ByVal Icon() As Byte, ByVal UrlDocumentacion As String, ByVal ProgramCode As String) As Integer
        Dim id = MenuFindOptionId(Caption, Menus)
        If id > 0 Then Return id

        Return MenuBAL.CreateMenuOption(ParentId, Caption, Description, OptionType, AssemblyPath, Parameters, Icon, UrlDocumentacion, ProgramCode, "")
    End Function

    ''' <summary>
    ''' Returns the Id of the first entry whose OptionName equals the caption exactly, or 0 when the
    ''' list is Nothing or has no match. Callers treat any id above 0 as existing.
    ''' </summary>
    Public Function MenuFindOptionId(ByVal OptionName As String, ByVal Menus As List(Of CLS_MenuInfo)) As Integer
        If Menus IsNot Nothing Then
            Dim menu As CLS_MenuInfo = Menus.Find(Function(x) x.OptionName = OptionName)
            If menu IsNot Nothing Then Return menu.Id
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Para TODOS los elementos de menú ligados a ESTE ensamblado, se modifica, en pocas palabras, el ProgramCode erroneo por el correcto
    ''' </summary>
    ''' <param name="PageName">Nombre de la página de la cual toma los hijos para poder modificar su ProgramCode</param>
    ''' <param name="dtRibbonConfig">Tabla de datos que se modificara</param>
    ''' <returns>Cantidad de elementos modificados</returns>
    Public Function RibbonFixProgramCode(ByVal PageName As String, ByRef dtRibbonConfig As DataTable) As Integer
        Try
            Dim IdPage As Integer = 0
            Dim myChilds As String = String.Empty

            ' Only the first page with this description is used; with no match, nothing is changed
            ' and 0 is returned.
            Dim RowsFound() As DataRow = dtRibbonConfig.Select(String.Format("ItemType = 0 and Description = '{0}'", PageName))
            If RowsFound IsNot Nothing AndAlso RowsFound.Length > 0 Then
                IdPage = RowsFound(0)("Id")
            Else
                Return 0
            End If

            '** buscar todos los hijos
            Dim mylist = String.Empty
            'Obtener los grupos que contenga la página
            RowsFound = dtRibbonConfig.Select(String.Format("ParentId = {0}", IdPage))
            If RowsFound IsNot Nothing AndAlso RowsFound.Length > 0 Then
                For Each ThisRow As DataRow In RowsFound
                    If String.IsNullOrEmpty(mylist) Then
                        mylist += ThisRow("Id").ToString
                    Else
                        mylist += String.Format(",{0}", ThisRow("Id").ToString)
                    End If
                Next
            End If

            If Not String.IsNullOrEmpty(mylist) Then
                'Obtener todos los items que pertenecen a cada grupo
                RowsFound = dtRibbonConfig.Select(String.Format("ParentId in ({0})", mylist))
                If RowsFound IsNot Nothing AndAlso RowsFound.Length > 0 Then
                    For Each ThisRow As DataRow In RowsFound
                        If String.IsNullOrEmpty(mylist) Then
                            mylist += ThisRow("Id").ToString
                        Else
                            mylist += String.Format(",{0}", ThisRow("Id").ToString)
                        End If
                    Next
                End If
            End If

            ' Appends the page itself, giving "11,12,20,21,10" in the example, or just "10" when
            ' the page has no groups.
            If String.IsNullOrEmpty(mylist) Then
                mylist += CStr(IdPage)
            Else
                mylist += String.Format(",{0}", IdPage)
            End If

            If Not String.IsNullOrEmpty(mylist) Then
                RowsFound = dtRibbonConfig.Select(String.Format("Id in ({0})", mylist))
                If RowsFound IsNot Nothing AndAlso RowsFound.Length > 0 Then
                    For Each ThisRow As DataRow In RowsFound
                        ' Updates the in-memory rows too, so later lookups in the same table see
                        ' the new ProgramCode without reloading it.
                        ThisRow.Item("ProgramCode") = m_AssemblyName
                    Next

                    Dim strQuery As String = String.Format("update dbRibbonConfiguration set ProgramCode = '{0}' where Id in ({1})", m_AssemblyName, mylist)
                    ' Returns the number of rows the database update affected.
                    Return SqlHelper.ExecuteNonQuery(strQuery, CONFIG.EstuderConnectionString)
                End If
            End If
            Return 0
        Catch ex As Exception
            Throw New Exception(String.Format("RibbonFixProgramCode: {0}", ex.Message))
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Reuses a page (ItemType 0) with this description and ProgramCode if the table has one;
    ''' otherwise inserts it at the root and returns the new id. Inserted rows are not added to
    ''' dtRibbonConfig.
    ''' </summary>
    Private Function RibbonAddPage(ByVal PageName As String, ByVal RibbonConfigurationBAL As CLS_RibbonConfiguration, ByVal dtRibbonConfig As DataTable) As Integer
        Dim RibbonConfigurationInfo As New CLS_RibbonConfigurationInfo
        With RibbonConfigurationInfo
            .Descripcion = PageName
            .ParentId = 0
            .Order = 0
            .ItemType = 0 'Página principal
            .ProgramCode = m_AssemblyName
        End With

        Dim PageId As Integer = 0
        PageId = RibbonFindElementId(dtRibbonConfig, RibbonConfigurationInfo)
        If PageId > 0 Then
            Return PageId
        Else
            Return RibbonConfigurationBAL.InsertParent(RibbonConfigurationInfo)
        End If
    End Function

    ''' <summary>
    ''' Same pattern for a group (ItemType 1); the lookup does not check ParentId, so a group with
    ''' the same name under another page of this assembly would be reused.
    ''' </summary>
    Private Function RibbonAddGroup(ByVal GroupName As String, ByVal PageId As Integer, ByVal RibbonConfigurationBAL As CLS_RibbonConfiguration, ByVal dtRibbonConfig As DataTable) As Integer
        Dim RibbonConfigurationInfo As New CLS_RibbonConfigurationInfo
        With RibbonConfigurationInfo
            .Descripcion = GroupName
            .ParentId = PageId
            .Order = 0
            .ItemType = 1 'Grupo de Opciones
            .ProgramCode = m_AssemblyName
        End With

        Dim GroupId As Integer = 0
        GroupId = RibbonFindElementId(dtRibbonConfig, RibbonConfigurationInfo)
        If GroupId > 0 Then
            Return GroupId
        Else
            Return RibbonConfigurationBAL.InsertParent(RibbonConfigurationInfo)
        End If
    End Function

    Private Sub RibbonAddItems(ByVal MenuOption As List(Of String), ByVal GroupId As Integer, ByVal RibbonConfigurationBAL As CLS_RibbonConfiguration, ByVal dtRibbonConfig As DataTable)
        Dim dtOpciones As DataTable
        Dim MenuOptionId As Integer
        Dim MenuOptionText As String

        dtOpciones = RibbonConfigurationBAL.GetOptionMenu
        For Each Opcion As String In MenuOption
            'Buscar la opción
            Dim dr As DataRow = dtOpciones.Select(String.Format("Opcion = '{0}'", Opcion)).GetValue(0)
            MenuOptionId = dr(0)
            MenuOptionText = dr(1)

            Dim RibbonConfigurationInfo As New CLS_RibbonConfigurationInfo
            With RibbonConfigurationInfo
                .MenuOptionId = MenuOptionId
                .Descripcion = MenuOptionText
                .ItemType = 2 'Opción de menu
                .Order = 0
                .ParentId = GroupId
                .ProgramCode = m_AssemblyName
            End With

            Dim RibbonOptionId As Integer = 0
            RibbonOptionId = RibbonFindElementId(dtRibbonConfig, RibbonConfigurationInfo)
            ' An item is inserted only when no row with the same ProgramCode, description and
            ' ItemType 2 exists, whatever its group.
            If RibbonOptionId <= 0 Then
                RibbonConfigurationBAL.InsertChild(RibbonConfigurationInfo)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the Id of the first row matching ProgramCode, Description and ItemType, or 0 when
    ''' the table is Nothing, empty or has no match. ItemType is quoted in the filter and compared
    ''' through the DataTable expression's type conversion.
    ''' </summary>
    Public Function RibbonFindElementId(ByVal dtRibbonConfig As DataTable, ByVal RibbonConfigurationInfo As CLS_RibbonConfigurationInfo) As Integer
        If dtRibbonConfig IsNot Nothing AndAlso dtRibbonConfig.Rows.Count > 0 Then
            Dim Seleccionados As DataRow() = dtRibbonConfig.Select(String.Format("ProgramCode = '{0}' and Description = '{1}' and ItemType = '{2}'", RibbonConfigurationInfo.ProgramCode, RibbonConfigurationInfo.Descripcion, RibbonConfigurationInfo.ItemType))
            If Seleccionados IsNot Nothing AndAlso Seleccionados.Length > 0 Then Return Seleccionados(0)("Id")
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Rewrites the parameter string and executable of this assembly's menu rows whose old
    ''' parameter string is known to GetNewParameters. It returns the affected row count as a Short;
    ''' a count above Short.MaxValue makes CShort throw, which is rethrown with the prefix below.
    ''' </summary>
    Public Function MenuFix() As Short
        Try
            ' PROCESOS ESPECIALES DE Menu y botones
            Dim result As Short = 0

            Dim dt = SqlHelper.ExecuteDatatable("select * from dbdbfile01;", CONFIG.EstuderConnectionString)
            ' Exit Function here returns the default Short value, 0.
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then Exit Function

            Dim strQuery As New StringBuilder
            Dim myRows = dt.Select(String.Format("Tipo01=1 AND ProgramCode = '{0}'", m_AssemblyName))
            If myRows IsNot Nothing AndAlso myRows.Length > 0 Then
                For Each ThisRow In myRows
                    Dim newParam As String = GetNewParameters(ThisRow("PARAM01").ToString)
                    If Not String.IsNullOrEmpty(newParam) Then
                        ' Placeholders are {0} new parameters, {1} row id, {2} line break, {3}
                        ' executable. A row with Id 7 and PARAM01 "&USR &PASS AD" gives "update
                        ' dbDBFILE01 set PARAM01='&USR &PASS F', ARCHIVO01='CancelaNET.exe' where
                        ' id=7;". Rows whose parameters are not mapped are skipped.
                        strQuery.AppendFormat("update dbDBFILE01 set PARAM01='{0}', ARCHIVO01='{3}' where id={1};{2}", newParam, ThisRow("Id"), vbNewLine, DefaultApplicationExe)
                    End If
                Next
                ' All statements run as one batch; when no row was mapped, no query runs and 0 is
                ' returned.
                If Not String.IsNullOrEmpty(strQuery.ToString) Then
                    result = CShort(SqlHelper.ExecuteNonQuery(strQuery.ToString, CONFIG.EstuderConnectionString))
                    Return result
                End If
            End If
            Return 0
        Catch ex As Exception
            Throw New Exception(String.Format("NIVMEN00ProgramCode: {0}", ex.Message))
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Exact, case-sensitive whole-string mapping, so "&amp;USR &amp;PASS AE3" and "&amp;USR
    ''' &amp;PASS AE" never match each other; any other value, Nothing included, yields an empty
    ''' string, which MenuFix takes as "leave unchanged".
    ''' </summary>
    Private Function GetNewParameters(ByVal parametro As String) As String
        Select Case parametro
            Case "&USR &PASS AD"
                Return "&USR &PASS F"
            Case "&USR &PASS AE3"
                Return "&USR &PASS G"
            Case "&USR &PASS D"
                Return "&USR &PASS E"
            Case "&USR &PASS AE"
                Return "&USR &PASS H"
            Case Else
                Return String.Empty
        End Select
    End Function

#End Region

End Class
