Imports CFDLib
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer.Facturak

Namespace DataLayer.Complementos

    ''' <summary>
    ''' Data access object for the payment-receipt complement books; ConnectionString comes from the
    ''' base class. Every reader builds its own CLS_MAESTRA to turn a book name into a physical
    ''' table name at call time, so nothing is cached between calls. Most reads skip rows whose
    ''' NUM_DOC is not positive, because SuprimirPago marks removed rows by negating NUM_DOC.
    ''' </summary>
    Public Class CLS_RecepcionPagosDAO
        Inherits CLS_BaseDataObject


#Region "RecepcionPagos"

        ''' <summary>
        ''' The six books form a tree linked through OperacionId. A RecepcionPagos row owns Pago
        ''' rows whose OperacionId is its NUM_DOC. Each Pago owns DoctoRelacionado and Impuestos
        ''' rows keyed the same way, and each Impuestos row owns Retencion and Traslado rows.
        ''' GetEntityObject and the numbered GetEntityObject helpers walk this tree from the top
        ''' down.
        ''' </summary>
        Private Const m_BookName As String = "RecepcionPagos"

        ''' <summary>
        ''' Name of the RecepcionPagos book.
        ''' </summary>
        Public Shared ReadOnly Property BookName() As String
            Get
                Return m_BookName
            End Get
        End Property

        ''' <summary>
        ''' Re-evaluated through GetHeaderTableName on every read, so it holds the initial
        ''' String.Empty whenever the global configuration or the connection string is missing.
        ''' </summary>
        Private ReadOnly Property m_HeaderTableName() As String
            Get
                Return GetHeaderTableName(BookName)
            End Get

        End Property

        ''' <summary>
        ''' Payment rows. Most methods in this class read or write this book.
        ''' </summary>
        Private Const m_BookName2 As String = "RecepcionPagosPago"

        ''' <summary>
        ''' Name of the RecepcionPagosPago book.
        ''' </summary>
        Public Shared ReadOnly Property BookName2() As String
            Get
                Return m_BookName2
            End Get
        End Property

        Private ReadOnly Property m_HeaderTableName2() As String
            Get
                Return GetHeaderTableName(BookName2)
            End Get

        End Property

        ''' <summary>
        ''' Documents settled by a payment. IdDocumento holds the paid invoice's UUID, and
        ''' OperacionId holds the owning Pago row's NUM_DOC.
        ''' </summary>
        Private Const m_BookName3 As String = "RecepcionPagosDoctoRelacionado"

        ''' <summary>
        ''' Name of the RecepcionPagosDoctoRelacionado book.
        ''' </summary>
        Public Shared ReadOnly Property BookName3() As String
            Get
                Return m_BookName3
            End Get
        End Property

        Private ReadOnly Property m_HeaderTableName3() As String
            Get
                Return GetHeaderTableName(BookName3)
            End Get

        End Property

        ''' <summary>
        ''' Tax summary per payment, with OperacionId set to the Pago NUM_DOC. Its own NUM_DOC is
        ''' the parent key that Retencion and Traslado rows carry as their OperacionId.
        ''' </summary>
        Private Const m_BookName4 As String = "RecepcionPagosImpuestos"

        ''' <summary>
        ''' Name of the RecepcionPagosImpuestos book.
        ''' </summary>
        Public Shared ReadOnly Property BookName4() As String
            Get
                Return m_BookName4
            End Get
        End Property

        Private ReadOnly Property m_HeaderTableName4() As String
            Get
                Return GetHeaderTableName(BookName4)
            End Get

        End Property

        ''' <summary>
        ''' Retention rows hang from an Impuestos row through OperacionId.
        ''' </summary>
        Private Const m_BookName5 As String = "RecepcionPagosRetencion"

        ''' <summary>
        ''' Name of the RecepcionPagosRetencion book.
        ''' </summary>
        Public Shared ReadOnly Property BookName5() As String
            Get
                Return m_BookName5
            End Get
        End Property

        Private ReadOnly Property m_HeaderTableName5() As String
            Get
                Return GetHeaderTableName(BookName5)
            End Get

        End Property

        ''' <summary>
        ''' Transfer rows hang from an Impuestos row through OperacionId, the same way retentions
        ''' do.
        ''' </summary>
        Private Const m_BookName6 As String = "RecepcionPagosTraslado"

        ''' <summary>
        ''' Name of the RecepcionPagosTraslado book.
        ''' </summary>
        Public Shared ReadOnly Property BookName6() As String
            Get
                Return m_BookName6
            End Get
        End Property

        Private ReadOnly Property m_HeaderTableName6() As String
            Get
                Return GetHeaderTableName(BookName6)
            End Get

        End Property

        ''' <summary>
        ''' Resolves a book's physical header table only when [GLOBAL].CONFIG exists and a
        ''' connection string is set; otherwise it returns String.Empty without calling CLS_MAESTRA.
        ''' Only the m_HeaderTableName properties use this helper. The public methods build their
        ''' own CLS_MAESTRA with the connection string.
        ''' </summary>
        Private Function GetHeaderTableName(ByVal book As String) As String
            Dim TableName As String = String.Empty

            If (([GLOBAL].CONFIG IsNot Nothing) _
                        AndAlso (Not String.IsNullOrEmpty(ConnectionString))) Then
                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA
                TableName = mbr.GetHeaderTableName(book)
            Else

            End If

            Return TableName

        End Function


        ''' <summary>
        ''' Reports whether any object with the given name exists in sysobjects. The batch selects 1
        ''' or 0, and that scalar is converted to Boolean on assignment, so 1 gives True. sysobjects
        ''' lists tables, views and procedures alike, so an object of any kind with that name
        ''' counts. On failure a new Exception carrying only the original message is thrown.
        ''' </summary>
        Private Function VerifyIfStoredExist(ByVal StoredName As String) As Boolean

            Try

                Dim StoredExist As Boolean
                Dim strSQL As New System.Text.StringBuilder
                With strSQL
                    ' The name is embedded between single quotes as-is, so callers pass a bare
                    ' object name such as SP_RPT_PAGOS_SUB.
                    .AppendLine("IF EXISTS (SELECT * FROM sysobjects WHERE name='" & StoredName & "') BEGIN")
                    .AppendLine("SELECT 1")
                    .AppendLine("END")
                    .AppendLine("ELSE BEGIN")
                    .AppendLine("SELECT 0")
                    .AppendLine("END")

                End With

                ' ExecuteScalar yields an Object. The implicit conversion maps 0 to False and 1 to
                ' True.
                StoredExist = SqlHelper.ExecuteScalar(strSQL.ToString, ConnectionString)
                Return StoredExist
            Catch ex As Exception
                Throw New Exception(ex.Message)
            End Try


        End Function

        ''' <summary>
        ''' Installs or refreshes SP_VALIDANET_PAGOS_RECIBIDOS from a script held in project
        ''' resources. Placeholder tokens in the script are swapped for the real table names of the
        ''' Pago, DoctoRelacionado, eFact_SRECPAG09 and eFact_ReceivedCFD books. The script then
        ''' runs unchanged when the procedure is absent, or with its header rewritten to ALTER when
        ''' it already exists. Nothing is caught, so SQL errors reach the caller.
        ''' </summary>
        Public Sub GetStoredProcedurePagosR()

            Dim strExecScript As String = My.Resources.SP_VALIDANET_PAGOS_RECIBIDOS
            ' A fresh CLS_MAESTRA carrying this object's connection string maps book names to
            ' table names. The same pattern repeats in every public method below.
            Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}


            Dim HeaderTableNamePago As String = mbr.GetHeaderTableName(BookName2)
            Dim HeaderTableNameDocumento As String = mbr.GetHeaderTableName(BookName3)

            ' These two books are named by literal strings rather than the BookName constants. If
            ' a name does not resolve, String.Replace with an empty or Nothing replacement simply
            ' deletes the token from the script.
            Dim HeaderTableNameRec As String = mbr.GetHeaderTableName("eFact_SRECPAG09")
            Dim HeaderTableNameComp As String = mbr.GetHeaderTableName("eFact_ReceivedCFD")

            ' The existence check decides between CREATE and ALTER. Running the CREATE script
            ' against an existing procedure would be rejected by SQL Server.
            If Not VerifyIfStoredExist("SP_VALIDANET_PAGOS_RECIBIDOS") Then
                'NO EXISTE EL SP
                strExecScript = strExecScript.Replace("PagosP", HeaderTableNamePago)
                ' String.Replace is an ordinal, case-sensitive substring replacement over the
                ' whole script. Every occurrence of a token is rewritten, including one embedded
                ' in a longer word, so the order of these calls matters when tokens overlap.
                strExecScript = strExecScript.Replace("PagosR", HeaderTableNameDocumento)
                strExecScript = strExecScript.Replace("PreFacRec", HeaderTableNameRec)
                strExecScript = strExecScript.Replace("CompP", HeaderTableNameComp)
                SqlHelper.ExecuteNonQuery(strExecScript, Me.ConnectionString)
            Else
                strExecScript = strExecScript.Replace("PagosP", HeaderTableNamePago)
                strExecScript = strExecScript.Replace("PagosR", HeaderTableNameDocumento)
                strExecScript = strExecScript.Replace("PreFacRec", HeaderTableNameRec)
                strExecScript = strExecScript.Replace("CompP", HeaderTableNameComp)
                ' Only the exact upper-case text "CREATE PROCEDURE" is rewritten. The resource
                ' must spell its header that way for the existing procedure to be altered instead
                ' of recreated.
                strExecScript = strExecScript.Replace("CREATE PROCEDURE", "ALTER PROCEDURE")
                SqlHelper.ExecuteNonQuery(strExecScript, Me.ConnectionString)
            End If

        End Sub

        ''' <summary>
        ''' Finds the payment whose NoDeControl equals the argument and maps the first match through
        ''' GetEntityObject2, which also loads its documents and taxes. Single quotes are doubled
        ''' before embedding, so A'1 is sent as 'A''1'. Returns Nothing when the book does not
        ''' resolve or no row matches. Unlike most readers, this one does not exclude negated,
        ''' suppressed payments.
        ''' </summary>
        Public Function GetPagoByNoDeControl(NoDeControl As String) As CLS_Pago

            Dim pago As CLS_Pago = Nothing
            Try

                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}

                ' Uses the m_BookName2 constant directly, which is the same value BookName2
                ' returns.
                Dim HeaderTableName As String = mbr.GetHeaderTableName(m_BookName2)

                If Not String.IsNullOrEmpty(HeaderTableName) Then
                    Dim strSQL As String = String.Format("Select * from {0} where NoDeControl = '{1}'", HeaderTableName, Replace(NoDeControl, "'", "''"))
                    Dim dtDatos As DataTable = ExecuteDatatable(strSQL)
                    If dtDatos IsNot Nothing Then
                        If dtDatos.Rows.Count > 0 Then
                            pago = GetEntityObject2(dtDatos.Rows(0))
                        End If
                    End If
                End If

            Catch ex As Exception
                Throw ex
            End Try
            Return pago

        End Function

        ''' <summary>
        ''' Same install-or-alter pattern as GetStoredProcedurePagosR, here for SP_RPT_PAGOS_SUB.
        ''' The tokens map to the Pago, DoctoRelacionado, eFact_GralConfig and efact_Folios tables.
        ''' </summary>
        Public Sub GetStoredProcedureSub()

            Dim strExecScript As String = My.Resources.SP_RPT_PAGOS_SUB
            Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}

            Dim HeaderTableNamePago As String = mbr.GetHeaderTableName(BookName2)
            Dim HeaderTableNameDocumento As String = mbr.GetHeaderTableName(BookName3)
            ' One resolved name feeds two tokens further down, ConFac and GralConfig, so both
            ' places in the script name the same table.
            Dim HeaderTableNameFac As String = mbr.GetHeaderTableName("eFact_GralConfig")
            Dim HeaderTableNameControl As String = mbr.GetHeaderTableName("efact_Folios")

            If Not VerifyIfStoredExist("SP_RPT_PAGOS_SUB") Then
                'NO EXISTE EL SP
                strExecScript = strExecScript.Replace("PagosP", HeaderTableNamePago)
                strExecScript = strExecScript.Replace("PagosR", HeaderTableNameDocumento)
                strExecScript = strExecScript.Replace("ConFac", HeaderTableNameFac)
                strExecScript = strExecScript.Replace("ControlF", HeaderTableNameControl)
                strExecScript = strExecScript.Replace("GralConfig", HeaderTableNameFac)
                SqlHelper.ExecuteNonQuery(strExecScript, Me.ConnectionString)
            Else
                strExecScript = strExecScript.Replace("PagosP", HeaderTableNamePago)
                strExecScript = strExecScript.Replace("PagosR", HeaderTableNameDocumento)
                strExecScript = strExecScript.Replace("ConFac", HeaderTableNameFac)
                strExecScript = strExecScript.Replace("ControlF", HeaderTableNameControl)
                strExecScript = strExecScript.Replace("GralConfig", HeaderTableNameFac)
                strExecScript = strExecScript.Replace("CREATE PROCEDURE", "ALTER PROCEDURE")
                SqlHelper.ExecuteNonQuery(strExecScript, Me.ConnectionString)
            End If

        End Sub

        ''' <summary>
        ''' Variant for SP_PagosFacturak, built from the rpt_PagosFacturas resource. Unlike the two
        ''' Subs, it returns the exact script text it executed, so callers can see whether CREATE or
        ''' ALTER was sent. Being Overridable, a derived class can replace the whole procedure.
        ''' Exceptions are rethrown with Throw ex.
        ''' </summary>
        Public Overridable Function GetStoredProcedureScript() As String

            Dim strExecScript As String = Nothing

            Try

                Dim strExecuteScript As String
                strExecuteScript = My.Resources.rpt_PagosFacturas
                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}

                Dim HeaderTableNamePago As String = mbr.GetHeaderTableName(BookName2)
                Dim HeaderTableNameDocumento As String = mbr.GetHeaderTableName(BookName3)

                If Not VerifyIfStoredExist("SP_PagosFacturak") Then
                    'NO EXISTE EL SP
                    strExecuteScript = strExecuteScript.Replace("PagosP", HeaderTableNamePago)
                    ' The document token in this resource is "PagosRe" rather than the "PagosR"
                    ' used by the other scripts. "PagosP" is replaced first, as in the other
                    ' methods.
                    strExecuteScript = strExecuteScript.Replace("PagosRe", HeaderTableNameDocumento)
                    SqlHelper.ExecuteNonQuery(strExecuteScript, Me.ConnectionString)
                Else
                    strExecuteScript = strExecuteScript.Replace("PagosP", HeaderTableNamePago)
                    strExecuteScript = strExecuteScript.Replace("PagosRe", HeaderTableNameDocumento)
                    strExecuteScript = strExecuteScript.Replace("CREATE PROCEDURE", "ALTER PROCEDURE")
                    SqlHelper.ExecuteNonQuery(strExecuteScript, Me.ConnectionString)
                End If
                ' Assigned only after a successful ExecuteNonQuery. If execution throws, nothing
                ' is returned and the exception propagates.
                strExecScript = strExecuteScript

            Catch ex As Exception
                Throw ex
            End Try

            Return strExecScript
        End Function

        ''' <summary>
        ''' Finds the invoice paid by a payment in three steps. First it reads the payment's
        ''' fechapago. Next it finds the active book (estatus 'A') whose description is eFact_Cfds
        ''' followed by that date's year and two-digit month. Last it joins DoctoRelacionado and
        ''' Pago to that book's DBENC table on IdDocumento = UUID. Returns the first row, with the
        ''' invoice NUM_DOC, the book id as BOOKID and FOLIOSERIES, or Nothing if any step finds
        ''' nothing.
        ''' </summary>
        Public Function PagoActual(ID As Integer) As DataRow
            Dim strSQL2 As String
            Dim strSQL3 As String
            Dim strSQL As String
            Dim dtbPagos As New DataTable
            Dim dtbCB As New DataTable
            Dim dtbConcentrado As New DataTable
            Dim rowPago As DataRow = Nothing
            Try
                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                ' The local names are unusual but hold plain header table names: the first is the
                ' DoctoRelacionado table, the second the Pago table.
                Dim GetHorderTableName As String = mbr.GetHeaderTableName(BookName3)
                Dim HorderTableName As String = mbr.GetHeaderTableName(BookName2)

                ' Both tables are required. If either book is unresolved, the method returns
                ' Nothing without running any query.
                If Not String.IsNullOrEmpty(GetHorderTableName) And Not String.IsNullOrEmpty(HorderTableName) Then
                    strSQL = String.Format("SELECT fechapago FROM {0} WHERE NUM_DOC={1}", HorderTableName, ID)
                    dtbPagos = ExecuteDatatable(strSQL)

                    If Not (dtbPagos Is Nothing) AndAlso dtbPagos.Rows.Count > 0 Then
                        rowPago = dtbPagos.Rows(0)
                        ' Format with "0#" pads the month to two digits, so a payment in month 3
                        ' looks for a description ending in the four-digit year followed by 03.
                        ' rtrim on des_bloq lets descriptions stored with trailing blanks still
                        ' match.
                        strSQL2 = String.Format("select cve_bloq from dbconf_bloq where rtrim(des_bloq) = 'eFact_Cfds{0}{1}' and estatus = 'A'", Year(rowPago("fechapago")), Format(Month(rowPago("fechapago")), "0#"))
                        dtbCB = ExecuteDatatable(strSQL2)
                        ' Cleared so that a missing monthly book yields Nothing instead of the
                        ' fechapago row read just above.
                        rowPago = Nothing
                        If Not (dtbCB Is Nothing) AndAlso dtbCB.Rows.Count > 0 Then
                            rowPago = dtbCB.Rows(0)
                            ' The same cve_bloq value is used twice: as the literal BOOKID column
                            ' and as the suffix of the DBENC table name. The LEFT OUTER JOIN to
                            ' that table keeps the document row even when no invoice has the UUID;
                            ' NUM_DOC and FOLIOSERIES then come back as DBNull.
                            strSQL3 = String.Format("SELECT C.NUM_DOC,{0}  AS BOOKID,C.FOLIOSERIES FROM {1} PR LEFT OUTER JOIN {2} PP ON PR.OPERACIONID=PP.NUM_DOC LEFT OUTER JOIN DBENC{3} C ON PR.IdDocumento=C.UUID WHERE PP.NUM_DOC={4} ", rowPago("cve_bloq"), GetHorderTableName, HorderTableName, rowPago("cve_bloq"), ID)

                            dtbConcentrado = ExecuteDatatable(strSQL3)
                            ' A payment that settles several documents returns several rows. Only
                            ' the first is kept, and no ORDER BY fixes which one that is.
                            rowPago = If(dtbConcentrado IsNot Nothing AndAlso dtbConcentrado.Rows.Count > 0, dtbConcentrado.Rows(0), Nothing)
                        End If
                    End If

                End If

            Catch ex As Exception
                Throw ex
            End Try
            Return rowPago
        End Function

        ''' <summary>
        ''' Returns the CuentaPago of the Pago row with NUM_DOC = ID. The empty Catch swallows every
        ''' error, so an unresolved table, a missing row or a DBNull value all produce the initial
        ''' "".
        ''' </summary>
        Public Function CuentaPago(ID As Integer) As String
            CuentaPago = ""
            Try
                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                Dim HorderTableName As String = mbr.GetHeaderTableName(BookName2)
                If Not String.IsNullOrEmpty(HorderTableName) Then
                    Dim strSQL As String = String.Format("Select CuentaPago from {0} where NUM_DOC = {1}", HorderTableName, ID)
                    Dim dtbDatos As DataTable = ExecuteDatatable(strSQL)
                    ' Rows(0) throws when nothing matches. Assigning DBNull to the String result
                    ' also throws. Both cases end in the empty Catch.
                    Dim rowPago As DataRow = dtbDatos.Rows(0)
                    CuentaPago = rowPago("CuentaPago")
                End If

            Catch

            End Try
            Return CuentaPago
        End Function

        ''' <summary>
        ''' Soft-deletes a payment and everything tied to it by negating NUM_DOC, so the num_doc
        ''' &gt; 0 filters elsewhere stop returning those rows; NUM_DOC 57 becomes -57. The batch
        ''' touches the Pago row, its DoctoRelacionado rows, the generated comprobante's header, the
        ''' matching eFact_SPAG09 row and the ePoliza entries linked through cxcFolioPoliza. Returns
        ''' 1 after the batch runs. It returns 0 when the comprobante book is not found or any error
        ''' is swallowed.
        ''' </summary>
        Public Function SuprimirPago(ID As Integer) As Integer
            SuprimirPago = 0
            Try
                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                Dim HorderTableName As String = mbr.GetHeaderTableName(BookName2)
                ' The book description (DES_BLOQ) of the payment's ComprobanteBookId is fetched
                ' first because GetHeaderTableName takes a book name, and that name locates the
                ' comprobante's header table.
                Dim strSQL As String = String.Format("SELECT DES_BLOQ FROM dbCONF_BLOQ WHERE CVE_BLOQ = (SELECT ComprobanteBookId FROM {0} WHERE NUM_DOC = {1})", HorderTableName, ID)
                Dim dtbDatos As DataTable = ExecuteDatatable(strSQL)
                If Not (dtbDatos Is Nothing) AndAlso dtbDatos.Rows.Count > 0 Then
                    Dim rowDatos As DataRow = dtbDatos.Rows(0)
                    ' DES_BLOQ is used as a book name for GetHeaderTableName, so TableHeader below
                    ' is the header table of the issued payment comprobante.
                    Dim desbloq As String = rowDatos("DES_BLOQ")
                    Dim DoctoRelacionado As String = mbr.GetHeaderTableName(BookName3)
                    Dim ePoliza As String = mbr.GetHeaderTableName("ePoliza")
                    Dim eFact_SPAG09 As String = mbr.GetHeaderTableName("eFact_SPAG09")
                    Dim TableHeader As String = mbr.GetHeaderTableName(desbloq)
                    Dim strMiQuery As New System.Text.StringBuilder
                    With strMiQuery
                        ' Both variables are captured before any UPDATE runs. The @FolioNumber
                        ' lookup matches M.NUM_DOC = @ComprobanteId, and that match stops holding
                        ' once the comprobante header is negated later in the same batch.
                        .AppendLine(String.Format("DECLARE @ComprobanteId AS int = (SELECT ComprobanteId FROM {0} WHERE NUM_DOC = {1})", HorderTableName, ID))
                        .AppendLine(String.Format("DECLARE @FolioNumber AS int = (SELECT top 1 FolioNumber FROM {0} M INNER JOIN {1} PA ON M.NUM_DOC = PA.ComprobanteId WHERE M.NUM_DOC = @ComprobanteId)", TableHeader, HorderTableName))
                        ' Negating the Pago row's NUM_DOC leaves its ComprobanteId untouched, so
                        ' the later joins through PA.ComprobanteId still find the comprobante
                        ' header.
                        .AppendLine(String.Format("UPDATE {0} SET NUM_DOC = (NUM_DOC * -1) WHERE NUM_DOC = {1}", HorderTableName, ID))
                        ' Related documents are matched through OperacionID, which holds the
                        ' payment's original positive NUM_DOC, so this works after the Pago row
                        ' itself has been negated.
                        .AppendLine(String.Format("UPDATE {0} SET NUM_DOC = (NUM_DOC * -1) WHERE OperacionID = {1}", DoctoRelacionado, ID))
                        ' Matches on @ComprobanteId captured before this statement. The INNER JOIN
                        ' to the payment table requires at least one payment to still reference
                        ' that comprobante.
                        .AppendLine(String.Format("UPDATE M SET M.NUM_DOC = (M.NUM_DOC * -1) FROM {0} M INNER JOIN {1} PA ON M.NUM_DOC = PA.ComprobanteId WHERE M.NUM_DOC = @ComprobanteId", TableHeader, HorderTableName))
                        ' The eFact_SPAG09 row is matched by FolioNumber, not NUM_DOC, so the join
                        ' to the comprobante header still succeeds although the header was negated
                        ' in the previous statement.
                        .AppendLine(String.Format("UPDATE PF SET PF.NUM_DOC = (PF.NUM_DOC * -1) FROM {0} PF INNER JOIN {1} M ON PF.FolioNumber = M.FolioNumber WHERE PF.FolioNumber = @FolioNumber", eFact_SPAG09, TableHeader))
                        ' The ePoliza step finds its rows through the eFact_SPAG09 row's
                        ' cxcFolioPoliza and FolioNumber. Both survive the negation of that row's
                        ' NUM_DOC.
                        .AppendLine(String.Format("UPDATE EP SET EP.NUM_DOC = (EP.NUM_DOC * -1) FROM {0} EP INNER JOIN {1} PF ON EP.FolioPoliza = PF.cxcFolioPoliza WHERE PF.FolioNumber = @FolioNumber", ePoliza, eFact_SPAG09))
                    End With
                    ' All six statements are sent as a single batch in one ExecuteNonQuery call.
                    SqlHelper.ExecuteNonQuery(strMiQuery.ToString, Me.ConnectionString)

                    ' Reached only if the batch did not throw. Otherwise the empty Catch leaves
                    ' the initial 0 as the function result.
                    SuprimirPago = 1

                End If

            Catch

            End Try

        End Function

        ''' <summary>
        ''' Returns the data used to email a payment's comprobante. It reads the payment's
        ''' ComprobanteBookId and ComprobanteId, then selects NUM_DOC, OperationType, FolioSeries,
        ''' ReceptorRFC and the client Email from dbENC&lt;book&gt;, left-joined to the eclient
        ''' table on RFC. The book id is echoed back as ComprobanteBookID. The left join keeps the
        ''' comprobante even when no client matches, with Email as DBNull. Returns Nothing when a
        ''' table is unresolved or no row is found.
        ''' </summary>
        Public Function EmailPago(IdP As Integer) As DataRow
            EmailPago = Nothing
            Dim dtbPagos As New DataTable
            Dim dtbConcentrado As New DataTable


            Dim strSQL3 As String = ""
            Dim strSQL0 As String
            Dim strSQL As String
            Dim strSQL2 As String
            Dim rowPago As DataRow = Nothing
            Try
                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                Dim GetHorderTableName As String = mbr.GetHeaderTableName(BookName3)
                Dim HorderTableName As String = mbr.GetHeaderTableName(BookName2)
                ' The client catalogue table is resolved from the literal book name eclient. It is
                ' only used as the join target for the email address.
                Dim eclient As String = mbr.GetHeaderTableName("eclient")
                If Not String.IsNullOrEmpty(GetHorderTableName) And Not String.IsNullOrEmpty(HorderTableName) Then

                    strSQL0 = String.Format("Select P.ComprobanteBookId,P.ComprobanteId from {0} P  where P.NUM_DOC = {1}", HorderTableName, IdP)
                    dtbPagos = ExecuteDatatable(strSQL0)

                    If Not (dtbPagos Is Nothing) And dtbPagos.Rows.Count > 0 Then
                        rowPago = dtbPagos.Rows(0)
                        ' strSQL3 holds the book id, not SQL text. It is spliced twice below: as a
                        ' literal column value and as the suffix of the dbENC table name.
                        strSQL3 = rowPago("ComprobanteBookId")
                        Dim idCom As String = rowPago("ComprobanteId")
                        ' idCom is the comprobante's NUM_DOC inside that book, so the WHERE clause
                        ' selects a single comprobante.
                        strSQL = String.Format("select C.NUM_DOC, Cli.Email,C.OperationType,C.FolioSeries,C.ReceptorRFC,{0} as ComprobanteBookID from dbENC{1} C left outer join {2} Cli on C.ReceptorRFC = Cli.RFC where C.NUM_DOC = {3}", strSQL3, strSQL3, eclient, idCom)

                        dtbConcentrado = ExecuteDatatable(strSQL)


                        If dtbConcentrado IsNot Nothing AndAlso dtbConcentrado.Rows.Count > 0 Then
                            rowPago = dtbConcentrado.Rows(0)

                            EmailPago = rowPago
                        End If

                    End If

                Else
                    EmailPago = Nothing

                End If

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' Returns the row holding the stored XML (CFDXML) of a payment's comprobante, or Nothing.
        ''' dbMaestra.tab_enc maps the payment's ComprobanteBookId to its header table, and that
        ''' table is then searched by UUID. Num_Doc is compared as a quoted string with single
        ''' quotes doubled. With no declared return type, the function returns Object.
        ''' </summary>
        Public Function GetCFDXMLFactByPago(ByVal Num_Doc As String, UUID As String)
            Dim strSQL As String
            Dim strSQL2 As String
            Dim dtbDatos As New DataTable
            Dim d As New DataTable
            Dim rowFact As DataRow = Nothing
            Dim bookId As String
            Try
                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                Dim bookToHeader As String = mbr.GetHeaderTableName(BookName2)

                If Not String.IsNullOrEmpty(bookToHeader) Then
                    ' The nested SELECT reads ComprobanteBookId from the Pago row, so a single
                    ' query resolves payment → book → table name.
                    strSQL = String.Format("select tab_enc from dbMaestra where cve_bloq = (select ComprobanteBookId from {0} where num_doc = '{1}')", bookToHeader, Replace(Num_Doc, "'", "''"))
                    dtbDatos = ExecuteDatatable(strSQL)

                    If Not (dtbDatos Is Nothing) AndAlso dtbDatos.Rows.Count > 0 Then
                        'existe numdoc, procedemos
                        If Not IsDBNull(dtbDatos.Rows(0)("tab_enc")) Then
                            rowFact = dtbDatos.Rows(0)

                            ' IIf is an ordinary function, so both arms are evaluated before the
                            ' choice is made. Here both only read the already-loaded row.
                            bookId = IIf(Not String.IsNullOrEmpty(rowFact("tab_enc")), rowFact("tab_enc"), 0)
                            strSQL2 = String.Format("select CFDXML from {0} where UUID = '{1}'", bookId, Replace(UUID, "'", "''"))

                            d = ExecuteDatatable(strSQL2)
                            ' Reset so that a UUID without XML yields Nothing rather than the
                            ' tab_enc row found earlier.
                            rowFact = Nothing

                            If Not (d Is Nothing) AndAlso d.Rows.Count > 0 Then
                                ' A row whose CFDXML is DBNull is treated exactly like a missing
                                ' row.
                                If Not IsDBNull(d.Rows(0)("CFDXML")) Then
                                    rowFact = d.Rows(0)
                                End If
                            End If
                        End If
                    End If


                End If
                Return rowFact
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Returns CFDXML and UUID for the comprobante generated from the payment with NUM_DOC =
        ''' OpID, reached through its DoctoRelacionado rows. The first query learns the comprobante
        ''' book. The second follows the same joins into dbENC&lt;book&gt; on ComprobanteId. One row
        ''' per related document comes back and the first is returned. The result is Nothing when
        ''' the payment has no related documents or a null book id. Returns Object.
        ''' </summary>
        Public Function GetXMLByOperationID(OpID As Integer)
            Dim strSQL As String
            Dim strSQL2 As String
            Dim strSQL3 As String = ""
            Dim dtbDatos As New DataTable
            Dim d As DataTable = New DataTable
            Dim rowFact As DataRow = Nothing
            Dim bookId As String
            Try
                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                Dim bookToDetailD As String = mbr.GetHeaderTableName(BookName3)
                Dim bookToHeader As String = mbr.GetHeaderTableName(BookName2)

                If Not String.IsNullOrEmpty(bookToDetailD) And Not String.IsNullOrEmpty(bookToHeader) Then

                    ' Starting from DoctoRelacionado means a payment with no related documents
                    ' produces no row, even if its Pago row has a comprobante.
                    strSQL = String.Format("Select p.comprobantebookid from {0} PR left outer join {1} P on PR.operacionid = p.num_doc where(PR.operacionid = {2})", bookToDetailD, bookToHeader, OpID)
                    dtbDatos = ExecuteDatatable(strSQL)

                    If Not (dtbDatos Is Nothing) AndAlso dtbDatos.Rows.Count > 0 Then 'existe numdoc, procedemos
                        If Not (IsDBNull(dtbDatos.Rows(0)("comprobantebookid"))) Then
                            rowFact = dtbDatos.Rows(0)

                            ' A non-positive book id is replaced by 0, which the next query turns
                            ' into the table name dbENC0.
                            bookId = IIf(rowFact("ComprobanteBookId") > 0, rowFact("ComprobanteBookId"), 0)
                            ' The joins repeat the previous query's path. Each related document
                            ' yields its own copy of the same comprobante's XML and UUID.
                            strSQL2 = String.Format("Select CFDXML,UUID from {0} PR left outer join {1} P on PR.operacionid = p.num_doc left outer join dbENC{2} C on p.comprobanteid = c.num_doc where PR.operacionid = {3}", bookToDetailD, bookToHeader, bookId, OpID)

                            d = ExecuteDatatable(strSQL2)
                            rowFact = d.Rows(0)

                        End If


                    End If

                End If
                Return rowFact
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Returns the ComprobanteBookId and ComprobanteId of a live payment, or Nothing. The extra
        ''' Num_Doc &gt; 0 condition means a negative, suppressed id never matches. Returns Object.
        ''' </summary>
        Public Function GetNum_DocBookIdByOperationID(OpID As Integer)

            Dim strSQL As String

            Dim dtbDatos As New DataTable
            Dim rowFact As DataRow = Nothing
            Try
                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                Dim bookToHeader As String = mbr.GetHeaderTableName(BookName2)


                If Not String.IsNullOrEmpty(bookToHeader) Then
                    strSQL = String.Format("Select ComprobanteBookId,ComprobanteId from {0} where Num_Doc = {1} And Num_Doc > 0;", bookToHeader, OpID)
                    dtbDatos = ExecuteDatatable(strSQL)

                    If dtbDatos IsNot Nothing Then
                        If dtbDatos.Rows.Count > 0 Then
                            rowFact = dtbDatos.Rows(0)
                        End If
                    End If

                End If
                Return rowFact
            Catch ex As Exception
                Throw ex
            End Try
        End Function

#Region "Get Complementos By RFC"

        ''' <summary>
        ''' Lists live payments for an RFC, narrowed by IsGenerated only when Generated is not
        ''' empty; an empty Generated returns both generated and pending payments. Each row is
        ''' hydrated by GetEntityObject2, which runs queries of its own. For example, 10 payments
        ''' with one tax summary each take 1 + 10 × (documents + taxes + retentions + transfers) =
        ''' 41 queries. The list is empty, never Nothing, when nothing matches.
        ''' </summary>
        Public Function GetComplementoByRFC(ByVal RFC As String, Generated As String) As List(Of CLS_Pago)

            Dim strSQL As String
            Dim dtbDatos As New DataTable
            Dim hTableName As String
            Dim TipoComprobanteList As New List(Of CLS_Pago)
            Try

                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                hTableName = mbr.GetHeaderTableName(BookName2)

                If Not String.IsNullOrEmpty(hTableName) Then
                    ' The RFC is embedded with single quotes doubled.
                    strSQL = String.Format("select * from {0} where num_doc > 0 and RFC='{1}'", hTableName, Replace(RFC, "'", "''"))
                    If Generated <> "" Then
                        ' IsGenerated is compared with a quoted literal, so "1" becomes
                        ' IsGenerated = '1'.
                        strSQL = strSQL + String.Format(" and IsGenerated = '{0}'", Replace(Generated, "'", "''"))
                    End If
                    dtbDatos = ExecuteDatatable(strSQL)

                    If (dtbDatos IsNot Nothing) AndAlso dtbDatos.Rows.Count > 0 Then

                        For Each row As DataRow In dtbDatos.Rows
                            TipoComprobanteList.Add(GetEntityObject2(row))
                        Next
                    End If
                End If

                Return TipoComprobanteList

            Catch ex As Exception
                Throw ex
            End Try


        End Function

