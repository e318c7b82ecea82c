Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports CLS_BaseDataObject = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BaseDataObject

Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

    ''' <summary>
    ''' A product of the catalogue (book eProduct).
    ''' </summary>
    Public Class CLS_ProductInfo
        Public Property Id As Integer
        Public Property Code As String = String.Empty
        Public Property Clave As String = String.Empty
        Public Property Descripcion As String = String.Empty
        Public Property Medida As String = String.Empty
        Public Property ValorUnitario As Decimal
        Public Property ClaveProdServ As String = String.Empty
        Public Property ClaveUnidad As String = String.Empty
        Public Property ObjetoImpuesto As String = String.Empty
        Public Property CveCtaContable As String = String.Empty
        Public Property Recurrente As Boolean
    End Class

    ''' <summary>
    ''' A print layout of a kind of document.
    ''' </summary>
    Public Class CLS_PrintTemplateInfo
        Public Property Id As Integer
        Public Property Descripcion As String = String.Empty
        Public Property ReportName As String = String.Empty
        Public Property ReportType As String = String.Empty
        Public Property Report As String
    End Class

    ''' <summary>
    ''' The accounting configuration of the policies (book ePolicyConfig).
    ''' </summary>
    Public Class CLS_PolicyConfigInfo
        Public Property Id As Integer
        Public Property Captura As String = String.Empty
        Public Property Serie As String = String.Empty
        Public Property AnioProceso As Integer
        Public Property MesProceso As Integer
        Public Property IdCapturaPoliza As Integer
        Public Property UltimoFolio As Integer
    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

    ''' <summary>
    ''' The product catalogue (book eProduct).
    ''' </summary>
    Public Class CLS_ProductoBAL

        Private Shared ReadOnly Book As New CLS_BookEntity(Of CLS_ProductInfo)("eProduct", "Productos")

        Public Function GetProductoByClaveIdentificacion(ByVal Clave As String) As CLS_ProductInfo
            Return Book.FindFirst("Clave = @p0 OR Code = @p0", Clave)
        End Function

        ''' <summary>
        ''' True when the unit key is that of a product marked recurrent.
        ''' </summary>
        Public Function ValidarProductoRecurrente(ByVal ClaveUnidad As String) As Boolean
            Return Book.FindAll("ClaveUnidad = @p0", ClaveUnidad).Any(Function(p) p.Recurrente)
        End Function

        ''' <summary>
        ''' The products without an accounting account.
        ''' </summary>
        Public Shared Function cxc_ObtenProductosSinCuenta() As DataTable
            Return Book.GetTable("CveCtaContable IS NULL OR CveCtaContable = ''")
        End Function

        ''' <summary>
        ''' Adds to the catalogue the products of the lines (objects with Clave/Codigo, Descripcion, Medida,
        ''' ValorUnitario, ClaveProdServ, ClaveUnidad, ObjetoImpuesto) that it lacks; the number added.
        ''' </summary>
        Public Function SaveToFillCatalog(ByVal Lines As IEnumerable) As Integer
            Dim Added As Integer = 0
            If Lines Is Nothing Then Return 0
            For Each Line As Object In Lines
                Dim Clave As String = CStr(If(Member(Line, "Clave", "Codigo", "ClaveProducto", "NoIdentificacion"), ""))
                If Clave = "" OrElse GetProductoByClaveIdentificacion(Clave) IsNot Nothing Then Continue For
                Book.Save(New CLS_ProductInfo With {.Clave = Clave, .Code = Clave, .Descripcion = CStr(If(Member(Line, "Descripcion"), "")), .Medida = CStr(If(Member(Line, "Medida", "Unidad"), "")),
                                                    .ValorUnitario = CDec(If(Member(Line, "ValorUnitario"), 0)), .ClaveProdServ = CStr(If(Member(Line, "ClaveProdServ"), "")),
                                                    .ClaveUnidad = CStr(If(Member(Line, "ClaveUnidad"), "")), .ObjetoImpuesto = CStr(If(Member(Line, "ObjetoImpuesto", "ObjetoImp"), ""))})
                Added += 1
            Next
            Return Added
        End Function

        Private Shared Function Member(ByVal Line As Object, ByVal ParamArray Names() As String) As Object
            For Each Name In Names
                Dim P = Line.GetType().GetProperty(Name)
                If P IsNot Nothing Then Return P.GetValue(Line)
            Next
            Return Nothing
        End Function

    End Class

    ''' <summary>
    ''' The log of the CFDIs (book "Bitácora CFDI").
    ''' </summary>
    Public Class CLS_Bitacora_CFDI_BAL

        ''' <summary>
        ''' The entries logged between the two dates (whole days).
        ''' </summary>
        Public Function ConsultarBitacora_CFDI(ByVal Desde As Date, ByVal Hasta As Date) As DataTable
            Dim Table As String = New eBOOK.DataLayer.CLS_MAESTRA().GetHeaderTableName("Bitácora CFDI")
            If String.IsNullOrEmpty(Table) Then Return New DataTable()
            Return CLS_BaseDataObject.Query(String.Format("SELECT * FROM {0} WHERE NUM_DOC > 0 AND FHA_ALTA >= @p0 AND FHA_ALTA < @p1 ORDER BY FHA_ALTA", Table),
                                            PROCNASA.[GLOBAL].CONFIG.SystemConnectionString, CLS_BaseDataObject.Params(Desde.Date, Hasta.Date.AddDays(1)))
        End Function

    End Class

    ''' <summary>
    ''' The folios of the accounting policies by series, year and month of process (book ePolicyConfig).
    ''' </summary>
    Public Class CLS_PolicyBAL

        Private ReadOnly Book As New CLS_BookEntity(Of CLS_PolicyConfigInfo)("ePolicyConfig", "Capturas de pólizas")

        Public Property ConnectionString As String
            Get
                Return Book.ConnectionString
            End Get
            Set(ByVal value As String)
                Book.ConnectionString = value
            End Set
        End Property

        ''' <summary>
        ''' Takes the next folio of the policies of the capture in the year and month: its number, counted from 1 in each month.
        ''' </summary>
        Public Function GetNextFolio_Serie_AnioMesProceso(ByVal Anio As Integer, ByVal Mes As Integer, ByVal IdCapturaPoliza As Integer) As String
            Dim Config = If(Book.FindFirst("AnioProceso = @p0 AND MesProceso = @p1 AND IdCapturaPoliza = @p2", Anio, Mes, IdCapturaPoliza),
                            New CLS_PolicyConfigInfo With {.AnioProceso = Anio, .MesProceso = Mes, .IdCapturaPoliza = IdCapturaPoliza})
            Config.UltimoFolio += 1
            Book.Save(Config)
            Return Config.UltimoFolio.ToString()
        End Function

    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.DefaultBooks

    Public Class CLS_ProductDAO
        Public Function FindBy(ByVal Example As CLS_ProductInfo) As List(Of CLS_ProductInfo)
            Return New CLS_BookEntity(Of CLS_ProductInfo)("eProduct", "Productos").FindBy(Example)
        End Function
    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.eBOOK

    ''' <summary>
    ''' Kinds of the customer's stored procedures (CLS_ProceduresDbBAL.GetEntityLists).
    ''' </summary>
    Public Class DBStoreProcedures
        Public Const ACCOUNTING_PROCEDURES As String = "ACCOUNTING"
    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.eBook

    ''' <summary>
    ''' Text helpers of the books.
    ''' </summary>
    Public Module ModFunciones
        ''' <summary>
        ''' The text with only the characters that a CFDI field takes (letters, digits, spaces and . , - _ / &amp; #).
        ''' </summary>
        Public Function CaracteresPermitidos(ByVal Text As String) As String
            Return System.Text.RegularExpressions.Regex.Replace(If(Text, ""), "[^\p{L}\p{N} \.,\-_/&#@]", "")
        End Function
    End Module

    ''' <summary>
    ''' The variables of a session of a program (putVar), kept in memory until closeSession.
    ''' </summary>
    Public Class CLS_SESS_VARS
        Private Shared ReadOnly Sessions As New Dictionary(Of String, Dictionary(Of String, String))
        Private ReadOnly SessionId As String = Guid.NewGuid().ToString("N")

        Public Sub New()
            SyncLock Sessions
                Sessions(SessionId) = New Dictionary(Of String, String)
            End SyncLock
        End Sub

        Public Sub putVar(ByVal Name As String, ByVal Value As String)
            SyncLock Sessions
                If Sessions.ContainsKey(SessionId) Then Sessions(SessionId)(Name) = Value
            End SyncLock
        End Sub

        Public Function getSessionId() As String
            Return SessionId
        End Function

        Public Sub closeSession()
            SyncLock Sessions
                Sessions.Remove(SessionId)
            End SyncLock
        End Sub
    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.Common.BusinessLayer

    ''' <summary>
    ''' Questions about the database server.
    ''' </summary>
    Public Module CLS_SQL

        ''' <summary>
        ''' True when the table exists in the database of the connection string.
        ''' </summary>
        Public Function TableExists(ByVal TableName As String, ByVal ConnectionString As String) As Boolean
            Return CInt(CLS_BaseDataObject.Scalar("SELECT COUNT(*) FROM sysobjects WHERE name = @p0 AND xtype IN ('U', 'V')", ConnectionString, CLS_BaseDataObject.Params(TableName))) > 0
        End Function

        ''' <summary>
        ''' True when the database server is this machine.
        ''' </summary>
        Public Function MachineIsDatabaseServer(ByVal Server As String, ByVal User As String, ByVal Password As String, ByVal Database As String) As Boolean
            Dim Host As String = If(Server, "").Split(","c, "\"c)(0).Trim().ToLowerInvariant()
            If Host = "" OrElse Host = "." OrElse Host = "(local)" OrElse Host = "localhost" OrElse Host = "127.0.0.1" Then Return True
            If Host = Environment.MachineName.ToLowerInvariant() Then Return True
            Return Net.Dns.GetHostAddresses(Host).Any(Function(a) Net.IPAddress.IsLoopback(a) OrElse Net.Dns.GetHostAddresses(Net.Dns.GetHostName()).Contains(a))
        End Function

        ''' <summary>
        ''' Creates the database on the server with the user's credentials (through its master database).
        ''' </summary>
        Public Sub CreateDatabase(ByVal Server As String, ByVal User As String, ByVal Password As String, ByVal Database As String)
            PROCNASA.DataAccess.SqlHelper.ExecuteNonQuery(String.Format("CREATE DATABASE [{0}]", Database.Replace("]", "]]")), PROCNASA.DataAccess.SqlHelper.BuildSQLConnectionString(Server, User, Password, "master"))
        End Sub

    End Module

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects

    ''' <summary>
    ''' A user of the password database (dbUSUARIOS), with its level.
    ''' </summary>
    Public Class CLS_UserInfo
        Public Property Login As String = String.Empty
        Public Property Nombre As String = String.Empty
        Public Property Iniciales As String = String.Empty
        Public Property Level As Integer
    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.ABCP.BusinessLayer

    ''' <summary>
    ''' The users of the password database; level 1 is the administrator's (every permission).
    ''' </summary>
    Public Class CLS_User

        Private Shared ReadOnly Property Connection As String
            Get
                Return PROCNASA.[GLOBAL].CONFIG.PassConnectionString
            End Get
        End Property

        Public Function GetSimpleHelpTable() As DataTable
            Return CLS_BaseDataObject.Query("SELECT Login, Nombre, Iniciales FROM dbUSUARIOS ORDER BY Login", Connection, Nothing)
        End Function

        ''' <summary>
        ''' The user of the initials (or login), Nothing when there is none.
        ''' </summary>
        Public Function GetUser(ByVal Iniciales As String) As EntityObjects.CLS_UserInfo
            Dim Row = CLS_BaseDataObject.Query("SELECT Login, Nombre, Iniciales, Permisos FROM dbUSUARIOS WHERE Iniciales = @p0 OR Login = @p0", Connection, CLS_BaseDataObject.Params(Iniciales)).Rows.Cast(Of DataRow).FirstOrDefault()
            If Row Is Nothing Then Return Nothing
            Dim Permisos As String = If(IsDBNull(Row("Permisos")), "", CStr(Row("Permisos")))
            Return New EntityObjects.CLS_UserInfo With {.Login = CStr(Row("Login")), .Nombre = If(IsDBNull(Row("Nombre")), "", CStr(Row("Nombre"))),
                                                        .Iniciales = If(IsDBNull(Row("Iniciales")), "", CStr(Row("Iniciales"))),
                                                        .Level = If(Permisos <> "" AndAlso Permisos.Trim("1"c) = "", 1, 2)}
        End Function

    End Class

End Namespace
