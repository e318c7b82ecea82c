Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace BusinessLayer

    ''' <summary>Tipos de comprobante (libro eFact_OperType): descripción, tipo de CFD, clase de operación y sentido.</summary>
    Partial Public Class CLS_TipoComprobanteBAL

        ''' <summary>
        ''' CLS_TipoComprobanteDAO builds its Book on this name, and GetSeriesPAG looks up its
        ''' header table through it.
        ''' </summary>
        Public Const BookName As String = "eFact_OperType"

        ''' <summary>Las clases de operación de los tipos, como las nombran las pantallas (CLS_TipoComprobanteBAL.TipoOperacion.Ninguna).</summary>
        Public Shared ReadOnly Property TipoOperacion As TipoOperacion

        ''' <summary>
        ''' Every read and write goes through this DAO. ConnectionString lives on the DAO's Book, so
        ''' it must be set before any other call.
        ''' </summary>
        Private ReadOnly m_DAO As New CLS_TipoComprobanteDAO

        Public Property ConnectionString As String
            Get
                Return m_DAO.ConnectionString
            End Get
            Set(ByVal value As String)
                m_DAO.ConnectionString = value
            End Set
        End Property

        ''' <summary>
        ''' Each call maps every row that Book.GetAll returns for an empty filter. The filters in
        ''' this class therefore run in memory over that list.
        ''' </summary>
        Public Function GetTiposComprobante() As List(Of CLS_TipoComprobanteInfo)
            Return m_DAO.GetTiposComprobante()
        End Function

        ''' <summary>Los tipos del libro, también con el número del tipo como TipoComprobante y su nombre como Nombre (los que leen las pantallas de series).</summary>
        Public Function GetTiposComprobanteTable() As DataTable
            ' An empty filter returns all rows. The added columns are expression columns that
            ' mirror NUM_DOC and TypeDescription. Each is added only when its source exists and
            ' its alias does not, so a table that already has the alias is left alone.
            Dim table As DataTable = m_DAO.Book.GetTable("")
            If table.Columns.Contains("NUM_DOC") AndAlso Not table.Columns.Contains(EntityObjects.CLS_FoliosInfo.I_KEY_LIBERADOS_PROPERTY_NAME) Then table.Columns.Add(EntityObjects.CLS_FoliosInfo.I_KEY_LIBERADOS_PROPERTY_NAME, GetType(Integer), "NUM_DOC")
            If table.Columns.Contains("TypeDescription") AndAlso Not table.Columns.Contains(CLS_TipoComprobanteInfo.NOMBRE_PROPERTY_NAME) Then table.Columns.Add(CLS_TipoComprobanteInfo.NOMBRE_PROPERTY_NAME, GetType(String), "TypeDescription")
            Return table
        End Function

        ''' <summary>Tipos que se emiten (no los de comprobantes recibidos).</summary>
        Public ReadOnly Property GetTiposComprobanteParaEmision As List(Of CLS_TipoComprobanteInfo)
            Get
                ' The list is filtered in memory to the Emitido direction, which excludes types
                ' such as FACTURAS RECIBIDAS.
                Return m_DAO.GetTiposComprobante().Where(Function(t) t.CFDDirection = CLS_ComprobanteInfo.eCFDDirection.Emitido).ToList()
            End Get
        End Property

        ''' <summary>El tipo de comprobante con su diseño de reporte; Nothing si no existe.</summary>
        Public Function GetTipoComprobante(ByVal Id As Integer) As CLS_TipoComprobanteInfo
            ' The report is fetched by a separate query only when the type exists. That query
            ' first makes sure the Report column is there.
            Dim Info As CLS_TipoComprobanteInfo = m_DAO.GetTiposComprobante().FirstOrDefault(Function(t) t.Id = Id)
            If Info IsNot Nothing Then Info.Report = m_DAO.GetReport(Id)
            Return Info
        End Function

        ''' <summary>El primer tipo emitido cuya clave (I, E, T, N, P) es la dada, o cuyo nombre empieza por ella (F, la de las interfaces: FACTURAS).</summary>
        Public Function GetTipoComprobanteByClave(ByVal Clave As String) As CLS_TipoComprobanteInfo
            ' The search order is the list order. For example, "E" matches an emitted Egreso type,
            ' or any emitted type whose description begins with E. "F" has no Clave, so it matches
            ' by prefix and finds FACTURAS, because FACTURAS RECIBIDAS is Recibido.
            Return m_DAO.GetTiposComprobante().FirstOrDefault(Function(t) t.CFDDirection = CLS_ComprobanteInfo.eCFDDirection.Emitido AndAlso
                                                                  (String.Equals(CLS_TipoComprobanteDAO.Clave(t.TipoCfd), Clave, StringComparison.OrdinalIgnoreCase) OrElse
                                                                   t.Descripcion.StartsWith(Clave, StringComparison.OrdinalIgnoreCase)))
        End Function

        Public Function FindBy(ByVal Info As CLS_TipoComprobanteInfo) As List(Of CLS_TipoComprobanteInfo)
            Return m_DAO.FindBy(Info)
        End Function

        ''' <summary>Guarda el diseño de reporte del tipo de comprobante.</summary>
        Public Function SaveReportLayout(ByVal TipoComprobante As CLS_TipoComprobanteInfo, ByVal Report As String) As Integer
            ' Report is set on the caller's object before the update, so that object changes even
            ' when no row is updated.
            TipoComprobante.Report = Report
            Return m_DAO.SaveReport(TipoComprobante)
        End Function

        ''' <summary>Agrega al libro la columna del reporte cuando le falta.</summary>
        Public Sub AlterTableFieldReport()
            m_DAO.AddReportColumn()
        End Sub

        ''' <summary>Da de alta los tipos de comprobante básicos que falten: facturas, notas de crédito, pagos y facturas recibidas.</summary>
        Public Sub VerifyDefaultCFDTypes()
            ' A default type counts as present when any description equals it, ignoring case. Its
            ' CFD type and direction are not compared.
            Dim existing As List(Of CLS_TipoComprobanteInfo) = m_DAO.GetTiposComprobante()
            ' FACTURAS and FACTURAS RECIBIDAS share Ingreso and differ only in direction.
            For Each def In {New With {.D = "FACTURAS", .T = TypeCFD.Ingreso, .O = TipoOperacion.Ingreso, .C = CLS_ComprobanteInfo.eCFDDirection.Emitido},
                             New With {.D = "NOTAS DE CRÉDITO", .T = TypeCFD.Egreso, .O = TipoOperacion.Egreso, .C = CLS_ComprobanteInfo.eCFDDirection.Emitido},
                             New With {.D = "PAGOS", .T = TypeCFD.Pago, .O = TipoOperacion.Pago, .C = CLS_ComprobanteInfo.eCFDDirection.Emitido},
                             New With {.D = "FACTURAS RECIBIDAS", .T = TypeCFD.Ingreso, .O = TipoOperacion.Ingreso, .C = CLS_ComprobanteInfo.eCFDDirection.Recibido}}
                If existing.Any(Function(t) String.Equals(t.Descripcion, def.D, StringComparison.OrdinalIgnoreCase)) Then Continue For
                ' The new Info keeps its default Id of 0, which Save hands to Book.Save as the row
                ' id.
                m_DAO.Save(New CLS_TipoComprobanteInfo With {.Descripcion = def.D, .TipoCfd = def.T, .TipoOperacion = def.O, .CFDDirection = def.C})
            Next
        End Sub

    End Class

End Namespace

Namespace DataLayer

    ''' <summary>Renglones del libro eFact_OperType.</summary>
    Public Class CLS_TipoComprobanteDAO

        ''' <summary>Columnas del libro de tipos de comprobante.</summary>
        Friend Class CLS_OperTypeRow
            ''' <summary>
            ''' Property names match the book's columns. ToInfo and Save convert them to and from
            ''' CLS_TipoComprobanteInfo, and IsRetencion is stored as an integer flag.
            ''' </summary>
            Public Property Id As Integer
            Public Property TypeDescription As String
            Public Property CFDType As Integer
            Public Property TipoOperacion As Integer
            Public Property CFDDirection As Integer
            Public Property IsRetencion As Integer
            Public Property ReportType As String
            Public Property ReportName As String
        End Class

        ''' <summary>
        ''' The Book is Friend so that the BAL can build structures and tables from it, and it also
        ''' holds the ConnectionString.
        ''' </summary>
        Friend ReadOnly Book As New CLS_EntityBook(Of CLS_OperTypeRow)(BusinessLayer.CLS_TipoComprobanteBAL.BookName)

        Public Property ConnectionString As String
            Get
                Return Book.ConnectionString
            End Get
            Set(ByVal value As String)
                Book.ConnectionString = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the single-letter key of the CFD type, or an empty string for any other TypeCFD.
        ''' GetTipoComprobanteByClave compares the caller's Clave against this key.
        ''' </summary>
        Friend Shared Function Clave(ByVal Tipo As TypeCFD) As String
            Select Case Tipo
                Case TypeCFD.Ingreso : Return "I"
                Case TypeCFD.Egreso : Return "E"
                Case TypeCFD.Traslado : Return "T"
                Case TypeCFD.Nomina : Return "N"
                Case TypeCFD.Pago : Return "P"
            End Select
            Return String.Empty
        End Function

        ''' <summary>
        ''' The integer columns are cast straight into the enums with CType. IsRetencion becomes
        ''' True for any nonzero value.
        ''' </summary>
        Private Shared Function ToInfo(ByVal Row As CLS_OperTypeRow) As CLS_TipoComprobanteInfo
            Return New CLS_TipoComprobanteInfo With {.Id = Row.Id, .Descripcion = Row.TypeDescription, .TipoCfd = CType(Row.CFDType, TypeCFD),
                .TipoOperacion = CType(Row.TipoOperacion, TipoOperacion), .CFDDirection = CType(Row.CFDDirection, CLS_ComprobanteInfo.eCFDDirection),
                .IsRetencion = Row.IsRetencion <> 0, .ReportType = Row.ReportType, .ReportName = Row.ReportName}
        End Function

        Public Function GetTiposComprobante() As List(Of CLS_TipoComprobanteInfo)
            Return Book.GetAll("").Select(AddressOf ToInfo).ToList()
        End Function

        ''' <summary>Tipos que coinciden con los datos puestos en Info: Id, descripción, sentido y tipo de CFD.</summary>
        Public Function FindBy(ByVal Info As CLS_TipoComprobanteInfo) As List(Of CLS_TipoComprobanteInfo)
            ' A zero Id, a blank description and a zero TipoCfd each act as wildcards, but
            ' CFDDirection is always compared. For example, Id 0, an empty description, Pago and
            ' Emitido return every emitted Pago type.
            Return GetTiposComprobante().Where(Function(t) (Info.Id <= 0 OrElse t.Id = Info.Id) AndAlso
                                                   (String.IsNullOrEmpty(Info.Descripcion) OrElse String.Equals(t.Descripcion, Info.Descripcion, StringComparison.OrdinalIgnoreCase)) AndAlso
                                                   t.CFDDirection = Info.CFDDirection AndAlso
                                                   (Info.TipoCfd = 0 OrElse t.TipoCfd = Info.TipoCfd)).ToList()
        End Function

        Public Function Save(ByVal Info As CLS_TipoComprobanteInfo) As Integer
            ' The row is built without an Id; Info.Id is passed separately, and the id Book.Save
            ' returns is written back into Info. Report is not part of the row, because SaveReport
            ' writes it.
            Info.Id = Book.Save(New CLS_OperTypeRow With {.TypeDescription = Info.Descripcion, .CFDType = Info.TipoCfd, .TipoOperacion = Info.TipoOperacion,
                                .CFDDirection = Info.CFDDirection, .IsRetencion = If(Info.IsRetencion, 1, 0), .ReportType = Info.ReportType, .ReportName = Info.ReportName}, Info.Id)
            Return Info.Id
        End Function

        Friend Sub AddReportColumn()
            Dim table As String = Book.TableName()
            ' A book with no table has nowhere to add the column, so nothing is done.
            If String.IsNullOrEmpty(table) Then Return
            ' The schema-only query shows whether Report already exists, which lets this method be
            ' called again and again.
            If QueryTable(ConnectionString, String.Format("select * from {0} where 1 = 0", table)).Columns.Contains("Report") Then Return
            ' The column is nullable, so rows that already exist get null reports.
            Execute(ConnectionString, String.Format("alter table {0} add Report nvarchar(max) null", table))
        End Sub

        Friend Function GetReport(ByVal Id As Integer) As String
            ' The column is ensured before the select, because the select names it.
            AddReportColumn()
            Dim Value As Object = Scalar(ConnectionString, String.Format("select Report from {0} where NUM_DOC = @p0", Book.TableName()), Id)
            ' A missing row and a null Report both give Nothing.
            Return If(Value Is Nothing OrElse IsDBNull(Value), Nothing, CStr(Value))
        End Function

        Friend Function SaveReport(ByVal Info As CLS_TipoComprobanteInfo) As Integer
            AddReportColumn()
            ' Report, ReportName and ReportType are written together to the row whose NUM_DOC is
            ' Info.Id, and Execute's result is returned as is.
            Return Execute(ConnectionString, String.Format("update {0} set Report = @p0, ReportName = @p1, ReportType = @p2 where NUM_DOC = @p3", Book.TableName()), Info.Report, Info.ReportName, Info.ReportType, Info.Id)
        End Function

    End Class

End Namespace