#End Region

#Region "Documentos Relacionados by UUID"

        ''' <summary>
        ''' Returns every live DoctoRelacionado row that paid the invoice with this UUID, ordered by
        ''' NUM_DOC. GetEntityObject3 maps each row, turning DBNull text and amount columns into
        ''' empty strings.
        ''' </summary>
        Public Function GetDocumentsByUUID(UUID As String) As List(Of CLS_DoctoRelacionado)

            Dim strSQL As String
            Dim dtbDatos As New DataTable
            Dim hTableName As String
            Dim TipoComprobanteList As New List(Of CLS_DoctoRelacionado)
            Try

                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                hTableName = mbr.GetHeaderTableName(BookName3)

                If Not String.IsNullOrEmpty(hTableName) Then
                    strSQL = String.Format("select * from {0} where (num_doc > 0) and (IdDocumento='{1}') order by num_doc;", hTableName, Replace(UUID, "'", "''"))

                    dtbDatos = ExecuteDatatable(strSQL)

                    If (dtbDatos IsNot Nothing) AndAlso dtbDatos.Rows.Count > 0 Then

                        For Each row As DataRow In dtbDatos.Rows
                            TipoComprobanteList.Add(GetEntityObject3(row))
                        Next
                    End If
                End If

                Return TipoComprobanteList

            Catch ex As Exception
                Throw ex
            End Try


        End Function

        ''' <summary>
        ''' Runs the same query as GetDocumentsByUUID but maps through GetEntityObj3. Its CType
        ''' conversions throw InvalidCastException on DBNull in Serie, Folio, MonedaDR,
        ''' MetodoDePagoDR or the three amount columns, so this variant needs those columns filled.
        ''' The list is empty when nothing matches.
        ''' </summary>
        Public Function GetDocByUUID(UUID As String) As List(Of CLS_DoctoRelacionado)

            Dim strSQL As String
            Dim dtbDatos As New DataTable
            Dim hTableName As String
            Dim TipoComprobanteList As New List(Of CLS_DoctoRelacionado)
            Try

                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                hTableName = mbr.GetHeaderTableName(BookName3)

                If Not String.IsNullOrEmpty(hTableName) Then
                    strSQL = String.Format("select * from {0} where (num_doc > 0) and (IdDocumento='{1}') order by num_doc;", hTableName, Replace(UUID, "'", "''"))

                    dtbDatos = ExecuteDatatable(strSQL)

                    If (dtbDatos IsNot Nothing) AndAlso dtbDatos.Rows.Count > 0 Then

                        For Each row As DataRow In dtbDatos.Rows
                            TipoComprobanteList.Add(GetEntityObj3(row))
                        Next
                    End If
                End If

                Return TipoComprobanteList

            Catch ex As Exception
                Throw ex
            End Try


        End Function

#End Region

#Region "Get Saldo By UUID"

        ''' <summary>
        ''' Sums ImpPagado over live DoctoRelacionado rows for the UUID whose payment's operation in
        ''' eFact_SPAG09 is not cancelled. The inner joins drop documents whose Pago row or
        ''' eFact_SPAG09 row is missing. Payments of 100 and 250.5 give 350.5. A NULL sum (no rows)
        ''' and a zero sum both return 0.
        ''' </summary>
        Public Function GetSaldoByUUID(UUID As String) As Double

            Try
                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                Dim hTableName As String = mbr.GetHeaderTableName(BookName3)
                ' The Pago table is the middle hop. Its OperacionID, not its NUM_DOC, links to the
                ' eFact_SPAG09 operation checked for cancellation.
                Dim hTableName2 As String = mbr.GetHeaderTableName(BookName2)
                Dim hTableName3 As String = mbr.GetHeaderTableName("eFact_SPAG09")
                If Not String.IsNullOrEmpty(hTableName) AndAlso Not String.IsNullOrEmpty(hTableName2) Then
                    Dim strSQL As New System.Text.StringBuilder
                    ' Insert3 writes ImpPagado with FieldType.Caracter, and the value is cast to
                    ' float before summing. The isnull inside the cast counts a NULL amount as 0
                    ' rather than skipping the row.
                    strSQL.AppendLine(String.Format("select SUM(cast(isnull(doc.ImpPagado,0) as float)) AS TotalPagado from {0} doc inner join {1} pago on doc.OperacionID = pago.NUM_DOC  ", hTableName, hTableName2))
                    strSQL.AppendLine(String.Format("inner join {0} op on pago.OperacionID = op.NUM_DOC", hTableName3))
                    ' isnull(op.IsCancelled,0) treats a missing flag as not cancelled, so those
                    ' payments still count toward the total.
                    strSQL.AppendLine(String.Format("where doc.num_doc > 0 and doc.IdDocumento='{0}' and isnull(op.IsCancelled,0) = 0", Replace(UUID, "'", "''")))

                    Dim dtbDatos = ExecuteDatatable(strSQL.ToString)

                    If (dtbDatos IsNot Nothing) AndAlso dtbDatos.Rows.Count > 0 Then
                        ' AndAlso short-circuits, so the comparison with 0 only runs once DBNull
                        ' has been ruled out.
                        If Not IsDBNull(dtbDatos.Rows(0)("TotalPagado")) AndAlso Not dtbDatos.Rows(0)("TotalPagado") = 0 Then
                            Return dtbDatos.Rows(0)("TotalPagado")
                        End If

                    End If

                End If

                Return 0
            Catch ex As Exception
                Throw ex
            End Try


        End Function

#End Region

        ''' <summary>
        ''' Lists the payments applied to one invoice UUID as a table of strings. Each live payment
        ''' linked through DoctoRelacionado with a generated comprobante gets its UUID, series,
        ''' number and cancel flag read from dbENC&lt;book&gt;. A payment without a comprobante is
        ''' still listed, with an empty PUUID, FHA_ALTA as the date and the folio columns left
        ''' DBNull. Returns a table with no columns when nothing matches.
        ''' </summary>
        Public Function GetComprobantesByUUID(UUID As String) As DataTable
            Dim strSQL As String
            Dim dtbDatos As New DataTable
            Dim dtbConDatos As New DataTable
            Try
                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                Dim hTableName As String = mbr.GetHeaderTableName(BookName2)
                Dim hTableName2 As String = mbr.GetHeaderTableName(BookName3)

                If Not String.IsNullOrEmpty(hTableName) Then
                    ' ISNULL turns a missing ComprobanteId or ComprobanteBookId into '' before the
                    ' values reach .NET. The loop below tests that blank to choose between the two
                    ' kinds of row.
                    strSQL = String.Format("select A.NUM_DOC, A.FHA_ALTA, ISNULL(A.ComprobanteId, '') AS ComprobanteId, ISNULL(A.ComprobanteBookId, '') AS ComprobanteBookId, B.ImpPagado, A.FechaPago from {0} A LEFT JOIN {1} B ON A.NUM_DOC = B.OperacionId where B.IdDocumento='{2}' and A.num_doc > 0",
                                           hTableName, hTableName2, Replace(UUID, "'", "''"))

                    ' The inner handler only resets dtbDatos and rethrows with a bare Throw, which
                    ' keeps the original stack. The outer handler then catches it again.
                    Try
                        dtbDatos = ExecuteDatatable(strSQL)
                    Catch
                        dtbDatos = Nothing
                        Throw
                    End Try

                    If (dtbDatos IsNot Nothing) AndAlso dtbDatos.Rows.Count > 0 Then

                        ' All columns are strings, including amounts, dates and the cancel flag,
                        ' so callers compare text rather than numbers.
                        dtbConDatos.Columns.Add("idPago", Type.GetType("System.String"))
                        dtbConDatos.Columns.Add("UUID", Type.GetType("System.String"))
                        dtbConDatos.Columns.Add("PUUID", Type.GetType("System.String"))
                        dtbConDatos.Columns.Add("PFecha", Type.GetType("System.String"))
                        dtbConDatos.Columns.Add("PImporte", Type.GetType("System.String"))

                        dtbConDatos.Columns.Add("FolioSeries", Type.GetType("System.String"))
                        dtbConDatos.Columns.Add("FolioNumber", Type.GetType("System.String"))
                        dtbConDatos.Columns.Add("IsCancelled", Type.GetType("System.String"))


                        For Each row As DataRow In dtbDatos.Rows

                            ' A payment whose comprobante row cannot be found in dbENC<book> adds
                            ' nothing at all. A payment that never had a comprobante is still
                            ' listed by the Else branch.
                            If Not row("ComprobanteBookId").ToString().Trim() = "" Then

                                Dim dtbPUUID As New DataTable
                                ' One query per generated payment. A UUID paid in many
                                ' installments issues many small queries, unlike the batched
                                ' GetComprobantesByUUIDs.
                                strSQL = String.Format("select UUID, InvoiceDate, FolioSeries, FolioNumber, IsCancelled from dbENC{0} where num_doc ={1}", row("ComprobanteBookId"), row("ComprobanteId"))
                                dtbPUUID = ExecuteDatatable(strSQL)

                                If ((dtbPUUID IsNot Nothing) AndAlso dtbPUUID.Rows.Count > 0) Then

                                    Dim DRC As DataRow = dtbConDatos.NewRow()
                                    DRC.Item("idPago") = row("NUM_DOC").ToString().Trim
                                    DRC.Item("UUID") = UUID
                                    DRC.Item("PUUID") = dtbPUUID.Rows(0)("UUID").ToString().Trim
                                    ' For generated payments the displayed date is the payment
                                    ' date, while the Else branch falls back to the row's
                                    ' FHA_ALTA.
                                    DRC.Item("PFecha") = row("FechaPago").ToString().Trim
                                    DRC.Item("PImporte") = row("ImpPagado").ToString().Trim

                                    DRC.Item("FolioSeries") = dtbPUUID.Rows(0)("FolioSeries").ToString().Trim
                                    DRC.Item("FolioNumber") = dtbPUUID.Rows(0)("FolioNumber").ToString().Trim
                                    DRC.Item("IsCancelled") = dtbPUUID.Rows(0)("IsCancelled").ToString().Trim

                                    dtbConDatos.Rows.Add(DRC)
                                End If
                            Else
                                Dim DNO As DataRow = dtbConDatos.NewRow()
                                DNO.Item("idPago") = row("NUM_DOC").ToString().Trim
                                DNO.Item("UUID") = UUID
                                DNO.Item("PUUID") = ""
                                ' Ungenerated payments show FHA_ALTA in PFecha, so the column
                                ' mixes two kinds of date depending on the branch.
                                DNO.Item("PFecha") = row("FHA_ALTA").ToString().Trim
                                DNO.Item("PImporte") = row("ImpPagado").ToString().Trim
                                dtbConDatos.Rows.Add(DNO)
                            End If

                        Next

                    End If

                End If
                Return dtbConDatos

            Catch ex As Exception
                Throw ex
            End Try
        End Function


        ''' <summary>
        ''' Batch version for many invoices at once. UUIDs is pasted into IN (...) unchanged, so the
        ''' caller passes already-quoted, comma-separated values such as 'a','b'. It loads matching
        ''' live payments, resolves every generated comprobante with one combined UNION ALL query,
        ''' and returns typed columns (Decimal amounts, Boolean IsCancelled) along with the policy
        ''' folios. When the customer payment mode is not NORMAL, Propina and GranTotal columns are
        ''' added.
        ''' </summary>
        Public Function GetComprobantesByUUIDs(UUIDs As String, CFDDirection As CLS_ComprobanteInfo.eCFDDirection) As DataTable
            Dim strSQL As String
            Dim dtbDatos As New DataTable
            Dim dtbConDatos As New DataTable
            Try
                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                Dim hTableName As String = mbr.GetHeaderTableName(BookName2)
                Dim hTableName2 As String = mbr.GetHeaderTableName(BookName3)
                ' The payment series are read once up front. Their count later decides whether
                ' folio data comes from a single table or from each comprobante's own operation
                ' book.
                Dim bkSeriePago As New eBook.DataLayer.Facturak.CLS_SerieDAL
                Dim dtbSeriePago As DataTable = bkSeriePago.GetSeriesPAG
                Dim bkbook As New eBook.BusinessLayer.CLS_Book
                Dim bkinfo As eBook.EntityObjects.CLS_BookInfo
                Dim hTableNamePA As String
                ' Emitted invoices join their comprobantes to eFact_SPAG09 and received ones to
                ' eFact_SRECPAG09 for the policy folio columns.
                If CFDDirection = CLS_ComprobanteInfo.eCFDDirection.FacturasEmitidas Then
                    hTableNamePA = mbr.GetHeaderTableName("eFact_SPAG09")
                End If
                If CFDDirection = CLS_ComprobanteInfo.eCFDDirection.FacturasRecibidas Then
                    hTableNamePA = mbr.GetHeaderTableName("eFact_SRECPAG09")

                End If

                If Not String.IsNullOrEmpty(hTableName) Then
                    ' Loads the general configuration into the shared gGeneralConfig only while it
                    ' is still Nothing. Later calls anywhere reuse the loaded value.
                    If (MOD_General.gGeneralConfig Is Nothing) Then
                        Dim dao As New CLS_GeneralConfigDAO
                        gGeneralConfig = dao.GetGeneralConfiguracion()
                    End If

                    ' The mode decides the shape of both the SQL and the output table. Every check
                    ' reads the same gGeneralConfig, so the columns selected and the columns
                    ' created agree.
                    If gGeneralConfig.TipoPagoClientes <> gGeneralConfig.efPagosPorCliente.NORMAL Then
                        strSQL = String.Format("select B.IdDocumento,A.FHA_ALTA, ISNULL(A.ComprobanteId, '') AS ComprobanteId, ISNULL(A.ComprobanteBookId, '') AS ComprobanteBookId, cast(B.ImpPagado as float) as ImpPagado, A.FechaPago,B.PropinaPagada as Propina,B.GranTotal  from {0} A LEFT JOIN {1} B ON A.NUM_DOC = B.OperacionId where B.IdDocumento in ({2}) and A.num_doc > 0",
                                           hTableName, hTableName2, UUIDs)
                    Else
                        strSQL = String.Format("select B.IdDocumento,A.FHA_ALTA, ISNULL(A.ComprobanteId, '') AS ComprobanteId, ISNULL(A.ComprobanteBookId, '') AS ComprobanteBookId, cast(B.ImpPagado as float) as ImpPagado, A.FechaPago from {0} A LEFT JOIN {1} B ON A.NUM_DOC = B.OperacionId where B.IdDocumento in ({2}) and A.num_doc > 0",
                                           hTableName, hTableName2, UUIDs)
                    End If

                    ' Unlike GetComprobantesByUUID, a failing query is swallowed here, and the
                    ' method then returns an empty table with no columns.
                    Try
                        dtbDatos = ExecuteDatatable(strSQL)
                    Catch ex As Exception
                        dtbDatos = Nothing
                    End Try

                    If (dtbDatos IsNot Nothing) AndAlso dtbDatos.Rows.Count > 0 Then

                        ' Typed columns let callers sum PImporte and test IsCancelled directly.
                        ' PBookId and PId keep the comprobante key of each payment.
                        dtbConDatos.Columns.Add("UUID", Type.GetType("System.String"))
                        dtbConDatos.Columns.Add("PUUID", Type.GetType("System.String"))
                        dtbConDatos.Columns.Add("PFecha", Type.GetType("System.String"))
                        dtbConDatos.Columns.Add("PImporte", Type.GetType("System.Decimal"))

                        dtbConDatos.Columns.Add("FolioSeries", Type.GetType("System.String"))
                        dtbConDatos.Columns.Add("FolioNumber", Type.GetType("System.String"))
                        dtbConDatos.Columns.Add("IsCancelled", Type.GetType("System.Boolean"))
                        dtbConDatos.Columns.Add("PBookId", Type.GetType("System.String"))
                        dtbConDatos.Columns.Add("PId", Type.GetType("System.String"))
                        dtbConDatos.Columns.Add("cxcFolioPoliza", Type.GetType("System.Decimal"))
                        dtbConDatos.Columns.Add("cxcFolioPolizaCanc", Type.GetType("System.Decimal"))
                        ' The Propina and GranTotal columns exist only in this mode, and the rows
                        ' are filled under the same condition further down.
                        If gGeneralConfig.TipoPagoClientes <> gGeneralConfig.efPagosPorCliente.NORMAL Then
                            dtbConDatos.Columns.Add("Propina", Type.GetType("System.Decimal"))
                            dtbConDatos.Columns.Add("GranTotal", Type.GetType("System.Decimal"))
                        End If

                        ' Collects the distinct ComprobanteBookId values. For rows (book 12, id
                        ' 5), (12, 7) and (15, 3) the list is 12, 15.
                        Dim NumDocLis As New List(Of String)
                        For Each row As DataRow In dtbDatos.Rows
                            If Not NumDocLis.Contains(row("ComprobanteBookId").ToString) Then
                                NumDocLis.Add(row("ComprobanteBookId").ToString)
                            End If

                        Next

                        Dim query As String = String.Empty
                        For Each numDoc As String In NumDocLis
                            Dim i As Integer = 0
                            ' For each book, joins the ComprobanteIds of its rows into a comma
                            ' list. In the example, book 12 gives "5,7" and book 15 gives "3".
                            Dim rw As DataRow() = dtbDatos.Select(String.Format("ComprobanteBookId = '{0}'", numDoc))
                            Dim Query_c = String.Empty
                            If rw IsNot Nothing AndAlso rw.Length > 0 Then
                                For Each r As DataRow In rw
                                    If String.IsNullOrEmpty(Query_c) Then
                                        Query_c = r("ComprobanteId").ToString
                                    Else
                                        Query_c = Query_c + String.Format(",{0}", r("ComprobanteId").ToString)
                                    End If

                                Next
                            End If

                            If Not String.IsNullOrEmpty(Query_c) Then

                                ' Books are separated by UNION ALL, so the example becomes select
                                ' 12 as BookId … where C.num_doc in (5,7) UNION ALL select 15 as
                                ' BookId … where C.num_doc in (3).
                                If Not String.IsNullOrEmpty(query) Then
                                    query = query + " UNION ALL "
                                End If

                                'EXISTE SOLO UNA SERIE DE FOLIO DE PAGOS
                                If dtbSeriePago.Rows.Count <= 1 Then


                                    ' With at most one payment series, every comprobante of the
                                    ' book is joined to the single folio table chosen by
                                    ' direction, matching FolioNumber and FolioSeries. The LEFT
                                    ' OUTER JOIN keeps comprobantes with no folio row and leaves
                                    ' the policy folios DBNull.
                                    query = query + String.Format("select {0} as BookId, C.num_doc, C.UUID, C.InvoiceDate, C.FolioSeries, C.FolioNumber, C.IsCancelled,OP.cxcFolioPoliza,OP.cxcFolioPolizaCanc" _
                                                                           + " from dbENC{0} C LEFT OUTER JOIN {1} OP ON C.FolioNumber = OP.FolioNumber AND C.FolioSeries= OP.FolioSerie" _
                                                                          + " where C.num_doc in ({2})", numDoc, hTableNamePA, Query_c)
                                Else
                                    'EXISTEN MAS DE UNA SERIE DE FOLIO DE PAGOS
                                    Dim eFact_SPAGName As String
                                    Dim num_docList() As String = Query_c.Split(",")


                                    ' With several payment series, each comprobante may point at a
                                    ' different operation book. Its OperationBookId is read here
                                    ' so CLS_Book.GetBook can supply that book's header table for
                                    ' the folio join.
                                    eFact_SPAGName = String.Format("select num_doc,OperationId,OperationBookId from dbENC{0} where num_doc in ({1})", numDoc, Query_c)

                                    Dim dtbContFolio = ExecuteDatatable(eFact_SPAGName)

                                    For Each drContBookId As DataRow In dtbContFolio.Rows
                                        Dim operBookId As Integer = drContBookId("OperationBookId")
                                        bkinfo = bkbook.GetBook(operBookId)
                                        ' One SELECT is added per comprobante, each filtered by
                                        ' its own num_doc, so a book with many comprobantes yields
                                        ' as many UNION ALL branches.
                                        query = query + String.Format("select {0} as BookId, C.num_doc, C.UUID, C.InvoiceDate, C.FolioSeries, C.FolioNumber, C.IsCancelled,OP.cxcFolioPoliza,OP.cxcFolioPolizaCanc " _
                                                                           + " from dbENC{0} C LEFT OUTER JOIN {1} OP ON C.FolioNumber = OP.FolioNumber AND C.FolioSeries= OP.FolioSerie" _
                                                                          + " where C.num_doc= {2}", numDoc, bkinfo.HeaderTableName, drContBookId("num_doc"))
                                        ' i counts only this book's rows, so separators go between
                                        ' its own SELECTs. The separator before the book's first
                                        ' SELECT was already added by the outer loop.
                                        If i < dtbContFolio.Rows.Count - 1 Then
                                            query = query + " UNION ALL "
                                        End If
                                        i += 1
                                    Next
                                    ' Removes a trailing separator of 11 characters (" UNION ALL
                                    ' ".Length). One is left behind when a book contributes no
                                    ' rows after the outer loop has already appended its
                                    ' separator, so "A UNION ALL " becomes "A".
                                    If query.EndsWith(" UNION ALL ") Then query = query.Substring(0, query.Length - " UNION ALL ".Length)
                                End If
                            End If
                        Next

                        Dim dtbconcen As DataTable = Nothing
                        If Not String.IsNullOrEmpty(query) Then
                            ' All books are resolved in one round trip. When no book produced SQL,
                            ' dtbconcen stays Nothing.
                            dtbconcen = ExecuteDatatable(query)
                        End If


                        For Each rowDatos As DataRow In dtbDatos.Rows
                            ' Rows with a comprobante are matched against the combined result. The
                            ' Else branch handles payments that never generated one.
                            If Not String.IsNullOrEmpty(rowDatos("ComprobanteBookId").ToString.Trim()) Then


                                ' BookId and num_doc are compared as quoted values in
                                ' DataTable.Select, which converts them to the column types. Only
                                ' the first match is used.
                                Dim numdocCont = dtbconcen.Select(String.Format("BookId = '{0}' and num_doc = '{1}'", rowDatos("ComprobanteBookId"), rowDatos("ComprobanteId")))

                                If numdocCont IsNot Nothing AndAlso numdocCont.Length > 0 Then


                                    Dim DRC As DataRow = dtbConDatos.NewRow()
                                    DRC.Item("UUID") = rowDatos("IdDocumento").ToString
                                    DRC.Item("PUUID") = numdocCont(0).Item("UUID").ToString.Trim
                                    DRC.Item("PFecha") = rowDatos("FechaPago").ToString.Trim
                                    ' DBNull amounts become 0 so the Decimal column always holds a
                                    ' number. CDec converts the float produced by the SQL cast.
                                    DRC.Item("PImporte") = If(IsDBNull(rowDatos("ImpPagado")), 0, CDec(rowDatos("ImpPagado")))

                                    DRC.Item("FolioSeries") = numdocCont(0).Item("FolioSeries").ToString.Trim
                                    DRC.Item("FolioNumber") = numdocCont(0).Item("FolioNumber").ToString.Trim
                                    ' IsCancelled stays DBNull when the comprobante carries no
                                    ' flag rather than being forced to False.
                                    If Not IsDBNull(numdocCont(0).Item("IsCancelled")) Then
                                        DRC.Item("IsCancelled") = numdocCont(0).Item("IsCancelled")
                                    End If
                                    DRC.Item("PBookId") = rowDatos("ComprobanteBookId")
                                    DRC.Item("PId") = rowDatos("ComprobanteId")

                                    ' The policy folios come from the folio-table join. They are
                                    ' DBNull when that LEFT OUTER JOIN found no row.
                                    DRC.Item("cxcFolioPoliza") = numdocCont(0).Item("cxcFolioPoliza")
                                    DRC.Item("cxcFolioPolizaCanc") = numdocCont(0).Item("cxcFolioPolizaCanc")


                                    If gGeneralConfig.TipoPagoClientes <> gGeneralConfig.efPagosPorCliente.NORMAL Then
                                        DRC.Item("Propina") = If(IsDBNull(rowDatos("Propina")), 0, CDec(rowDatos("Propina")))
                                        DRC.Item("GranTotal") = If(IsDBNull(rowDatos("GranTotal")), 0, CDec(rowDatos("GranTotal")))
                                    End If

                                    dtbConDatos.Rows.Add(DRC)
                                End If


                            Else
                                ' Payments without a comprobante still add a row, but only PFecha
                                ' (from FHA_ALTA) and PImporte are filled. UUID and the other
                                ' columns stay DBNull.
                                Dim DR = rowDatos("IdDocumento").ToString
                                Dim DRC As DataRow = dtbConDatos.NewRow()
                                DRC.Item("PFecha") = rowDatos("FHA_ALTA").ToString.Trim
                                DRC.Item("PImporte") = rowDatos("ImpPagado").ToString.Trim
                                dtbConDatos.Rows.Add(DRC)
                            End If

                        Next

                    End If

                End If
                Return dtbConDatos

            Catch ex As Exception
                Throw ex
            End Try
        End Function

