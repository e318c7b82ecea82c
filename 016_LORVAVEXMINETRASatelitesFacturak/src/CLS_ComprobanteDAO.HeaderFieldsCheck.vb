' Brings the header table of an invoice book up to the set of columns that the electronic-invoice
' code expects, and registers those columns in the book's field template. CheckFields resolves the
' book's header id, takes one snapshot of the table's schema and reads the server version, then
' walks a fixed, ordered list of columns. Each missing column is appended to a single ALTER TABLE
' ADD clause, and most columns are also passed to CheckFieldinTemplate with a running position.
' After the schema change it widens Email, converts FolioNumber to nvarchar(50) when needed, and
' creates three folio lookup indexes if they are absent. Every statement goes through SqlHelper on
' the instance ConnectionString, except the version query, which uses
' CONFIG.SystemConnectionString.
Imports System.Text
Imports System.Net.Mail

Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.GLOBAL
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer

Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Security.Cryptography
Imports System.Web

Imports Docs = DevExpress.Docs
Imports DevExpress.Pdf

Imports ClosedXML.Excel
Imports SpreadsheetGear
Imports LORVAVEX.MINETRA.Satelites.Facturak.SAT.CFDv4
Imports LORVAVEX.MINETRA.Satelites.Facturak.CLS_ComprobanteExtension
Imports System.ServiceModel.Syndication
Imports LORVAVEX.CFDLib
Imports System.Diagnostics.Eventing
Imports CrystalDecisions.Shared