#Region "Get Complemento By Generic Id"

        ''' <summary>
        ''' Returns the RecepcionPagos complement whose OperacionGenericId matches, fully hydrated
        ''' through GetEntityObject, or Nothing when none matches. Only the first live row is used.
        ''' </summary>
        Public Function GetComplementoByGenericId(GenericOperationId As Integer) As CLS_RecepcionPagosInfo
            Dim strSQL As String
            Dim dtbDatos As New DataTable
            Dim bkTableName As String
            Dim Cfdi As CLS_RecepcionPagosInfo = Nothing
            Try
                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                bkTableName = mbr.GetHeaderTableName(BookName)
                strSQL = String.Format("select * from {0} where (num_doc > 0) and (OperacionGenericId={1});", bkTableName, GenericOperationId)
                dtbDatos = ExecuteDatatable(strSQL)

                If dtbDatos IsNot Nothing Then
                    If dtbDatos.Rows.Count > 0 Then
                        Cfdi = GetEntityObject(dtbDatos.Rows(0))
                    End If
                End If

                Return Cfdi
            Catch ex As Exception
                Throw ex
            End Try
        End Function

#End Region


#Region "Get Complemento By NumOperacion"

        ''' <summary>
        ''' Finds a generated, live payment by its NumOperacion. top(1) caps the list at one
        ''' element, and the list is empty when nothing matches.
        ''' </summary>
        Public Function GetComplementoByNumOperacion2(NumOperacion As String) As List(Of CLS_Pago)

            Dim strSQL As String
            Dim dtbDatos As New DataTable
            Dim hTableName As String
            Dim TipoComprobanteList As New List(Of CLS_Pago)
            Try

                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                hTableName = mbr.GetHeaderTableName(BookName2)

                If Not String.IsNullOrEmpty(hTableName) Then
                    ' NumOperacion is quoted with single quotes doubled. isGenerated = 1 limits
                    ' the search to payments already marked by UpdatePagoGen.
                    strSQL = String.Format("select top(1) * from {0} where (num_doc > 0) and (NumOperacion='{1}' and isGenerated = 1);", hTableName, Replace(NumOperacion, "'", "''"))

                    dtbDatos = ExecuteDatatable(strSQL)

                    If (dtbDatos IsNot Nothing) AndAlso dtbDatos.Rows.Count > 0 Then

                        For Each row As DataRow In dtbDatos.Rows
                            TipoComprobanteList.Add(GetEntityObject2(row))
                        Next
                    End If
                End If

                Return TipoComprobanteList

            Catch ex As Exception
                Throw ex
            End Try


        End Function

#End Region

#Region "Get Complemento By OperationId"

        ''' <summary>
        ''' Returns the complement for an operation identified by both OperacionId and
        ''' OperacionBookId. With no matching row it returns the new, empty CLS_RecepcionPagosInfo
        ''' created below rather than Nothing, so callers cannot test for Nothing here as they can
        ''' with GetComplementoByGenericId.
        ''' </summary>
        Public Function GetComplementoByOperationId(OperationBookId As Integer, OperationId As Integer) As CLS_RecepcionPagosInfo
            Dim strSQL As String
            Dim dtbDatos As New DataTable
            Dim hTableName As String

            Dim Pagos As New CLS_RecepcionPagosInfo
            Try

                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                hTableName = mbr.GetHeaderTableName(BookName)

                If Not String.IsNullOrEmpty(hTableName) Then
                    strSQL = String.Format("select * from {0} where (num_doc > 0) and (OperacionId={1} and OperacionBookId={2});", hTableName, OperationId, OperationBookId)

                    dtbDatos = ExecuteDatatable(strSQL)

                    If (dtbDatos IsNot Nothing) AndAlso dtbDatos.Rows.Count > 0 Then
                        Pagos = GetEntityObject(dtbDatos.Rows(0))
                    End If
                End If

                Return Pagos

            Catch ex As Exception
                Throw ex
            End Try
        End Function


        ''' <summary>
        ''' Builds the complement entity together with its whole subtree of payments, documents and
        ''' taxes, through GetComplementoByOperationId2. NUM_DOC and OperacionId go through CType,
        ''' which throws on DBNull, while OperacionBookId and OperacionGenericId default to 0.
        ''' Returns Nothing only for a Nothing row.
        ''' </summary>
        Private Function GetEntityObject(ByVal row As DataRow) As CLS_RecepcionPagosInfo
            Dim entity As CLS_RecepcionPagosInfo = Nothing

            If (row IsNot Nothing) Then

                entity = New CLS_RecepcionPagosInfo

                entity.Id = CType(row("NUM_DOC"), Integer)
                entity.Version = row("Version").ToString
                entity.Pagos = New List(Of CLS_Pago)
                ' Replaces the empty list assigned just above. The payments are those whose
                ' OperacionId equals this complement's NUM_DOC.
                entity.Pagos = GetComplementoByOperationId2(entity.Id)
                entity.OperacionId = CType(row("OperacionId"), Integer)
                ' IIf is a function, so both arms are evaluated and the result is an Object
                ' converted on assignment. Reading the column twice is harmless here.
                entity.OperacionBookId = IIf(Not IsDBNull(row("OperacionBookId")), row("OperacionBookId"), 0)
                entity.OperacionGenericId = IIf(Not IsDBNull(row("OperacionGenericId")), row("OperacionGenericId"), 0)

            End If

            Return entity
        End Function