Partial Public Class CLS_ComprobanteDAO
    Inherits CLS_BaseDataObject

    ''' <summary>
    ''' Adds any missing columns to BookName's header table, registers template entries for them,
    ''' and maintains the folio indexes. The work is done only when the book resolves to a positive
    ''' header id and its schema has at least one column. result is never assigned, so a completed
    ''' call returns 0, and any failure reaches the caller as an exception.
    ''' </summary>
    Function CheckFields(BookName As String) As Integer
        Dim result As Integer
        ' Collects the column definitions for one ALTER TABLE ... ADD statement. It stays empty
        ' when the table already has every column, and then no ALTER is issued.
        Dim str As String = ""
        Try
            Dim HeaderId As Integer
            ' n holds the current column name, f its SQL definition and r the description handed
            ' to the template. fl is the template position, which starts at 0 and goes up after
            ' each column in the list.
            Dim n, r, f As String
            Dim fl As Integer

            Dim comando As String
            Dim tbl As DataTable

            ' The book is matched by its description among active entries only (estatus 'A'). A
            ' Nothing name becomes an empty string, and single quotes are doubled so that a name
            ' such as O'Neil stays inside the SQL literal.
            comando = String.Format("select CVE_DOC from dbCONF_BLOQ where (des_bloq='{0}')and(estatus='A');", If(BookName, "").Replace("'", "''"))
            ' The scalar is stored in an Integer. The later HeaderId > 0 guard means nothing is
            ' added or registered unless this lookup yields a positive id.
            HeaderId = SqlHelper.ExecuteScalar(comando, ConnectionString)
            ' The schema snapshot is taken once, before any ALTER. Every Contains check below,
            ' including the Email and FolioNumber checks that run after the ALTER, sees the table
            ' as it was at this point.
            tbl = GetHeaderTableSchema(BookName)

            Dim version As String
            Dim isLowerThan2005 As Boolean
            Dim comando2 As String
            comando2 = "select CAST(SERVERPROPERTY('productversion') AS VARCHAR)"
            ' "9.01" is the value given to SQLIsLowerThan2005 when the server version cannot be
            ' read. Any error from the version query is swallowed, so the schema check still goes
            ' ahead.
            version = "9.01"
            Try
                version = SqlHelper.ExecuteScalar(comando2, CONFIG.SystemConnectionString, 999)
            Catch ex As Exception
            End Try
            ' The flag only chooses column types. When it is set, large text columns such as
            ' OriginalString, CFDXML and AcuseCancelado are declared as text instead of
            ' nvarchar(MAX), and Sucursal and LugarExpedicion use text instead of a sized
            ' nvarchar.
            isLowerThan2005 = SQLIsLowerThan2005(version)

            ' Without a schema, a column set or a positive header id, the method does nothing
            ' beyond the two lookups and the version query.
            If Not tbl Is Nothing AndAlso tbl.Columns.Count > 0 AndAlso HeaderId > 0 Then
                fl = 0
                ' Each column follows the same pattern: set the name, definition and description,
                ' then append the definition to str only when the snapshot lacks that column, with
                ' ", " in front of every entry but the first. If only Version and Email are
                ' missing, str ends up as "[Version] varchar(10), [Email] varchar(500)".
                n = "Version" : f = String.Format("[{0}] varchar(10)", n) : r = "Versión de CFD." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                ' The short overload passes position, field type, name, header id, description and
                ' a length. Version is registered at position 0.
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 10)
                fl += 1
                n = "FolioSeries" : f = "[" & n & "] varchar(50)" : r = "Serie asignada al folio utilizado." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                ' FolioSeries, FolioNumber, ReceptorName, SubTotal and Total use the longer
                ' overload. It repeats the name and adds 112 or 400, a Boolean, 0, and a tag
                ' running from "1" to "5" in that order. All other registered columns use the
                ' short form.
                CheckFieldinTemplate(fl, FieldType.Texto, n, n, HeaderId, r, 10, 112, True, 0, "1")
                fl += 1
                ' FolioNumber is added as int here. Once a later call's snapshot shows a
                ' non-string type, the block after the ALTER converts it to nvarchar(50), so a
                ' column created by one call is converted by a later one.
                n = "FolioNumber" : f = "[" & n & "] int" : r = "Número de folio." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Numero, n, n, HeaderId, r, 0, 112, False, 0, "2")
                fl += 1
                n = "FolioApprovalNumber" : f = "[" & n & "] int" : r = "Número de aprobación de SAT para el folio utilizado." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Numero, n, HeaderId, r, 0) : fl += 1
                n = "FolioApprovalYear" : f = "[" & n & "] int" : r = "Año de aprobación de SAT para el folio utilizado." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Numero, n, HeaderId, r, 0) : fl += 1
                n = "CertificateSerialNumber" : f = "[" & n & "] varchar(50)" : r = "Número de serie del certificado utilizado." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 20) : fl += 1
                n = "OriginalString" : If isLowerThan2005 Then f = String.Format("[{0}] text", n) Else f = String.Format("[{0}] nvarchar(MAX)", n)
                r = "Cadena original." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                ' The last argument is the template length and is set apart from the SQL width.
                ' OriginalString gets 8000 whatever its column type, and Email below is 500 wide
                ' in SQL but 120 in the template.
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 8000) : fl += 1
                n = "DigitalSeal" : f = "[" & n & "] varchar(8000)" : r = "Sello digital generado." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 8000) : fl += 1
                n = "CFDXML" : If isLowerThan2005 Then f = String.Format("[{0}] text", n) Else f = String.Format("[{0}] nvarchar(MAX)", n)
                r = "Representación XML del comprobante fiscal digital." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 8000) : fl += 1
                n = "InvoiceDate" : f = "[" & n & "] datetime" : r = "La fecha de facturación." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Fecha, n, HeaderId, r, 0) : fl += 1
                n = "OperationType" : f = "[" & n & "] int" : r = "El tipo de operación que se utilizó para generar este CFD." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Numero, n, HeaderId, r, 0) : fl += 1
                n = "SerieId" : f = "[" & n & "] int" : r = "El id de la serie utilizada para generar este CFD." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Numero, n, HeaderId, r, 0) : fl += 1
                n = "OperationBookId" : f = "[" & n & "] int" : r = "Id del book donde se almaceno la operacion correspondiente al comprobante." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Numero, n, HeaderId, r, 0) : fl += 1
                n = "OperationId" : f = "[" & n & "] int" : r = "El id de la operación que genera este CFD." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Numero, n, HeaderId, r, 0) : fl += 1
                ' default(0) applies to rows inserted later without a value. Because these columns
                ' are added as nullable without WITH VALUES, rows that already exist keep NULL.
                n = "IsSent" : f = "[" & n & "] bit default(0)" : r = "Indica si el CFD se ha enviado al receptor." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.SINO, n, HeaderId, r, 0) : fl += 1
                n = "Email" : f = "[" & n & "] varchar(500)" : r = "Indica el Email del receptor a utilizar para enviar el CFD por email." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 120) : fl += 1
                n = "IsCancelled" : f = "[" & n & "] bit default(0)" : r = "Indica si el CFD ha sido cancelado." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.SINO, n, HeaderId, r, 0) : fl += 1
                n = "CancelledOn" : f = "[" & n & "] datetime " : r = "Indica la fecha de cancelación del CFD." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Fecha, n, HeaderId, r, 0) : fl += 1
                n = "ReceptorRFC" : f = "[" & n & "] varchar(20)" : r = "RFC de la empresa a quien se le hizo la factura." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 20) : fl += 1
                n = "ReceptorName" : f = "[" & n & "] varchar(200)" : r = "Razón social de la empresa a quien se le hizo la factura." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, n, HeaderId, r, 200, 400, False, 0, "3") : fl += 1
                n = "SubTotal" : f = "[" & n & "] float" : r = "Subtotal de la factura." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Numero, n, n, HeaderId, r, 0, 112, True, 0, "4") : fl += 1
                n = "Descuento" : f = "[" & n & "] float" : r = "Descuento de la factura." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Numero, n, HeaderId, r, 0) : fl += 1
                n = "TasaIVA" : f = "[" & n & "] float" : r = "Tasa de IVA de la Factura." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Numero, n, HeaderId, r, 0) : fl += 1
                n = "IVA" : f = "[" & n & "] float" : r = "IVA de la factura." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Numero, n, HeaderId, r, 0) : fl += 1
                n = "IvaRetenido" : f = "[" & n & "] float" : r = "IVA retenido de la factura." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Numero, n, HeaderId, r, 0) : fl += 1
                n = "IsrRetenido" : f = "[" & n & "] float" : r = "ISR retenido de la factura." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Numero, n, HeaderId, r, 0) : fl += 1
                n = "Total" : f = "[" & n & "] float" : r = "Total de la factura." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Numero, n, n, HeaderId, r, 0, 112, True, 0, "5") : fl += 1
                n = "SatReport" : f = "[" & n & "] nvarchar(250)" : r = "Representa el registro para el archivo mensual SAT" : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 250) : fl += 1
                n = "Pedimento" : f = "[" & n & "] nvarchar(4000)" : r = "Informacion de pedimento de Aduana" : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 1000) : fl += 1
                n = "FhaPedimento" : f = "[" & n & "] nvarchar(1000)" : r = "Fecha del Pendiento aduanal" : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 1000) : fl += 1
                n = "Aduana" : If isLowerThan2005 Then f = String.Format("[{0}] text", n) Else f = String.Format("[{0}] nvarchar(MAX)", n)
                r = "Nombre de la Aduana" : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 1000) : fl += 1
                n = "ReceptorResponse" : f = "[" & n & "] nvarchar(4000)" : r = "Respuesta obtenida por el receptor al enviar la factura." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 4000) : fl += 1
                ' IsProgramado and IsPaid get a column when missing but no template entry. fl
                ' still advances past them, so positions 32 and 33 stay unused and PaidOn is
                ' registered at 34.
                n = "IsProgramado" : f = "[" & n & "] bit default(0)" : r = "Indica si el CFD ha sido programado para Pagado." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                fl += 1
                n = "IsPaid" : f = "[" & n & "] bit default(0)" : r = "Indica si el CFD ha sido Pagado." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                fl += 1
                n = "PaidOn" : f = "[" & n & "] datetime " : r = "Indica la fecha de programacion o pago del documento." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Fecha, n, HeaderId, r, 0) : fl += 1
                n = "UUID" : f = String.Format("[{0}] nvarchar(500)", n) : r = "Folio asignado por el SAT para este comprobante fiscal digital." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 500) : fl += 1
                n = "FechaTimbrado" : f = String.Format("[{0}] datetime", n) : r = "La fecha y hora exácta en la cual se generó el timbre fiscal digital de esta factura." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Fecha, n, HeaderId, r, 0) : fl += 1
                n = "NoControl" : f = String.Format("[{0}] nvarchar(50)", n) : r = "Referencia o control interno del [ERP] origen." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 50) : fl += 1
                n = "NoDeOrden" : f = "[" & n & "] nvarchar(50)" : r = "Numero de Orden del Documento." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 50) : fl += 1
                n = "NoRemision" : f = "[" & n & "] nvarchar(50)" : r = "Numero de Remision del Documento." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 50) : fl += 1
                n = "EmisorClave" : f = "[" & n & "] nvarchar(50)" : r = "Indica la clave interna del emisor que genera este comprobante." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 50) : fl += 1
                n = "EmisorRFC" : f = "[" & n & "] nvarchar(50)" : r = "Indica el RFC del emisor de este comprobante." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 50) : fl += 1
                n = "EmisorName" : f = "[" & n & "] nvarchar(500)" : r = "Indica el Nombre del emisor del comprobante" : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 500) : fl += 1
                ' SendToHub, codeProject, Moneda and Paridad likewise get only a column. Positions
                ' 43 to 46 are skipped, and IsCancelledSAT is registered at 47.
                n = "SendToHub" : f = "[" & n & "] bit default(0)" : r = "Indica si el CFD ha sido enviado al concentrado (Si se tiene configurado)" : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                fl += 1
                n = "codeProject" : f = "[" & n & "] nvarchar(50)" : r = "Indica la clave del proyecto del cual fue importado por medio de la configuración del Concentrador." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                fl += 1
                n = "Moneda" : f = String.Format("[{0}] nvarchar(50)", n) : r = "Indica el nombre de la moneda con la que se va a pagar el comprobante." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                fl += 1
                n = "Paridad" : f = String.Format("[{0}] float", n) : r = "Valor de la moneda con que se paga el comprobante." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                fl += 1
                n = "IsCancelledSAT" : f = "[" & n & "] bit default(0)" : r = "Indica si el CFDi ha sido cancelado en el SAT." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.SINO, n, HeaderId, r, 0) : fl += 1
                n = "CancelledOnSAT" : f = "[" & n & "] datetime " : r = "Indica la fecha de cancelación del CFDi." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Fecha, n, HeaderId, r, 0) : fl += 1
                n = "ClaveCliente" : f = "[" & n & "] nvarchar(50)" : r = "Indica la clave interna del Cliente al que se le genera este comprobante." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 50) : fl += 1
                n = "IsInGuardata" : f = "[" & n & "] bit default(0)" : r = "Indica si la factura se envio a guardata" : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 50) : fl += 1
                n = "IsValid" : f = "[" & n & "] bit default(0)" : r = "Indica si el comprobante es valido" : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Numero, n, HeaderId, r, 50) : fl += 1
                n = "IsCancelledInGuardata" : f = "[" & n & "] bit default(0)" : r = "Indica si el comprobante esta cancelado en guardata" : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Numero, n, HeaderId, r, 50) : fl += 1
                n = "Departamento" : f = "[" & n & "] nvarchar(50)" : r = "Indica la clave interna del Departamento al que se le genera este comprobante." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 50) : fl += 1
                n = "PDFFile" : f = "[" & n & "] nvarchar(2000)" : r = "Se guarda el pdf Generado al ser enviado por correo la primera vez" : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 2000) : fl += 1
                n = "AcuseCancelado" : If isLowerThan2005 Then f = String.Format("[{0}] text", n) Else f = String.Format("[{0}] nvarchar(MAX)", n)
                r = "Guarda el Acuse de Cancelación" : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 4000) : fl += 1
                n = "PSECFDI" : f = "[" & n & "] float" : r = "Guarda el PAC con que se timbró" : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Numero, n, HeaderId, r, 0) : fl += 1
                n = "TotalEnLetras" : If isLowerThan2005 Then f = String.Format("[{0}] text", n) Else f = String.Format("[{0}] nvarchar(MAX)", n)
                r = "Representa el total del comprobante expresado en letras." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 4000) : fl += 1
                n = "CertificadoSAT" : If isLowerThan2005 Then f = String.Format("[{0}] text", n) Else f = String.Format("[{0}] nvarchar(MAX)", n)
                r = "Representa el Certificado SAT." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 4000) : fl += 1
                n = "TimbreDigital" : If isLowerThan2005 Then f = String.Format("[{0}] text", n) Else f = String.Format("[{0}] nvarchar(MAX)", n)
                r = "Representa el timbre digital." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 4000) : fl += 1
                n = "ValInterna" : If isLowerThan2005 Then f = String.Format("[{0}] text", n) Else f = String.Format("[{0}] nvarchar(MAX)", n)
                r = "Representa validacion interna en validanet" : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 4000) : fl += 1
                n = "FechaActualizacionSAT" : If isLowerThan2005 Then f = String.Format("[{0}] datetime", n) Else f = String.Format("[{0}] datetime", n)
                r = "Representa la ultima fecha que se actualizo el estatus contra el SAT." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Fecha, n, HeaderId, r, 400) : fl += 1
                n = "EstatusSAT" : If isLowerThan2005 Then f = String.Format("[{0}] nvarchar(50)", n) Else f = String.Format("[{0}] nvarchar(50)", n)
                r = "Representa el estatus contra el SAT." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                ' EstatusSAT is the only column registered with FieldType.Clave.
                CheckFieldinTemplate(fl, FieldType.Clave, n, HeaderId, r, 50) : fl += 1
                n = "Listanegra" : If isLowerThan2005 Then f = String.Format("[{0}] text", n) Else f = String.Format("[{0}] nvarchar(MAX)", n)
                r = "Representa estatus lista negra en validanet" : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 4000) : fl += 1
                n = "EstatusRelacion" : f = "[" & n & "] bit default(0)" : r = "Indica si el comprobante esta Relacionado con algun documento" : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Numero, n, HeaderId, r, 50) : fl += 1
                n = "Sucursal" : If isLowerThan2005 Then f = String.Format("[{0}] text", n) Else f = String.Format("[{0}] nvarchar(200)", n)
                r = "Indica la sucursal del comprobante" : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 50) : fl += 1
                n = "LugarExpedicion" : If isLowerThan2005 Then f = String.Format("[{0}] text", n) Else f = String.Format("[{0}] nvarchar(500)", n)
                r = "Indica el lugar de expedioción del comprobante" : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Texto, n, HeaderId, r, 50) : fl += 1
                n = "EstadoPagado" : f = "[" & n & "] int" : r = "Estatus del comprobante pagado." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Numero, n, HeaderId, r, 0) : fl += 1
                n = "EstatusCancelacion" : f = "[" & n & "] int" : r = "Estatus de cancelación del comprobante." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Numero, n, HeaderId, r, 0) : fl += 1
                n = "PSECFDICAN" : f = "[" & n & "] int" : r = "PAC con el que fue cancelaco el comprobante." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Numero, n, HeaderId, r, 0) : fl += 1
                n = "FolioCancelacion" : f = "[" & n & "] int" : r = "Numero de folio consumido al cancelar un comprobante" : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Numero, n, HeaderId, r, 0) : fl += 1

                n = "IDCliente" : f = "[" & n & "] int" : r = "Folio del cliente." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Numero, n, HeaderId, r, 0) : fl += 1
                n = "OpearationIdRefacturado" : f = "[" & n & "] int" : r = "Operación de la refactura." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                CheckFieldinTemplate(fl, FieldType.Numero, n, HeaderId, r, 0) : fl += 1
                n = "AgrupacionId" : f = "[" & n & "] int" : r = "Id de la agrupación." : If Not tbl.Columns.Contains(n) Then str &= IIf(str.Trim = "", f, ", " & f)
                ' AgrupacionId is the last entry, so fl is not advanced after it.
                CheckFieldinTemplate(fl, FieldType.Numero, n, HeaderId, r, 0)

                ' The physical table name is resolved through CLS_MAESTRA on the same connection.
                ' The statements below use that name rather than BookName.
                Dim bibl As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
                Dim TableName As String = bibl.GetHeaderTableName(BookName)

                ' All missing columns go into one statement, such as "alter table T add [Version]
                ' varchar(10), [Email] varchar(500)". This must run before the index block,
                ' because the indexes name columns such as InvoiceDate, OperationBookId and
                ' SendToHub that may exist only after it.
                If str.Trim <> "" Then
                    comando = String.Format("alter table {0} add {1}", TableName, str)
                    SqlHelper.ExecuteNonQuery(comando, ConnectionString, 9999)
                End If

                Dim s As New Text.StringBuilder

                ' Runs only when the snapshot already had Email. The server-side condition widens
                ' the column to nvarchar(500) only when its maximum length is between 1 and 499.
                ' nvarchar(MAX), which reports -1, and columns already 500 or wider are left
                ' alone. An Email column added in this call skips the check, since it was created
                ' as varchar(500).
                If tbl.Columns.Contains("Email") Then
                    s = New StringBuilder
                    s.AppendLine(String.Format("if exists(select column_name from information_schema.columns where table_name = '{0}' and column_name = 'Email' and character_Maximum_length < 500 and character_Maximum_length > 0)", TableName))
                    s.AppendLine(String.Format("alter table {0} alter column email nvarchar(500)", TableName))
                    SqlHelper.ExecuteNonQuery(s.ToString, ConnectionString, 9999)
                End If

                ' FolioNumber is converted only when the snapshot shows a non-string .NET type and
                ' the server also reports a data_type other than nvarchar.
                If tbl.Columns.Contains("FolioNumber") Then
                    If Not GetType(String).Equals(tbl.Columns("FolioNumber").DataType) Then
                        ' All three folio indexes include FolioNumber, so they are dropped first;
                        ' SQL Server refuses ALTER COLUMN while an index depends on the column.
                        ' For example, an int FolioNumber with all three indexes has them dropped,
                        ' is altered, and is re-indexed by the block below in the same call.
                        comando = String.Format("if ((select top 1 data_type from INFORMATION_SCHEMA.COLUMNS where (table_name='{0}')and(column_name='{1}'))<>'nvarchar') begin " & _
                                 "     IF EXISTS (SELECT name FROM sysindexes WHERE name = 'idx_{0}_Serie_Folio') drop index {0}.[idx_{0}_Serie_Folio]; " & _
                                 "    IF EXISTS (SELECT name FROM sysindexes WHERE name = 'idx_{0}_Serie_Folio_V2') drop index {0}.[idx_{0}_Serie_Folio_V2]; " & _
                                 "    IF EXISTS (SELECT name FROM sysindexes WHERE name = 'idx_{0}_Serie_Folio_V3') drop index {0}.[idx_{0}_Serie_Folio_V3]; " & _
                                 "    ALTER TABLE {0} ALTER COLUMN {1} nvarchar(50); end", TableName, "FolioNumber")
                        SqlHelper.ExecuteNonQuery(comando, ConnectionString, 9999)
                    End If
                End If
                ' Each index is created only when sysindexes has no entry of that name, so
                ' repeated calls add nothing new. idx_..._Serie_Folio covers FolioSeries and
                ' FolioNumber.
                s = New StringBuilder
                s.AppendLine(String.Format("IF NOT EXISTS (SELECT name FROM sysindexes WHERE name = 'idx_{0}_Serie_Folio')", TableName))
                s.AppendLine(String.Format("create index [idx_{0}_Serie_Folio] ON [dbo].[{0}] ([{1}], [{2}])", TableName, "FolioSeries", "FolioNumber"))
                s.AppendLine(String.Format("IF NOT EXISTS (SELECT name FROM sysindexes WHERE name = 'idx_{0}_Serie_Folio_V2')", TableName))
                ' The V2 format uses placeholders {1} to {6}, covering FolioSeries, FolioNumber,
                ' num_doc, InvoiceDate, OperationBookId and OperationId. num_doc is not among the
                ' columns added above, so the table must already have it for this statement to
                ' succeed.
                s.AppendLine(String.Format("create index [idx_{0}_Serie_Folio_V2] ON [dbo].[{0}] ([{1}], [{2}],[{3}],[{4}],[{5}],[{6}])", TableName, "FolioSeries", "FolioNumber", "num_doc", "InvoiceDate", "OperationBookId", "OperationId", "IsSent"))
                s.AppendLine(String.Format("IF NOT EXISTS (SELECT name FROM sysindexes WHERE name = 'idx_{0}_Serie_Folio_V3')", TableName))
                ' V3 covers nine columns: the V2 set plus IsSent, codeProject and SendToHub.
                s.AppendLine(String.Format("create index [idx_{0}_Serie_Folio_V3] ON [dbo].[{0}] ([{1}], [{2}],[{3}],[{4}],[{5}],[{6}],[{7}],[{8}],[{9}])", TableName, "FolioSeries", "FolioNumber", "num_doc", "InvoiceDate", "OperationBookId", "OperationId", "IsSent", "codeProject", "SendToHub"))

                ' The three conditional CREATE INDEX statements go to the server as one batch,
                ' joined by line breaks. The batch runs on every call that passes the guard, even
                ' when no column was added.
                SqlHelper.ExecuteNonQuery(s.ToString, ConnectionString, 9999)
            End If
        Catch ex As Exception
            ' Failures from the lookups, the ALTER or the index statements all reach the caller
            ' here. Only a failed version query is absorbed earlier.
            Throw ex
        End Try
        Return result
    End Function

End Class