#End Region


#Region "Get Complemento By OperationId P"

        ''' <summary>
        ''' Returns all live payments whose OperacionId is the given complement NUM_DOC, each
        ''' hydrated with documents and taxes. The list is empty, never Nothing, when none exist.
        ''' </summary>
        Public Function GetComplementoByOperationId2(OperationId As Integer) As List(Of CLS_Pago)
            Dim strSQL As String
            Dim dtbDatos As New DataTable
            Dim hTableName As String
            Dim Pagos2 As New List(Of CLS_Pago)
            Try

                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                hTableName = mbr.GetHeaderTableName(BookName2)

                If Not String.IsNullOrEmpty(hTableName) Then
                    strSQL = String.Format("select * from {0} where (num_doc > 0) and (OperacionId={1});", hTableName, OperationId)

                    dtbDatos = ExecuteDatatable(strSQL)

                    If (dtbDatos IsNot Nothing) AndAlso dtbDatos.Rows.Count > 0 Then

                        For Each row As DataRow In dtbDatos.Rows
                            Pagos2.Add(GetEntityObject2(row))
                        Next
                    End If
                End If

                Return Pagos2

            Catch ex As Exception
                Throw ex
            End Try


        End Function


        ''' <summary>
        ''' Maps a Pago row. Missing text becomes "", TipoCambioP defaults to "1", and
        ''' numeric-looking columns (Monto, IsGenerated, ComprobanteId, ComprobanteBookId,
        ''' OperacionId, TotalPropina, GranTotalPago) default to "0". Those defaults are converted
        ''' on assignment to each property's type. Documents and taxes are loaded by this row's
        ''' NUM_DOC, which adds two list queries plus two per tax summary.
        ''' </summary>
        Private Function GetEntityObject2(ByVal row As DataRow) As CLS_Pago
            Dim entity As CLS_Pago = Nothing

            If (row IsNot Nothing) Then

                entity = New CLS_Pago

                entity.Id = CType(row("NUM_DOC"), Integer)
                ' Only CuentaPago is trimmed. The other text columns are kept exactly as stored.
                entity.CuentaPago = IIf(IsDBNull(row("CuentaPago")), "", row("CuentaPago").ToString.Trim())
                entity.FechaPago = IIf(IsDBNull(row("FechaPago")), "", row("FechaPago"))
                entity.FormaDePagoP = IIf(IsDBNull(row("FormaDePagoP")), "", row("FormaDePagoP"))
                entity.MonedaP = IIf(IsDBNull(row("MonedaP")), "", row("MonedaP"))
                entity.TipoCambioP = IIf(IsDBNull(row("TipoCambioP")), "1", row("TipoCambioP"))
                entity.Monto = IIf(IsDBNull(row("Monto")), "0", row("Monto"))
                entity.NumOperacion = IIf(IsDBNull(row("NumOperacion")), "", row("NumOperacion"))
                entity.RfcEmisorCtaOrd = IIf(IsDBNull(row("RfcEmisorCtaOrd")), "", row("RfcEmisorCtaOrd"))
                entity.NomBancoOrdExt = IIf(IsDBNull(row("NomBancoOrdExt")), "", row("NomBancoOrdExt"))
                entity.CtaOrdenante = IIf(IsDBNull(row("CtaOrdenante")), "", row("CtaOrdenante"))
                entity.RfcEmisorCtaBen = IIf(IsDBNull(row("RfcEmisorCtaBen")), "", row("RfcEmisorCtaBen"))
                entity.CtaBeneficiario = IIf(IsDBNull(row("CtaBeneficiario")), "", row("CtaBeneficiario"))
                entity.TipoCadPago = IIf(IsDBNull(row("TipoCadPago")), "", row("TipoCadPago"))
                entity.CertPago = IIf(IsDBNull(row("CertPago")), "", row("CertPago"))
                entity.CadPago = IIf(IsDBNull(row("CadPago")), "", row("CadPago"))
                entity.SelloPago = IIf(IsDBNull(row("SelloPago")), "", row("SelloPago"))
                entity.Documentos = New List(Of CLS_DoctoRelacionado)
                ' The empty list assigned just above is replaced by the documents whose
                ' OperacionId is this payment's NUM_DOC.
                entity.Documentos = GetComplementoByOperationId3(entity.Id)
                entity.Impuestos = New List(Of CLS_Impuestos)
                ' Tax summaries are keyed by the same payment NUM_DOC. Each summary then loads its
                ' own retentions and transfers.
                entity.Impuestos = GetComplementoByOperationId4(entity.Id)
                entity.RFC = IIf(IsDBNull(row("RFC")), "", row("RFC"))
                ' IsGenerated stays "0" until UpdatePagoGen sets it to 1, and ComprobanteId and
                ' ComprobanteBookId likewise default to "0" until then.
                entity.IsGenerated = IIf(IsDBNull(row("IsGenerated")), "0", row("IsGenerated"))
                entity.ComprobanteId = IIf(IsDBNull(row("ComprobanteId")), "0", row("ComprobanteId"))
                entity.ComprobanteBookId = IIf(IsDBNull(row("ComprobanteBookId")), "0", row("ComprobanteBookId"))
                entity.OperacionId = IIf(IsDBNull(row("OperacionId")), "0", row("OperacionId"))
                entity.TotalPropina = IIf(IsDBNull(row("TotalPropina")), "0", row("TotalPropina"))
                entity.GranTotalPago = IIf(IsDBNull(row("GranTotalPago")), "0", row("GranTotalPago"))

            End If

            Return entity
        End Function


#End Region

#Region "Get Complemento By OperationId DOC"


        ''' <summary>
        ''' Returns the live DoctoRelacionado rows of one payment, mapped leniently by
        ''' GetEntityObject3. The list is empty when none exist.
        ''' </summary>
        Public Function GetComplementoByOperationId3(OperationId As Integer) As List(Of CLS_DoctoRelacionado)
            Dim strSQL As String
            Dim dtbDatos As New DataTable
            Dim hTableName As String
            Dim Doc As New List(Of CLS_DoctoRelacionado)
            Try

                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                hTableName = mbr.GetHeaderTableName(BookName3)

                If Not String.IsNullOrEmpty(hTableName) Then
                    strSQL = String.Format("select * from {0} where (num_doc > 0) and (OperacionId={1});", hTableName, OperationId)

                    dtbDatos = ExecuteDatatable(strSQL)

                    If (dtbDatos IsNot Nothing) AndAlso dtbDatos.Rows.Count > 0 Then

                        For Each row As DataRow In dtbDatos.Rows
                            Doc.Add(GetEntityObject3(row))
                        Next
                    End If
                End If

                Return Doc

            Catch ex As Exception
                Throw ex
            End Try


        End Function


        ''' <summary>
        ''' Lenient mapper. ToString turns DBNull text and amount columns into "", TipoCambioDR and
        ''' NumParcialidad default to "", and the tip and GranTotal columns default to "0". NUM_DOC,
        ''' IdDocumento and OperacionId still go through CType and must not be DBNull.
        ''' </summary>
        Private Function GetEntityObject3(ByVal row As DataRow) As CLS_DoctoRelacionado
            Dim entity As CLS_DoctoRelacionado = Nothing

            If (row IsNot Nothing) Then

                entity = New CLS_DoctoRelacionado

                entity.Id = CType(row("NUM_DOC"), Integer)
                entity.IdDocumento = CType(row("IdDocumento"), String)
                entity.Serie = row("Serie").ToString
                entity.Folio = row("Folio").ToString
                entity.MonedaDR = row("MonedaDR").ToString
                entity.TipoCambioDR = IIf(Not IsDBNull(row("TipoCambioDR")), row("TipoCambioDR"), "")
                entity.MetodoDePagoDR = row("MetodoDePagoDR").ToString
                entity.NumParcialidad = IIf(Not IsDBNull(row("NumParcialidad")), row("NumParcialidad"), "")
                entity.ImpSaldoAnt = row("ImpSaldoAnt").ToString
                entity.ImpPagado = row("ImpPagado").ToString
                entity.ImpSaldoInsoluto = row("ImpSaldoInsoluto").ToString
                entity.OperacionId = CType(row("OperacionId"), Integer)
                entity.PropinaAnt = IIf(Not IsDBNull(row("PropinaAnt")), row("PropinaAnt"), "0")
                entity.PropinaPagada = IIf(Not IsDBNull(row("PropinaPagada")), row("PropinaPagada"), "0")
                entity.PropinaInsoluto = IIf(Not IsDBNull(row("PropinaInsoluto")), row("PropinaInsoluto"), "0")
                entity.GranTotal = IIf(Not IsDBNull(row("GranTotal")), row("GranTotal"), "0")


            End If

            Return entity
        End Function

        ''' <summary>
        ''' Strict twin of GetEntityObject3. The same columns are read with CType, which throws
        ''' InvalidCastException on DBNull for Serie, Folio, MonedaDR, MetodoDePagoDR and the three
        ''' amount columns. The optional columns keep the same defaults.
        ''' </summary>
        Private Function GetEntityObj3(ByVal row As DataRow) As CLS_DoctoRelacionado
            Dim entity As CLS_DoctoRelacionado = Nothing

            If (row IsNot Nothing) Then

                entity = New CLS_DoctoRelacionado

                entity.Id = CType(row("NUM_DOC"), Integer)
                entity.IdDocumento = CType(row("IdDocumento"), String)
                entity.Serie = CType(row("Serie"), String)
                entity.Folio = CType(row("Folio"), String)
                entity.MonedaDR = CType(row("MonedaDR"), String)
                entity.TipoCambioDR = IIf(Not IsDBNull(row("TipoCambioDR")), row("TipoCambioDR"), "")
                entity.MetodoDePagoDR = CType(row("MetodoDePagoDR"), String)
                entity.NumParcialidad = IIf(Not IsDBNull(row("NumParcialidad")), row("NumParcialidad"), "")
                entity.ImpSaldoAnt = CType(row("ImpSaldoAnt"), String)
                entity.ImpPagado = CType(row("ImpPagado"), String)
                entity.ImpSaldoInsoluto = CType(row("ImpSaldoInsoluto"), String)
                entity.OperacionId = CType(row("OperacionId"), Integer)
                entity.PropinaAnt = IIf(Not IsDBNull(row("PropinaAnt")), row("PropinaAnt"), "0")
                entity.PropinaPagada = IIf(Not IsDBNull(row("PropinaPagada")), row("PropinaPagada"), "0")
                entity.PropinaInsoluto = IIf(Not IsDBNull(row("PropinaInsoluto")), row("PropinaInsoluto"), "0")
                entity.GranTotal = IIf(Not IsDBNull(row("GranTotal")), row("GranTotal"), "0")


            End If

            Return entity
        End Function


#End Region

#Region "Get Complemento By OperationId Impuesto"


        ''' <summary>
        ''' Returns the tax summaries of one payment, each already carrying its retentions and
        ''' transfers. The list is empty when the book does not resolve or no row matches.
        ''' </summary>
        Public Function GetComplementoByOperationId4(OperationId As Integer) As List(Of CLS_Impuestos)
            Dim strSQL As String
            Dim dtbDatos As New DataTable
            Dim hTableName As String
            Dim Impuestos As New List(Of CLS_Impuestos)
            Try

                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                hTableName = mbr.GetHeaderTableName(BookName4)

                If Not String.IsNullOrEmpty(hTableName) Then
                    strSQL = String.Format("select * from {0} where (num_doc > 0) and (OperacionId={1});", hTableName, OperationId)

                    dtbDatos = ExecuteDatatable(strSQL)

                    If (dtbDatos IsNot Nothing) AndAlso dtbDatos.Rows.Count > 0 Then

                        For Each row As DataRow In dtbDatos.Rows
                            Impuestos.Add(GetEntityObject4(row))
                        Next
                    End If
                End If

                Return Impuestos

            Catch ex As Exception
                Throw ex
            End Try


        End Function


        ''' <summary>
        ''' Both totals go through CType and must be non-null. The children are loaded by this
        ''' summary's NUM_DOC, which costs two queries per summary.
        ''' </summary>
        Private Function GetEntityObject4(ByVal row As DataRow) As CLS_Impuestos
            Dim entity As CLS_Impuestos = Nothing

            If (row IsNot Nothing) Then

                entity = New CLS_Impuestos

                entity.Id = CType(row("NUM_DOC"), Integer)
                entity.TotalImpuestosRetenidos = CType(row("TotalImpuestosRetenidos"), String)
                entity.TotalImpuestosTrasladados = CType(row("TotalImpuestosTrasladados"), String)
                entity.Retenciones = New List(Of CLS_Retencion)
                entity.Retenciones = GetComplementoByOperationId5(entity.Id)
                entity.Traslados = New List(Of CLS_Traslado)
                entity.Traslados = GetComplementoByOperationId6(entity.Id)


            End If

            Return entity
        End Function

#End Region

#Region "Get Complemento By OperationId Retencion"


        ''' <summary>
        ''' Returns live retention rows whose OperacionId is a tax summary's NUM_DOC.
        ''' </summary>
        Public Function GetComplementoByOperationId5(OperationId As Integer) As List(Of CLS_Retencion)
            Dim strSQL As String
            Dim dtbDatos As New DataTable
            Dim hTableName As String
            Dim Retencion As New List(Of CLS_Retencion)
            Try

                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                hTableName = mbr.GetHeaderTableName(BookName5)

                If Not String.IsNullOrEmpty(hTableName) Then
                    strSQL = String.Format("select * from {0} where (num_doc > 0) and (OperacionId={1});", hTableName, OperationId)

                    dtbDatos = ExecuteDatatable(strSQL)

                    If (dtbDatos IsNot Nothing) AndAlso dtbDatos.Rows.Count > 0 Then

                        For Each row As DataRow In dtbDatos.Rows
                            Retencion.Add(GetEntityObject5(row))
                        Next
                    End If
                End If

                Return Retencion

            Catch ex As Exception
                Throw ex
            End Try


        End Function


        ''' <summary>
        ''' NUM_DOC, Impuesto and Importe are all converted with CType and must be non-null.
        ''' </summary>
        Private Function GetEntityObject5(ByVal row As DataRow) As CLS_Retencion
            Dim entity As CLS_Retencion = Nothing

            If (row IsNot Nothing) Then

                entity = New CLS_Retencion

                entity.Id = CType(row("NUM_DOC"), Integer)
                entity.Impuesto = CType(row("Impuesto"), String)
                entity.Importe = CType(row("Importe"), String)


            End If

            Return entity
        End Function

#End Region

#Region "Get Complemento By OperationId Traslado"


        ''' <summary>
        ''' Returns live transfer rows whose OperacionId is a tax summary's NUM_DOC.
        ''' </summary>
        Public Function GetComplementoByOperationId6(OperationId As Integer) As List(Of CLS_Traslado)
            Dim strSQL As String
            Dim dtbDatos As New DataTable
            Dim hTableName As String
            Dim Traslado As New List(Of CLS_Traslado)
            Try

                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                hTableName = mbr.GetHeaderTableName(BookName6)

                If Not String.IsNullOrEmpty(hTableName) Then
                    strSQL = String.Format("select * from {0} where (num_doc > 0) and (OperacionId={1});", hTableName, OperationId)

                    dtbDatos = ExecuteDatatable(strSQL)

                    If (dtbDatos IsNot Nothing) AndAlso dtbDatos.Rows.Count > 0 Then

                        For Each row As DataRow In dtbDatos.Rows
                            Traslado.Add(GetEntityObject6(row))
                        Next
                    End If
                End If

                Return Traslado

            Catch ex As Exception
                Throw ex
            End Try


        End Function


        ''' <summary>
        ''' NUM_DOC, Impuesto, TipoFactor, TasaOCuota and Importe are all required. CType throws on
        ''' DBNull.
        ''' </summary>
        Private Function GetEntityObject6(ByVal row As DataRow) As CLS_Traslado
            Dim entity As CLS_Traslado = Nothing

            If (row IsNot Nothing) Then

                entity = New CLS_Traslado

                entity.Id = CType(row("NUM_DOC"), Integer)
                entity.Impuesto = CType(row("Impuesto"), String)
                entity.TipoFactor = CType(row("TipoFactor"), String)
                entity.TasaOCuota = CType(row("TasaOCuota"), String)
                entity.Importe = CType(row("Importe"), String)


            End If

            Return entity
        End Function

#End Region


#End Region

        ''' <summary>
        ''' Loads one payment by exact NUM_DOC with no num_doc &gt; 0 filter, so passing a negative
        ''' id still reads a suppressed payment. Returns a new, empty CLS_Pago rather than Nothing
        ''' when the row is missing.
        ''' </summary>
        Public Function GetComplementoByNumDoc(NumDoc As Integer) As CLS_Pago
            Dim strSQL As String
            Dim dtbDatos As New DataTable
            Dim hTableName As String
            Dim Comp = New CLS_Pago
            Try

                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                hTableName = mbr.GetHeaderTableName(BookName2)

                If Not String.IsNullOrEmpty(hTableName) Then
                    strSQL = String.Format("select * from {0} where (NUM_DOC={1});", hTableName, NumDoc)

                    dtbDatos = ExecuteDatatable(strSQL)

                    If (dtbDatos IsNot Nothing) AndAlso dtbDatos.Rows.Count > 0 Then
                        Comp = GetEntityObject2(dtbDatos.Rows(0))
                    End If
                End If

                Return Comp

            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Returns every payment that shares the given payment's OperacionID, itself included.
        ''' There is no num_doc &gt; 0 filter, so suppressed siblings appear too. The subquery has
        ''' to return a single OperacionID for the equality comparison to succeed.
        ''' </summary>
        Public Function GetComplementoByNumDocmMulti(NumDoc As Integer) As List(Of CLS_Pago)
            Dim strSQL As String
            Dim dtbDatos As New DataTable
            Dim hTableName As String
            Dim Cfdi = New CLS_ComprobanteInfo
            Dim Comp = New CLS_Pago
            Dim TipoComprobanteList As New List(Of CLS_Pago)
            Try

                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                hTableName = mbr.GetHeaderTableName(BookName2)

                If Not String.IsNullOrEmpty(hTableName) Then
                    strSQL = String.Format("select * from {0} where OperacionID = (Select OperacionID From {0} Where NUM_DOC={1});", hTableName, NumDoc)

                    dtbDatos = ExecuteDatatable(strSQL)

                    If (dtbDatos IsNot Nothing) AndAlso dtbDatos.Rows.Count > 0 Then
                        For Each row As DataRow In dtbDatos.Rows
                            TipoComprobanteList.Add(GetEntityObject2(row))
                        Next
                    End If
                End If

                Return TipoComprobanteList

            Catch ex As Exception
                Throw ex
            End Try
        End Function

#Region "Get ComprobanteId"


        ''' <summary>
        ''' Maps a control number to a payment NUM_DOC in two hops. dbENC&lt;BookId&gt; gives the
        ''' comprobante's ComprobanteId and ComprobanteBookId, then the Pago book is searched for
        ''' the payment carrying that pair. If BookId has no row for the control number, the lookup
        ''' is retried in the book of the series "PAG". The fallback runs only when the first book
        ''' has no row; a row found there with no matching payment still returns 0.
        ''' </summary>
        Public Function GetNumDocByNoControl(NoControl As String, BookId As Integer) As Integer
            Dim strSQL As String
            Dim dtbDatos As New DataTable
            Dim hTableName As String
            Dim Row As DataRow
            Dim NumDoc As Integer = 0
            Dim ComprobanteId, BookComprobanteId As String
            Try
                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                hTableName = mbr.GetHeaderTableName(BookName2)

                If Not String.IsNullOrEmpty(hTableName) Then
                    ' Only live comprobante rows that already carry a positive ComprobanteId
                    ' qualify. The control number is quoted with single quotes doubled.
                    strSQL = String.Format("Select ComprobanteId, ComprobanteBookId from dbENC{0} where NoControl = '{1}' And ComprobanteId > 0 And Num_Doc > 0;", BookId, Replace(NoControl, "'", "''"))

                    dtbDatos = ExecuteDatatable(strSQL)

                    If (dtbDatos IsNot Nothing) AndAlso dtbDatos.Rows.Count > 0 Then
                        ' Only the first matching comprobante is used when several share the
                        ' control number.
                        ComprobanteId = dtbDatos.Rows(0)("ComprobanteId")
                        BookComprobanteId = dtbDatos.Rows(0)("ComprobanteBookId")
                        'Buscar ComprobanteId y ComprobanteBookId en la BD
                        strSQL = String.Format("SELECT Num_Doc FROM {0} where ComprobanteId = {1} And ComprobanteBookId = {2}", hTableName, ComprobanteId, BookComprobanteId)
                        dtbDatos = ExecuteDatatable(strSQL)
                        If (dtbDatos IsNot Nothing) AndAlso dtbDatos.Rows.Count > 0 Then
                            Row = dtbDatos.Rows(0)
                            NumDoc = Row("Num_Doc")
                        End If


                    Else
                        'Buscamos en la serie PAG
                        Dim serieBL = New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_SerieBAL()
                        Dim serieInfo = New CLS_SerieInfo
                        ' The series is looked up by the literal code "PAG". Its BookId names the
                        ' dbENC table searched next.
                        serieInfo = serieBL.GetSeriesBySerie("PAG")
                        strSQL = String.Format("Select ComprobanteId, ComprobanteBookId from dbENC{0} where NoControl = '{1}' And ComprobanteId > 0 And Num_Doc > 0;", serieInfo.BookId, Replace(NoControl, "'", "''"))

                        dtbDatos = ExecuteDatatable(strSQL)

                        If (dtbDatos IsNot Nothing) AndAlso dtbDatos.Rows.Count > 0 Then
                            ComprobanteId = dtbDatos.Rows(0)("ComprobanteId")
                            BookComprobanteId = dtbDatos.Rows(0)("ComprobanteBookId")
                            'Buscar ComprobanteId y ComprobanteBookId en la BD
                            strSQL = String.Format("SELECT Num_Doc FROM {0} where ComprobanteId = {1} And ComprobanteBookId = {2}", hTableName, ComprobanteId, BookComprobanteId)
                            dtbDatos = ExecuteDatatable(strSQL)
                            If (dtbDatos IsNot Nothing) AndAlso dtbDatos.Rows.Count > 0 Then
                                Row = dtbDatos.Rows(0)
                                NumDoc = Row("Num_Doc")
                            End If
                        End If
                    End If
                End If

                Return NumDoc

            Catch ex As Exception
                Throw ex
            End Try
        End Function

#End Region

        ''' <summary>
        ''' Inserts the complement header (Version, OperacionId, OperacionBookId) and returns
        ''' InsertinBook's result. Payments and their children are written separately through
        ''' Insert2 to Insert6, each with OperacionId set to its parent's NUM_DOC so the readers
        ''' above can rebuild the tree.
        ''' </summary>
        Public Function Insert(ByVal RecepcionPagos As CLS_RecepcionPagosInfo) As Integer

            Try
                Dim lstFieldValues As New List(Of CLS_FieldValues)

                With RecepcionPagos
                    lstFieldValues.Add(New CLS_FieldValues("Version", .Version, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("OperacionId", CStr(.OperacionId), FieldType.Numerico))
                    lstFieldValues.Add(New CLS_FieldValues("OperacionBookId", CStr(.OperacionBookId), FieldType.Numerico))

                End With

                Return InsertinBook(m_BookName, lstFieldValues, Nothing, Me.ConnectionString)

            Catch ex As Exception
                Throw ex
            End Try

        End Function


        ''' <summary>
        ''' Only Version can change; the parent links are not rewritten. NUM_DOC is placed in the
        ''' field list as well as passed as the key. Returns the entity's Id when at least one row
        ''' was updated, otherwise 0.
        ''' </summary>
        Public Function Update(ByVal RecepcionPagos As CLS_RecepcionPagosInfo) As Integer

            Try
                Dim rows As Integer
                Dim lstFieldValues As New List(Of CLS_FieldValues)

                With RecepcionPagos
                    lstFieldValues.Add(New CLS_FieldValues("NUM_DOC", CStr(.Id), FieldType.Numerico))
                    lstFieldValues.Add(New CLS_FieldValues("Version", .Version, FieldType.Caracter))

                End With

                rows = UpdateinBook(m_BookName, lstFieldValues, Nothing, RecepcionPagos.Id, Me.ConnectionString)
                Return IIf(rows > 0, RecepcionPagos.Id, 0)

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' Writes a new payment row under the complement given by OperacionId. IsGenerated,
        ''' ComprobanteId and ComprobanteBookId are not written here. Among the methods shown, only
        ''' UpdatePagoGen sets them once a comprobante exists, so GetEntityObject2 reads them back
        ''' as "0" until then.
        ''' </summary>
        Public Function Insert2(ByVal Pago As CLS_Pago) As Integer

            Try
                Dim lstFieldValues As New List(Of CLS_FieldValues)

                With Pago
                    lstFieldValues.Add(New CLS_FieldValues("CuentaPago", .CuentaPago, FieldType.Texto))
                    ' FechaPago goes in as FieldType.Fecha and CuentaPago as Texto. Every other
                    ' payment value, amounts included, is written as Caracter.
                    lstFieldValues.Add(New CLS_FieldValues("FechaPago", .FechaPago, FieldType.Fecha))
                    lstFieldValues.Add(New CLS_FieldValues("FormaDePagoP", .FormaDePagoP, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("MonedaP", .MonedaP, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("TipoCambioP", .TipoCambioP, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("Monto", .Monto, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("NumOperacion", .NumOperacion, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("RfcEmisorCtaOrd", .RfcEmisorCtaOrd, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("NomBancoOrdExt", .NomBancoOrdExt, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("CtaOrdenante", .CtaOrdenante, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("RfcEmisorCtaBen", .RfcEmisorCtaBen, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("CtaBeneficiario", .CtaBeneficiario, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("TipoCadPago", .TipoCadPago, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("CertPago", .CertPago, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("CadPago", .CadPago, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("SelloPago", .SelloPago, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("OperacionId", CStr(.OperacionId), FieldType.Numerico))
                    lstFieldValues.Add(New CLS_FieldValues("RFC", .RFC, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("TotalPropina", .TotalPropina, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("GranTotalPago", .GranTotalPago, FieldType.Caracter))
                    ' NoDeControl is written only on insert. Update2 leaves it unchanged, and
                    ' GetPagoByNoDeControl later searches by it.
                    lstFieldValues.Add(New CLS_FieldValues("NoDeControl", .NoDeControl, FieldType.Caracter))

                End With

                Return InsertinBook(m_BookName2, lstFieldValues, Nothing, Me.ConnectionString)

            Catch ex As Exception
                Throw ex
            End Try

        End Function


        ''' <summary>
        ''' Rewrites the editable payment fields by Id. OperacionId, RFC, NoDeControl and the
        ''' generation markers keep their inserted values. Returns Pago.Id on success and 0
        ''' otherwise.
        ''' </summary>
        Public Function Update2(ByVal Pago As CLS_Pago) As Integer

            Try
                Dim rows As Integer
                Dim lstFieldValues As New List(Of CLS_FieldValues)

                With Pago
                    lstFieldValues.Add(New CLS_FieldValues("NUM_DOC", CStr(.Id), FieldType.Numerico))
                    lstFieldValues.Add(New CLS_FieldValues("CuentaPago", .CuentaPago, FieldType.Texto))
                    lstFieldValues.Add(New CLS_FieldValues("FechaPago", .FechaPago, FieldType.Fecha))
                    lstFieldValues.Add(New CLS_FieldValues("FormaDePagoP", .FormaDePagoP, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("MonedaP", .MonedaP, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("TipoCambioP", .TipoCambioP, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("Monto", .Monto, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("NumOperacion", .NumOperacion, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("RfcEmisorCtaOrd", .RfcEmisorCtaOrd, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("NomBancoOrdExt", .NomBancoOrdExt, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("CtaOrdenante", .CtaOrdenante, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("RfcEmisorCtaBen", .RfcEmisorCtaBen, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("CtaBeneficiario", .CtaBeneficiario, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("TipoCadPago", .TipoCadPago, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("CertPago", .CertPago, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("CadPago", .CadPago, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("SelloPago", .SelloPago, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("TotalPropina", .TotalPropina, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("GranTotalPago", .GranTotalPago, FieldType.Caracter))

                End With

                rows = UpdateinBook(m_BookName2, lstFieldValues, Nothing, Pago.Id, Me.ConnectionString)
                Return IIf(rows > 0, Pago.Id, 0)

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' Writes a related document under the payment given by Doc.OperacionId. Amounts are stored
        ''' as Caracter, which is why GetSaldoByUUID casts ImpPagado before summing.
        ''' </summary>
        Public Function Insert3(ByVal Doc As CLS_DoctoRelacionado) As Integer

            Try
                Dim lstFieldValues As New List(Of CLS_FieldValues)

                With Doc
                    lstFieldValues.Add(New CLS_FieldValues("IdDocumento", .IdDocumento, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("Serie", .Serie, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("Folio", .Folio, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("MonedaDR", .MonedaDR, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("TipoCambioDR", .TipoCambioDR, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("MetodoDePagoDR", .MetodoDePagoDR, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("NumParcialidad", .NumParcialidad, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("ImpSaldoAnt", .ImpSaldoAnt, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("ImpPagado", .ImpPagado, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("ImpSaldoInsoluto", .ImpSaldoInsoluto, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("OperacionId", CStr(.OperacionId), FieldType.Numerico))
                    lstFieldValues.Add(New CLS_FieldValues("PropinaAnt", .PropinaAnt, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("PropinaPagada", .PropinaPagada, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("PropinaInsoluto", .PropinaInsoluto, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("GranTotal", .GranTotal, FieldType.Caracter))

                End With

                Return InsertinBook(m_BookName3, lstFieldValues, Nothing, Me.ConnectionString)

            Catch ex As Exception
                Throw ex
            End Try

        End Function


        ''' <summary>
        ''' Rewrites a related document's fields by Id but not its OperacionId, so a document cannot
        ''' be moved to another payment here. Like the other child updates, it returns the raw row
        ''' count, not the id.
        ''' </summary>
        Public Function Update3(ByVal Doc As CLS_DoctoRelacionado) As Integer

            Try
                Dim rows As Integer
                Dim lstFieldValues As New List(Of CLS_FieldValues)

                With Doc
                    lstFieldValues.Add(New CLS_FieldValues("NUM_DOC", CStr(.Id), FieldType.Numerico))
                    lstFieldValues.Add(New CLS_FieldValues("IdDocumento", .IdDocumento, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("Serie", .Serie, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("Folio", .Folio, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("MonedaDR", .MonedaDR, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("TipoCambioDR", .TipoCambioDR, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("MetodoDePagoDR", .MetodoDePagoDR, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("NumParcialidad", .NumParcialidad, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("ImpSaldoAnt", .ImpSaldoAnt, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("ImpPagado", .ImpPagado, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("ImpSaldoInsoluto", .ImpSaldoInsoluto, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("PropinaAnt", .PropinaAnt, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("PropinaPagada", .PropinaPagada, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("PropinaInsoluto", .PropinaInsoluto, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("GranTotal", .GranTotal, FieldType.Caracter))

                End With

                rows = UpdateinBook(m_BookName3, lstFieldValues, Nothing, Doc.Id, Me.ConnectionString)
                Return rows

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' Writes a tax summary under the payment given by OperacionId. The new row's NUM_DOC is
        ''' the key that its retention and transfer rows must carry as OperacionId.
        ''' </summary>
        Public Function Insert4(ByVal Impuestos As CLS_Impuestos) As Integer

            Try
                Dim lstFieldValues As New List(Of CLS_FieldValues)

                With Impuestos
                    lstFieldValues.Add(New CLS_FieldValues("TotalImpuestosRetenidos", .TotalImpuestosRetenidos, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("TotalImpuestosTrasladados", .TotalImpuestosTrasladados, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("OperacionId", CStr(.OperacionId), FieldType.Numerico))

                End With

                Return InsertinBook(m_BookName4, lstFieldValues, Nothing, Me.ConnectionString)

            Catch ex As Exception
                Throw ex
            End Try

        End Function


        ''' <summary>
        ''' Updates only the two totals and returns the row count.
        ''' </summary>
        Public Function Update4(ByVal Impuestos As CLS_Impuestos) As Integer

            Try
                Dim rows As Integer
                Dim lstFieldValues As New List(Of CLS_FieldValues)

                With Impuestos
                    lstFieldValues.Add(New CLS_FieldValues("NUM_DOC", CStr(.Id), FieldType.Numerico))
                    lstFieldValues.Add(New CLS_FieldValues("TotalImpuestosRetenidos", .TotalImpuestosRetenidos, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("TotalImpuestosTrasladados", .TotalImpuestosTrasladados, FieldType.Caracter))

                End With

                rows = UpdateinBook(m_BookName4, lstFieldValues, Nothing, Impuestos.Id, Me.ConnectionString)
                Return rows

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' Writes a retention under the tax summary given by OperacionId.
        ''' </summary>
        Public Function Insert5(ByVal Retencion As CLS_Retencion) As Integer

            Try
                Dim lstFieldValues As New List(Of CLS_FieldValues)

                With Retencion
                    lstFieldValues.Add(New CLS_FieldValues("Impuesto", .Impuesto, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("Importe", .Importe, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("OperacionId", CStr(.OperacionId), FieldType.Numerico))

                End With

                Return InsertinBook(m_BookName5, lstFieldValues, Nothing, Me.ConnectionString)

            Catch ex As Exception
                Throw ex
            End Try

        End Function


        ''' <summary>
        ''' Updates the tax code and amount by Id and returns the row count.
        ''' </summary>
        Public Function Update5(ByVal Retencion As CLS_Retencion) As Integer

            Try
                Dim rows As Integer
                Dim lstFieldValues As New List(Of CLS_FieldValues)

                With Retencion
                    lstFieldValues.Add(New CLS_FieldValues("NUM_DOC", CStr(.Id), FieldType.Numerico))
                    lstFieldValues.Add(New CLS_FieldValues("Impuesto", .Impuesto, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("Importe", .Importe, FieldType.Caracter))

                End With

                rows = UpdateinBook(m_BookName5, lstFieldValues, Nothing, Retencion.Id, Me.ConnectionString)
                Return rows

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' Writes a transfer under the tax summary given by OperacionId.
        ''' </summary>
        Public Function Insert6(ByVal Traslado As CLS_Traslado) As Integer

            Try
                Dim lstFieldValues As New List(Of CLS_FieldValues)

                With Traslado
                    lstFieldValues.Add(New CLS_FieldValues("Impuesto", .Impuesto, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("TipoFactor", .TipoFactor, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("TasaOCuota", .TasaOCuota, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("Importe", .Importe, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("OperacionId", CStr(.OperacionId), FieldType.Numerico))

                End With

                Return InsertinBook(m_BookName6, lstFieldValues, Nothing, Me.ConnectionString)

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' Updates the tax, factor type, rate and amount by Id, returning the row count.
        ''' </summary>
        Public Function Update6(ByVal Traslado As CLS_Traslado) As Integer

            Try
                Dim rows As Integer
                Dim lstFieldValues As New List(Of CLS_FieldValues)

                With Traslado
                    lstFieldValues.Add(New CLS_FieldValues("NUM_DOC", CStr(.Id), FieldType.Numerico))
                    lstFieldValues.Add(New CLS_FieldValues("Impuesto", .Impuesto, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("TipoFactor", .TipoFactor, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("TasaOCuota", .TasaOCuota, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("Importe", .Importe, FieldType.Caracter))

                End With

                rows = UpdateinBook(m_BookName6, lstFieldValues, Nothing, Traslado.Id, Me.ConnectionString)
                Return rows

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' Partial update of one payment, keyed by PagoId rather than Pago.Id. It covers exchange
        ''' rate, operation number, bank and account details and the payment-chain fields, and
        ''' leaves date, method, currency, amount and accounting account untouched. Returns PagoId
        ''' or 0.
        ''' </summary>
        Public Function UpdatePago(PagoId As Integer, Pago As CLS_Pago) As Integer

            Try
                Dim rows As Integer
                Dim lstFieldValues As New List(Of CLS_FieldValues)

                With Pago
                    lstFieldValues.Add(New CLS_FieldValues("TipoCambioP", .TipoCambioP, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("NumOperacion", .NumOperacion, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("RfcEmisorCtaOrd", .RfcEmisorCtaOrd, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("NomBancoOrdExt", .NomBancoOrdExt, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("CtaOrdenante", .CtaOrdenante, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("RfcEmisorCtaBen", .RfcEmisorCtaBen, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("CtaBeneficiario", .CtaBeneficiario, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("TipoCadPago", .TipoCadPago, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("CertPago", .CertPago, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("CadPago", .CadPago, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("SelloPago", .SelloPago, FieldType.Caracter))

                End With

                rows = UpdateinBook(m_BookName2, lstFieldValues, Nothing, PagoId, Me.ConnectionString)
                Return IIf(rows > 0, PagoId, 0)

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' Updates only the exchange rate and installment number of a related document and returns
        ''' the row count.
        ''' </summary>
        Public Function UpdateParcialidadDoc(DocId As Integer, Doc As CLS_DoctoRelacionado) As Integer

            Try
                Dim rows As Integer
                Dim lstFieldValues As New List(Of CLS_FieldValues)

                With Doc
                    lstFieldValues.Add(New CLS_FieldValues("TipoCambioDR", .TipoCambioDR, FieldType.Caracter))
                    lstFieldValues.Add(New CLS_FieldValues("NumParcialidad", .NumParcialidad, FieldType.Caracter))

                End With

                rows = UpdateinBook(m_BookName3, lstFieldValues, Nothing, DocId, Me.ConnectionString)
                Return rows

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' Changes only the accounting account of a payment. IIf clamps the result so any
        ''' non-positive count, for example -1, comes back as 0.
        ''' </summary>
        Public Function UpdatePagoCuenta(PagoId As Integer, CuentaPago As String) As Integer

            Try

                Dim rows As Integer
                Dim lstFieldValues As New List(Of CLS_FieldValues)

                lstFieldValues.Add(New CLS_FieldValues("CuentaPago", CuentaPago, FieldType.Caracter))

                rows = UpdateinBook(m_BookName2, lstFieldValues, Nothing, PagoId, Me.ConnectionString)
                Return IIf(rows > 0, rows, 0)

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' Marks a payment as generated. It sets IsGenerated to 1, records the generated
        ''' comprobante's ComprobanteId and ComprobanteBookId, and replaces OperacionId. From then
        ''' on, readers keyed by OperacionId find the payment under the new value. Returns the row
        ''' count, clamped at 0.
        ''' </summary>
        Public Function UpdatePagoGen(PagoId As Integer, ComprobanteId As Integer, ComprobanteBookId As Integer, OperacionId As Integer) As Integer
            Try
                Dim rows As Integer
                Dim lstFieldValues As New List(Of CLS_FieldValues)

                lstFieldValues.Add(New CLS_FieldValues("OperacionId", OperacionId, FieldType.Numerico))
                lstFieldValues.Add(New CLS_FieldValues("IsGenerated", 1, FieldType.Caracter))
                lstFieldValues.Add(New CLS_FieldValues("ComprobanteId", ComprobanteId, FieldType.Caracter))
                lstFieldValues.Add(New CLS_FieldValues("ComprobanteBookId", ComprobanteBookId, FieldType.Caracter))

                rows = UpdateinBook(m_BookName2, lstFieldValues, Nothing, PagoId, Me.ConnectionString)
                Return IIf(rows > 0, rows, 0)

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' Same as the PagoId overload but keyed by Pago.Id, and it also rewrites Monto from the
        ''' entity.
        ''' </summary>
        Public Function UpdatePagoGen(Pago As CLS_Pago, ComprobanteId As Integer, ComprobanteBookId As Integer, OperacionId As Integer) As Integer
            Try
                Dim rows As Integer
                Dim lstFieldValues As New List(Of CLS_FieldValues)

                lstFieldValues.Add(New CLS_FieldValues("OperacionId", OperacionId, FieldType.Numerico))
                lstFieldValues.Add(New CLS_FieldValues("IsGenerated", 1, FieldType.Caracter))
                lstFieldValues.Add(New CLS_FieldValues("ComprobanteId", ComprobanteId, FieldType.Caracter))
                lstFieldValues.Add(New CLS_FieldValues("ComprobanteBookId", ComprobanteBookId, FieldType.Caracter))
                lstFieldValues.Add(New CLS_FieldValues("Monto", Pago.Monto, FieldType.Caracter))

                rows = UpdateinBook(m_BookName2, lstFieldValues, Nothing, Pago.Id, Me.ConnectionString)
                Return IIf(rows > 0, rows, 0)

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' Checks a control number against the PagoEncabezado table, named literally rather than
        ''' resolved from a book, using the connection passed in ConnString rather than this
        ''' object's. Returns False when a row processed without error (FacturakProcesado = 1,
        ''' FacturakError = 0) exists, and True otherwise. NoDeControl is ByRef but never changed.
        ''' </summary>
        Public Function VerificaPago(ByRef NoDeControl As String, Optional ConnString As String = "") As Boolean
            Dim strSQL As String
            Dim dtbDatos As New DataTable
            Dim bResult As Object = True
            Dim bkTableName As String = "PagoEncabezado"

            Dim TipoReg As Integer = 0
            Try

                ' bkTableName is a non-empty literal, so this guard always passes.
                If Not String.IsNullOrEmpty(bkTableName) Then
                    strSQL = String.Format("Select * From {0} Where FacturakProcesado = 1 And FacturakError = 0 And NoDeControl = '{1}'", bkTableName, Replace(NoDeControl, "'", "''"))

                    ' SQL.SQLDisconectedSchema runs on ConnString, which defaults to "" when
                    ' omitted, rather than on this object's ConnectionString.
                    dtbDatos = SQL.SQLDisconectedSchema.ExecuteDatatable(strSQL, ConnString)

                    If (dtbDatos IsNot Nothing) Then
                        If (dtbDatos.Rows.Count > 0) Then
                            bResult = False
                        End If
                    End If

                End If

                ' bResult is declared Object and converted to Boolean on return.
                Return bResult

            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Looks up the CuentaContable for a payment account key in the RecepcionPagosCuenta book.
        ''' Returns "" when the book does not resolve, the key is absent or the value is NULL. The
        ''' argument is ByRef but never written.
        ''' </summary>
        Public Function VerificaCtaContable(ByRef CuentaPagoDefault As String) As String
            Dim strSQL As String
            Dim dtbDatos As New DataTable
            Dim CuentaContable As String = ""
            Dim TablaCatalogoPago As String = "RecepcionPagosCuenta"
            Dim Tabla As String = ""
            Try
                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                Tabla = mbr.GetHeaderTableName(TablaCatalogoPago)

                If Not String.IsNullOrEmpty(Tabla) Then
                    ' The key is quoted with single quotes doubled. Only the first matching row is
                    ' read.
                    strSQL = String.Format("Select CuentaContable From {0} Where Clave = '{1}'", Tabla, Replace(CuentaPagoDefault, "'", "''"))

                    dtbDatos = ExecuteDatatable(strSQL)

                    If dtbDatos IsNot Nothing Then
                        If dtbDatos.Rows.Count > 0 Then
                            CuentaContable = IIf(IsDBNull(dtbDatos.Rows(0)("CuentaContable")), "", dtbDatos.Rows(0)("CuentaContable"))
                        End If
                    End If
                End If

                Return CuentaContable

            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Runs usp_RPT_VALIDANET_PAGOSRECIBIDAS with UUIDs pasted after the procedure name, so the
        ''' caller passes one already-quoted T-SQL string literal. Whatever the procedure returns
        ''' comes back unchanged as a DataTable.
        ''' </summary>
        Public Function GetComprobantesByUUIDs(UUIDs As String) As DataTable
            Try
                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}

                Dim htsParameters = New Hashtable
                ' A bare two-quote argument is replaced by six quotes, which T-SQL reads as a
                ' literal holding two quote characters rather than an empty string.
                If (UUIDs = "''") Then
                    UUIDs = "''''''"
                End If

                htsParameters.Add("@UUID", UUIDs)
                ' The procedure runs through ExecuteDatatable as plain text. The Hashtable built
                ' just above is not passed to it.
                Dim strQuery As String = String.Format("exec usp_RPT_VALIDANET_PAGOSRECIBIDAS {0}", UUIDs)

                Dim dt As DataTable = ExecuteDatatable(strQuery)

                Return dt
            Catch ex As Exception
                Throw ex
            End Try

        End Function

        Public Function QueryRepPagosRecibidos() As String
            Try
                Dim Horders As String = String.Empty
                Dim strSQL As New System.Text.StringBuilder
                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                Dim HorderTableNamePago As String = mbr.GetHeaderTableName(BookName2)
                Dim HorderTableNameDocumento As String = mbr.GetHeaderTableName(BookName3)
                Dim HorderTableNameFactRec As String = mbr.GetHeaderTableName("eFact_SRECPAG09")

                ' The variables are declared and initialised up front because both cursor loops
                ' below reuse them for every row.
                strSQL.AppendLine("Declare @QUERY NVARCHAR(MAX)")
                strSQL.AppendLine("Declare @IDDOCUMENTO NVARCHAR(50)")
                strSQL.AppendLine("Declare @UUID_P NVARCHAR(50)")
                strSQL.AppendLine("Declare @FECHAPAGO DATETIME")
                strSQL.AppendLine("Declare @IMPPAGADO DECIMAL")
                strSQL.AppendLine("Declare @FOLIOSERIES NVARCHAR(50)")
                strSQL.AppendLine("Declare @FOLIONUMBER NVARCHAR(50)")
                strSQL.AppendLine("Declare @ISCANCELLED BIT")
                strSQL.AppendLine("Set @QUERY =''")
                strSQL.AppendLine("Set @IDDOCUMENTO =''")
                strSQL.AppendLine("Set @UUID_P =''")
                strSQL.AppendLine("Set @FECHAPAGO =''")
                strSQL.AppendLine("Set @IMPPAGADO =0")
                strSQL.AppendLine("Set @FOLIOSERIES =''")
                strSQL.AppendLine("Set @FOLIONUMBER =''")
                strSQL.AppendLine("Set @ISCANCELLED =0")
                'TABLAS TEMPORALES
                strSQL.AppendLine("CREATE TABLE #TEMP (BOOKID INT, NUM_DOC INT, UUID NVARCHAR(50), INVOICEDATE DATETIME, FOLIOSERIES NVARCHAR(100), FOLIONUMBER NVARCHAR(100), ISCANCELLED BIT)")
                ' #CONCENTRADO matches the report's output columns: invoice UUID, payment
                ' comprobante UUID, date, amount, folio, cancel flag and the comprobante key.
                strSQL.AppendLine("CREATE TABLE #CONCENTRADO (UUID NVARCHAR(50),PUUID NVARCHAR(50),PFECHA DATETIME, PIMPORTE Decimal,FOLIOSERIES NVARCHAR(50),FOLIONUMBER NVARCHAR(50),ISCANCELLED BIT,PBOOKID INT,PID INT)")
                strSQL.AppendLine("CREATE TABLE  #DOCREL (IdDocumento NVARCHAR(100),FHA_ALTA DATETIME, ComprobanteId INT, ComprobanteBookId INT,ImpPagado FLOAT,FechaPago  DATETIME)")
                ' The insert is dynamic text so the comma list in @UUID can be spliced into IN
                ' (...). @UUID must therefore already contain quoted values such as 'a','b'.
                ' ISNULL turns missing comprobante keys into 0 so the INT columns accept them.
                strSQL.AppendLine("Set @QUERY='INSERT INTO #DOCREL SELECT B.IDDOCUMENTO,A.FHA_ALTA, ISNULL(A.COMPROBANTEID, 0) AS COMPROBANTEID, ")
                strSQL.AppendLine("ISNULL(A.COMPROBANTEBOOKID, 0) AS COMPROBANTEBOOKID, CAST(B.IMPPAGADO AS FLOAT) AS IMPPAGADO,A.FECHAPAGO ")
                strSQL.AppendLine(String.Format("FROM {0} A LEFT JOIN {1} B On A.NUM_DOC = B.OPERACIONID WHERE B.IDDOCUMENTO In ('+@UUID+') AND A.NUM_DOC > 0'", HorderTableNamePago, HorderTableNameDocumento))
                strSQL.AppendLine("EXECUTE SP_EXECUTESQL @QUERY")
                ' Everything after this runs only when at least one payment matched. Otherwise the
                ' empty #CONCENTRADO is returned.
                strSQL.AppendLine("IF ((SELECT COUNT(*) FROM #DOCREL)>0) BEGIN ")
                strSQL.AppendLine("Declare @COMPROBANTEBOOKID INT")
                strSQL.AppendLine("Declare @COMPROBANTEID INT")
                strSQL.AppendLine("set @COMPROBANTEBOOKID=0")
                strSQL.AppendLine("Set @COMPROBANTEID =0")
                strSQL.AppendLine("/*CURSOR PARA OBTENER PAGOS*/")
                ' The table name DBENC<book> depends on each fetched book id, so the per-book
                ' insert also has to be built as dynamic SQL.
                strSQL.AppendLine("Declare #COMP_BOOKID CURSOR LOCAL")
                strSQL.AppendLine(vbTab & "For SELECT DISTINCT COMPROBANTEBOOKID FROM #DOCREL")
                strSQL.AppendLine(vbTab & "OPEN #COMP_BOOKID")
                strSQL.AppendLine(vbTab & "FETCH #COMP_BOOKID INTO @COMPROBANTEBOOKID")
                strSQL.AppendLine(vbTab & "While @@FETCH_STATUS=0")
                strSQL.AppendLine(vbTab & "BEGIN")
                strSQL.AppendLine(vbTab & vbTab & "IF ((SELECT COUNT(*) FROM #DOCREL WHERE COMPROBANTEBOOKID=@COMPROBANTEBOOKID)>0) BEGIN ")
                ' Only comprobantes whose NUM_DOC appears among that book's ComprobanteIds in
                ' #DOCREL are copied. The LEFT OUTER JOIN to the received-folio table keeps rows
                ' that have no folio match.
                strSQL.AppendLine(vbTab & vbTab & vbTab & "SET @QUERY='INSERT INTO #TEMP SELECT '+ CAST(@COMPROBANTEBOOKID AS NVARCHAR(50))+' AS BOOKID, C.NUM_DOC, C.UUID, C.INVOICEDATE, C.FOLIOSERIES, C.FOLIONUMBER, C.ISCANCELLED ")
                strSQL.AppendLine(String.Format(vbTab & vbTab & "FROM DBENC'+CAST(@COMPROBANTEBOOKID AS NVARCHAR(50))+' C LEFT OUTER JOIN {0} OP ON C.FOLIONUMBER = OP.FOLIONUMBER AND C.FOLIOSERIES= OP.FOLIOSERIE WHERE C.NUM_DOC IN (SELECT COMPROBANTEID FROM #DOCREL WHERE COMPROBANTEBOOKID='+CAST(@COMPROBANTEBOOKID AS NVARCHAR(50))+')'", HorderTableNameFactRec))
                strSQL.AppendLine(vbTab & vbTab & "    EXECUTE SP_EXECUTESQL @QUERY")
                strSQL.AppendLine(vbTab & vbTab & "END")
                strSQL.AppendLine(vbTab & "FETCH #COMP_BOOKID INTO @COMPROBANTEBOOKID")
                strSQL.AppendLine(vbTab & "END")
                strSQL.AppendLine(vbTab & "CLOSE #COMP_BOOKID")
                strSQL.AppendLine(vbTab & "DEALLOCATE #COMP_BOOKID")

                strSQL.AppendLine(vbTab & "/*CURSOR PARA  RELACIONAR PAGOS CON FACTURAS*/")
                strSQL.AppendLine("DECLARE #COMP_REL CURSOR LOCAL")
                ' ISNULL turns a NULL amount into 0 before it is fetched into @IMPPAGADO.
                strSQL.AppendLine(vbTab & vbTab & "FOR SELECT COMPROBANTEBOOKID,COMPROBANTEID,IDDOCUMENTO,ISNULL(IMPPAGADO,0),FECHAPAGO FROM #DOCREL")
                strSQL.AppendLine("OPEN #COMP_REL")
                strSQL.AppendLine("FETCH #COMP_REL INTO @COMPROBANTEBOOKID,@COMPROBANTEID,@IDDOCUMENTO,@IMPPAGADO,@FECHAPAGO")
                strSQL.AppendLine("WHILE @@FETCH_STATUS=0")
                strSQL.AppendLine("BEGIN")
                ' #DOCREL rows without a matching comprobante in #TEMP are skipped, so the report
                ' lists only payments whose comprobante was found.
                strSQL.AppendLine(vbTab & "IF ((SELECT COUNT(*) FROM #TEMP WHERE BOOKID=@COMPROBANTEBOOKID And NUM_DOC=@COMPROBANTEID)>0) BEGIN ")
                ' The variables are refilled from the matching #TEMP row on every iteration. The
                ' ISNULL defaults keep blanks and 0 instead of NULL in the inserted row.
                strSQL.AppendLine(vbTab & vbTab & "SELECT @UUID_P=ISNULL(UUID,''),@FOLIOSERIES=ISNULL(FOLIOSERIES,''),@FOLIONUMBER=ISNULL(FOLIONUMBER,''),@ISCANCELLED=ISNULL(ISCANCELLED,0) FROM #TEMP WHERE BOOKID=@COMPROBANTEBOOKID AND NUM_DOC=@COMPROBANTEID" & vbTab)
                strSQL.AppendLine(vbTab & vbTab & "INSERT INTO #CONCENTRADO (UUID,PUUID ,PFECHA, PIMPORTE ,FOLIOSERIES ,FOLIONUMBER,ISCANCELLED ,PBOOKID ,PID )")
                strSQL.AppendLine(vbTab & vbTab & "VALUES (@IDDOCUMENTO,@UUID_P,@FECHAPAGO,@IMPPAGADO,@FOLIOSERIES,@FOLIONUMBER,@ISCANCELLED,@COMPROBANTEBOOKID,@COMPROBANTEID)")
                strSQL.AppendLine(" END")
                strSQL.AppendLine(" FETCH #COMP_REL INTO @COMPROBANTEBOOKID,@COMPROBANTEID,@IDDOCUMENTO,@IMPPAGADO,@FECHAPAGO")
                strSQL.AppendLine("END")
                strSQL.AppendLine("CLOSE #COMP_REL")
                strSQL.AppendLine("DEALLOCATE #COMP_REL")
                strSQL.AppendLine("END")
                ' The result set is produced before the temp tables are dropped, so the batch ends
                ' with no temp tables left behind.
                strSQL.AppendLine("SELECT * FROM  #CONCENTRADO")
                strSQL.AppendLine("DROP TABLE #DOCREL")
                strSQL.AppendLine("DROP TABLE #TEMP")
                strSQL.AppendLine("DROP TABLE #CONCENTRADO")
                Return strSQL.ToString()
            Catch ex As Exception
                Throw ex
            End Try
        End Function


        ''' <summary>
        ''' Same install-or-alter pattern as GetStoredProcedureSub, here for SP_RPT_PAGOS_SUB2 from
        ''' its own resource and with the same five token replacements.
        ''' </summary>
        Public Sub GetStoredProcedureSubAlmacenDrogas()

            Dim strExecScript As String = My.Resources.SP_RPT_PAGOS_SUB2
            Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}

            Dim HeaderTableNamePago As String = mbr.GetHeaderTableName(BookName2)
            Dim HeaderTableNameDocumento As String = mbr.GetHeaderTableName(BookName3)
            Dim HeaderTableNameFac As String = mbr.GetHeaderTableName("eFact_GralConfig")
            Dim HeaderTableNameControl As String = mbr.GetHeaderTableName("efact_Folios")

            If Not VerifyIfStoredExist("SP_RPT_PAGOS_SUB2") Then
                'NO EXISTE EL SP
                strExecScript = strExecScript.Replace("PagosP", HeaderTableNamePago)
                strExecScript = strExecScript.Replace("PagosR", HeaderTableNameDocumento)
                strExecScript = strExecScript.Replace("ConFac", HeaderTableNameFac)
                strExecScript = strExecScript.Replace("ControlF", HeaderTableNameControl)
                strExecScript = strExecScript.Replace("GralConfig", HeaderTableNameFac)
                SqlHelper.ExecuteNonQuery(strExecScript, Me.ConnectionString)
            Else
                strExecScript = strExecScript.Replace("PagosP", HeaderTableNamePago)
                strExecScript = strExecScript.Replace("PagosR", HeaderTableNameDocumento)
                strExecScript = strExecScript.Replace("ConFac", HeaderTableNameFac)
                strExecScript = strExecScript.Replace("ControlF", HeaderTableNameControl)
                strExecScript = strExecScript.Replace("GralConfig", HeaderTableNameFac)
                strExecScript = strExecScript.Replace("CREATE PROCEDURE", "ALTER PROCEDURE")
                SqlHelper.ExecuteNonQuery(strExecScript, Me.ConnectionString)
            End If

        End Sub

        ''' <summary>
        ''' Lists valid payment comprobantes in one batch. It finds the operation type whose
        ''' TypeDescription is 'PAGOS' in the eFact_OperType book. Then, for each distinct
        ''' ComprobanteBookId of payments dated within the range, excluding the eFact_ReceivedCFD
        ''' book, it copies that book's live, non-cancelled rows of that type with a non-empty UUID
        ''' into #PAGO. Each copied row is tagged with its BookId and Valido = 1.
        ''' </summary>
        Public Function GetComprobantesPagoByFechas(FHAINI As Date, FHAFIN As Date) As DataTable
            Try
                Dim mbr As New eBOOK.DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                Dim HorderTableName As String = mbr.GetHeaderTableName(BookName2)
                ' The efact_Folios table is queried for operationType to confirm the 'PAGOS' type.
                Dim HookOperTableName As String = mbr.GetHeaderTableName("efact_Folios")

                Dim strSQL As New System.Text.StringBuilder

                strSQL.AppendLine("DECLARE @OPERTYPE NVARCHAR(50)")
                strSQL.AppendLine("DECLARE @BOOKOPERTYPE NVARCHAR(50)")
                strSQL.AppendLine("DECLARE @queryOT NVARCHAR(1000)")
                strSQL.AppendLine("DECLARE @BookIdPago INT")
                strSQL.AppendLine("DECLARE @QUERY NVARCHAR(MAX)")
                strSQL.AppendLine("DECLARE @BookIdRec int")
                strSQL.AppendLine("CREATE TABLE #PAGO (NUM_DOC INT,FolioSeries NVARCHAR(50),FolioNumber NVARCHAR(50),CertificateSerialNumber NVARCHAR(200),InvoiceDate DATETIME,FechaTimbrado DATETIME ,OperationBookId INT,OperationId INT ,ReceptorRFC NVARCHAR(50),ReceptorName NVARCHAR(4000),UUID NVARCHAR(100), Valido BIT,BookId int)")
                ' Book ids are found by description in DBCONF_BLOQ at run time, so the batch does
                ' not hard-code any dbENC number.
                strSQL.AppendLine("SELECT @BOOKOPERTYPE = CVE_BLOQ FROM DBCONF_BLOQ WHERE DES_BLOQ = 'eFact_OperType'")
                strSQL.AppendLine("SELECT @BookIdRec = CVE_BLOQ FROM DBCONF_BLOQ WHERE DES_BLOQ = 'eFact_ReceivedCFD'")
                ' The operation-type lookup is dynamic because the eFact_OperType book's dbENC
                ' table number is only known at run time. Its result leaves through an OUTPUT
                ' parameter into @OPERTYPE.
                strSQL.AppendLine(String.Format("SET @queryOT = 'SELECT @OPERTYPEOUT = operationType FROM {0} where operationType = (Select NUM_DOC from dbENC' + @BOOKOPERTYPE + ' WHERE TypeDescription = ''PAGOS'')' ", HookOperTableName))
                strSQL.AppendLine("EXECUTE SP_EXECUTESQL @queryOT,N'@OPERTYPEOUT nvarchar(50) output',@OPERTYPEOUT = @OPERTYPE output")
                strSQL.AppendLine("SET @BookIdPago=0")
                strSQL.AppendLine("DECLARE #SeriesPagos CURSOR LOCAL  ")
                ' dateadd(dd, datediff(dd, 0, x), 0) truncates a datetime to midnight, so both
                ' ends are whole days and BETWEEN includes the final day; a FechaPago at 15:30 on
                ' that day still counts. The bounds are passed as yyyy-MM-dd literals.
                strSQL.AppendLine(String.Format("FOR SELECT distinct COMPROBANTEBOOKID FROM {0} WHERE ComprobanteBookId <> @BookIdRec and dateadd(dd, datediff(dd, 0, FechaPago), 0) BETWEEN dateadd(dd, datediff(dd, 0,'{1}'), 0) and dateadd(dd, datediff(dd, 0, '{2}'), 0) AND COMPROBANTEID IS NOT NULL AND COMPROBANTEBOOKID IS NOT NULL", HorderTableName, FHAINI.ToString("yyyy-MM-dd"), FHAFIN.ToString("yyyy-MM-dd")))
                strSQL.AppendLine("OPEN #SeriesPagos ")
                strSQL.AppendLine("FETCH #SeriesPagos INTO @BookIdPago")
                strSQL.AppendLine("WHILE @@FETCH_STATUS=0  ")
                strSQL.AppendLine("BEGIN")
                ' @OPERTYPE is concatenated into the dynamic text, so it must be non-NULL:
                ' concatenating NULL makes @QUERY NULL and the insert does not run. The doubled
                ' quotes inside produce isnull(UUID,'')<>'' in the executed SQL.
                strSQL.AppendLine("     SET @QUERY=N'INSERT INTO #PAGO SELECT NUM_DOC,FolioSeries,FolioNumber,CertificateSerialNumber,FHA_ALTA,FechaTimbrado,OperationBookId,OperationId,ReceptorRFC, ReceptorName,UUID,cast((1)as bit) as Valido, '+ CAST(@BookIdPago AS NVARCHAR(10)) +'  FROM DBENC'+ CAST(@BookIdPago AS NVARCHAR(10)) + ' WHERE  OperationType='+ @OPERTYPE + ' and num_doc>0 and IsCancelled =0 and isnull(UUID,'''')<>''''' ")
                strSQL.AppendLine("     EXECUTE SP_EXECUTESQL @QUERY")
                strSQL.AppendLine("     FETCH #SeriesPagos INTO @BookIdPago")
                strSQL.AppendLine("END")
                strSQL.AppendLine("CLOSE #SeriesPagos")
                strSQL.AppendLine("DEALLOCATE #SeriesPagos  ")
                strSQL.AppendLine("SELECT * from #PAGO")
                strSQL.AppendLine("DROP TABLE #PAGO")

                ' The whole batch runs in one call on this object's connection, and the single
                ' result set is the contents of #PAGO.
                Dim dtDatos = ExecuteDatatable(strSQL.ToString)

                Return dtDatos
            Catch ex As Exception
                Throw ex
            End Try
        End Function


    End Class

End Namespace
