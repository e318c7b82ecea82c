Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.PROCNASA.BusinessLayer.eFacturas

Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports CFDLib.tools


Imports System.IO
Imports System.Security.Cryptography
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.eFacturas
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces
Imports LORVAVEX.PROCNASA.BusinessLayer.eFacturas.ExtendedData
Imports System.Text.RegularExpressions
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Sends receipt acknowledgement emails to the issuers of imported CFD XML rows, and marks
''' grid-selected rows as verified with a negated id, all through one shared CLS_ImportCFDBAL
''' instance. The two sending methods walk an import DataTable row by row and group rows by issuer
''' RFC with DataTable.Select. For each group they fill an email template's HTML comment
''' placeholders from the row and the company data, optionally attach one PDF per row rendered from
''' a Crystal report, send with SMTP settings read once per call, and record a verification status
''' on the group's rows. SendResultsToSuppliers avoids a second email to the same RFC by writing a
''' supplier id into each acknowledged row, while EnviaAcuseAProveedores keeps a set of RFCs already
''' handled. The DeleteInvalidSelection overloads rewrite the selected rows, move their files and
''' then call Update on the builder, so every row edit happens before that call.
''' </summary>
Public Class CLS_ImportCFD

    ''' <summary>
    ''' Single builder used by every method here: it renders the HTML result table, loads a row's
    ''' XML data, writes verification statuses, moves files, exposes the processed directory and
    ''' direction, and holds the table that the second DeleteInvalidSelection overload edits before
    ''' Update.
    ''' </summary>
    Private mCFDBuilder As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Interfaces.CLS_ImportCFDBAL


#Region "Procedimiento para el envio de resultados a los proveedores."

    ''' <summary>
    ''' Returns how many acknowledgement emails were sent: one per RFC group that had a template, an
    ''' address and contacts, plus one per row with an empty RFC and a non-empty address. For
    ''' example, three rows from RFC A plus one row with no RFC but an address yield 2. A Nothing
    ''' table returns 0, and any exception is rethrown as a new Exception whose message carries the
    ''' original message.
    ''' </summary>
    Public Function SendResultsToSuppliers(ByVal ImportCFDXMLTable As DataTable) As Integer

        Try
            Dim Counter As Integer = 0

            ' Crear el Certificado
            Dim obj As New CLS_CertificadoBAL
            Dim dtCertificados As DataTable
            dtCertificados = obj.GetCertificadosTable()

            '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////////

            ' Verificar si el DataTable Está Vacio
            If ImportCFDXMLTable IsNot Nothing Then

                ' Obtener del BakDefault mis DAtos de Empresa
                Dim MyCompanyInfo As CLS_CompaniaInfo
                ' Company data is read once per call; RazonSocial fills the <!--MCMPY-->
                ' placeholder and NombreComercial goes into the 'Acuse de Recepción' text passed
                ' to SendEmailMessage.
                MyCompanyInfo = (New CLS_CompaniaBAL).GetCompaniaInfo

                ' Marcar como No Id Proveedor Verificados para Luego Saber Ante Cual No Hemos Podido Encontrar al Proveedor
                Dim MarkRow As DataRow
                For Each MarkRow In ImportCFDXMLTable.Rows
                    ' Clearing IDPROVEEDOR on every row makes the skip test in the main loop react
                    ' only to marks written during this call; a row gets a value back only after
                    ' its RFC group has been acknowledged.
                    MarkRow(ImportCFDXMLBAL.FieldsNames.IDPROVEEDOR) = DBNull.Value
                Next MarkRow

                'Lista de contactos
                Dim ContactsList As List(Of String)


                ' SMTP settings are read once here and reused for each send inside the loop.
                Dim MyEstuderConfig = New CoreFoundation.Estuder.BusinessLayer.CLS_ClientConfiguration().GetConfig

                '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
                ' Obtener un Proveedor Segun su RFC

                Dim supplier As New CLS_SupplierBAL

                ' Rows are visited in table order; the first unmarked row of an RFC stands for its
                ' whole group, because the Select below gathers every current row with that RFC.
                For Each drCFDITable As DataRow In ImportCFDXMLTable.Rows

                    ' Verificar si el proveedo Ya fué Identificado
                    Dim row As DataRow = drCFDITable
                    ' After a successful send every row of the group carries a supplier id,
                    ' possibly 0, so later rows of the same RFC skip here. Example: rows 1 to 3
                    ' share RFC A; row 1 sends for all three and marks them, and rows 2 and 3
                    ' continue at once.
                    If Not IsDBNull(row(ImportCFDXMLBAL.FieldsNames.IDPROVEEDOR)) Then
                        Continue For
                    End If

                    Dim RfcEmisor As String = row(ImportCFDXMLBAL.FieldsNames.RfcEmisor).ToString.Trim
                    Dim ClaveEstablecimientoEmisor As String = row(ImportCFDXMLBAL.FieldsNames.CLAVE_ESTABLECIMIENTO_EMISOR).ToString.Trim
                    Dim RazonSocialEmisor As String = row(ImportCFDXMLBAL.FieldsNames.RAZONSOCIALEMISOR).ToString.Trim
                    Dim NombreComercialEmisor As String = row(ImportCFDXMLBAL.FieldsNames.NOMBRECOMERCIALEMISOR).ToString.Trim

                    ' Lazy capture of everything before the first 'FE' in the trimmed UUID value,
                    ' so 'ABC123FE456' gives 'ABC123'; when there is no 'FE' the match fails and
                    ' Groups(1).Value is an empty string, which is what then fills <!--NOAUT-->.
                    Dim NoAutorizacion As String = Regex.Match(row(ImportCFDXMLBAL.FieldsNames.UUID).ToString.Trim, "^(.*?)FE").Groups(1).Value

                    'Plantilla de Plantillas
                    Dim mEmailTemp As CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_EmailTemplateInfo
                    ' The template is fetched again for each row because the Replace calls below
                    ' overwrite its Body and Subject; a reused instance would have no placeholders
                    ' left for the next supplier.
                    mEmailTemp = (New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_EmailTemplate).GetEmailTemplate("SUBMSGEXITO")

                    If Not String.IsNullOrEmpty(RfcEmisor) Then

                        ' The filter is the RfcEmisor field name followed by ='RFC', evaluated
                        ' over current rows only, so rows marked deleted are left out of the group
                        ' that is reported and marked.
                        Dim rows() As DataRow = ImportCFDXMLTable.Select(String.Format(ImportCFDXMLBAL.FieldsNames.RfcEmisor & "='{0}'", RfcEmisor), String.Empty, DataViewRowState.CurrentRows)

                        ' The address list of the group's first matching row is used for the whole
                        ' group, whatever the other rows of that RFC hold.
                        Dim EmailTo As String = rows(0)(ImportCFDXMLBAL.FieldsNames.CORREOELECTRONICO).ToString.Trim

                        ' Si Encontramos Plantilla Enviamos Notificación al Proveedor
                        If Not mEmailTemp Is Nothing AndAlso mEmailTemp.Id > 0 Then

                            If Not String.IsNullOrEmpty(EmailTo) Then
                                ' The address field may hold several addresses joined by
                                ' ImportCFDXMLBAL.ItemSplit; each piece becomes one recipient
                                ' exactly as split, without trimming.
                                Dim aResults() As String = Split(EmailTo, ImportCFDXMLBAL.ItemSplit)
                                ContactsList = New List(Of String)
                                If Not aResults Is Nothing AndAlso aResults.Length > 0 Then
                                    For Each sResult As String In aResults
                                        ContactsList.Add(sResult)
                                    Next

                                    'Obtener el contacto por Clave de Proveedor
                                    Dim oEndUserSupplier As New EndUserSupplier
                                    Dim oCont As New CLS_ContactUserInfo
                                    ' An empty or DBNull CLAVE_PROVEEDOR skips the contact lookup;
                                    ' oCont then stays Nothing and both credential placeholders
                                    ' are blanked further down.
                                    If Not String.IsNullOrEmpty(If(IsDBNull(row(ImportCFDXMLBAL.FieldsNames.CLAVE_PROVEEDOR)), String.Empty, row(ImportCFDXMLBAL.FieldsNames.CLAVE_PROVEEDOR))) Then
                                        oCont = oEndUserSupplier.GetContactInfoByClaveSupplier(row(ImportCFDXMLBAL.FieldsNames.CLAVE_PROVEEDOR).ToString.Trim)
                                    Else
                                        oCont = Nothing
                                    End If

                                    ' <!--MODREP--> receives the HTML result table built from
                                    ' every row of the RFC group, so one email reports all of that
                                    ' issuer's documents; String.Replace swaps every occurrence of
                                    ' a marker, not just the first.
                                    mEmailTemp.Body = mEmailTemp.Body.Replace("<!--MODREP-->", mCFDBuilder.CreateHTMLResultBody(rows)).
                                                                                    Replace("<!--MCMPY-->", MyCompanyInfo.RazonSocial)

                                    ' Issuer RFC, establishment key, trade name and legal name
                                    ' come from the current row, which is the first unmarked row
                                    ' of the group.
                                    mEmailTemp.Body = mEmailTemp.Body.Replace("<!--IFSRV-->", RfcEmisor)
                                    mEmailTemp.Body = mEmailTemp.Body.Replace("<!--CEXMP-->", ClaveEstablecimientoEmisor)
                                    mEmailTemp.Body = mEmailTemp.Body.Replace("<!--NCMSV-->", NombreComercialEmisor)
                                    mEmailTemp.Body = mEmailTemp.Body.Replace("<!--RSSRV-->", RazonSocialEmisor)

                                    ' The authorization prefix and the reception id come from that
                                    ' first row only, so a group of several documents shows just
                                    ' one row's values in the body.
                                    mEmailTemp.Body = mEmailTemp.Body.Replace("<!--NOAUT-->", NoAutorizacion)

                                    ' A DBNull reception id is written as an empty string; any
                                    ' other value is written through ToString.
                                    mEmailTemp.Body = mEmailTemp.Body.Replace("<!--IDRCP-->", If(IsDBNull(row(ImportCFDXMLBAL.FieldsNames.IDRECEPCION)), "", row(ImportCFDXMLBAL.FieldsNames.IDRECEPCION).ToString))

                                    ' Only trade name and legal name are replaced in the subject;
                                    ' any other marker in a subject template stays as literal
                                    ' text.
                                    mEmailTemp.Subject = mEmailTemp.Subject.Replace("<!--NCMSV-->", NombreComercialEmisor)
                                    mEmailTemp.Subject = mEmailTemp.Subject.Replace("<!--RSSRV-->", RazonSocialEmisor)

                                    ' Portal credentials come from the supplier contact when one
                                    ' was found; otherwise both markers are replaced with an empty
                                    ' string so the raw comment tags do not reach the recipient.
                                    If Not IsNothing(oCont) Then
                                        mEmailTemp.Body = mEmailTemp.Body.Replace("<!--CPUSER-->", oCont.UserName)
                                        mEmailTemp.Body = mEmailTemp.Body.Replace("<!--CPPASS-->", oCont.Password)
                                    Else
                                        mEmailTemp.Body = mEmailTemp.Body.Replace("<!--CPUSER-->", String.Empty)
                                        mEmailTemp.Body = mEmailTemp.Body.Replace("<!--CPPASS-->", String.Empty)
                                    End If

                                    'Se Crea el RPT

                                    Dim cfdFilePathList As New List(Of String)
                                    ' Every row of the table with the same trimmed RFC gets its
                                    ' own PDF attempt, so when all succeed the email carries one
                                    ' attachment per document of the group.
                                    For Each rowTable As DataRow In ImportCFDXMLTable.Rows
                                        If RfcEmisor = rowTable(ImportCFDXMLBAL.FieldsNames.RfcEmisor).ToString.Trim Then

                                            ' gInterfaseBetaConfig is loaded only while it is
                                            ' Nothing and then kept, so later rows and later calls
                                            ' reuse the same configuration.
                                            If gInterfaseBetaConfig Is Nothing Then _
                                                   gInterfaseBetaConfig = (New CLS_InterfaseBetaConfigBAL).LoadConfiguration()

                                            ' With AttachResultFile off no PDF is built and the
                                            ' email is sent without attachments.
                                            If gInterfaseBetaConfig.AttachResultFile Then

                                                ' Any failure while building one row's PDF is
                                                ' swallowed, so that row simply has no attachment
                                                ' and the email still goes out with whatever files
                                                ' did succeed.
                                                Try
                                                    Dim XAuthFile As String = rowTable(ImportCFDXMLBAL.FieldsNames.UUID).ToString()
                                                    ' The row's UUID field value is passed to
                                                    ' GetXmlData, and the first row of the returned
                                                    ' table supplies the report's UUID and both
                                                    ' verification parameters.
                                                    Dim oXmlTable As DataTable = mCFDBuilder.GetXmlData(XAuthFile)

                                                    Dim oReportBal As New CLS_ReportBAL
                                                    Dim oReportInfo As CoreFoundation.eBook.EntityObjects.CLS_ReportInfo
                                                    ' EFAUTORESCFD is the report key; the returned Id is
                                                    ' used below to get the .rpt path inside the
                                                    ' temporary folder.
                                                    oReportInfo = oReportBal.GetReport("EFAUTORESCFD")

                                                    ' Report parameters by name: USEREMAIL receives the
                                                    ' issuer RFC, IDIMPXML the row's import id, and the
                                                    ' remaining three come from the XML data.
                                                    Dim ht As Hashtable = New Hashtable()
                                                    ht.Add("USEREMAIL", RfcEmisor)
                                                    ht.Add("IDIMPXML", rowTable(ImportCFDXMLBAL.FieldsNames.IDIMPXML).ToString)

                                                    ht.Add("UUID", oXmlTable.Rows(0).Item("UUID").ToString)
                                                    ht.Add("VERIFICACIONESPAC", oXmlTable.Rows(0).Item("VERIFICACIONESPAC"))
                                                    ht.Add("VERIFICACIONESCDF", oXmlTable.Rows(0).Item("VERIFICACIONESCDF"))

                                                    ' PDFs are written to an AutorizaCFDiTemp folder
                                                    ' under the process's current directory, created on
                                                    ' first use, so the location follows the working
                                                    ' directory at run time.
                                                    Dim PathTemp As String = IO.Path.Combine(Environment.CurrentDirectory, "AutorizaCFDiTemp")

                                                    If Not Directory.Exists(PathTemp) Then
                                                        Directory.CreateDirectory(PathTemp)
                                                    End If

                                                    Dim oRptLocation As String = oReportBal.GetRPTFilePath(PathTemp, oReportInfo.Id)
                                                    ' File names are keyed by IDIMPXML, so id 42 gives
                                                    ' AutCFDi_42.pdf and rows with distinct ids write
                                                    ' distinct files within one send.
                                                    Dim xfilename As String = String.Format("AutCFDi_{0}.pdf", rowTable(ImportCFDXMLBAL.FieldsNames.IDIMPXML).ToString)
                                                    Dim savePdfPath As String = IO.Path.Combine(PathTemp, xfilename)

                                                    ' LoadRPT receives the parameter table and the
                                                    ' system connection string; the Using block disposes
                                                    ' the report document once the PDF is on disk.
                                                    Dim cryReportDoc As ReportDocument = LORVAVEX.MINETRA.WinForms.eBook.CLS_Report.LoadRPT(oRptLocation, ht, LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString)

                                                    Using cryReportDoc
                                                        cryReportDoc.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat, savePdfPath)
                                                        'Se agrega el PDF a la carta de Envio de AUTORIZACION
                                                    End Using
                                                    ' The path is added only after ExportToDisk returns,
                                                    ' because an exception above jumps straight to the
                                                    ' empty Catch.
                                                    cfdFilePathList.Add(savePdfPath)
                                                Catch
                                                End Try
                                            End If

                                        End If
                                    Next

                                    'Obtener datos del SMTP
                                    Dim oEstuderConfig As CoreFoundation.Estuder.EntityObjects.CLS_EstuderConfigurationInfo
                                    oEstuderConfig = MyEstuderConfig
                                    If cfdFilePathList.Count > 0 Then
                                        ' Both branches pass the same sender, recipients, subject
                                        ' and body; they differ only in passing the attachment
                                        ' list or Nothing when no PDF was produced.
                                        LORVAVEX.PROCNASA.BusinessLayer.CLS_Email.SendEmailMessage(oEstuderConfig.SmtpServer, oEstuderConfig.SmtpPort, _
                                        oEstuderConfig.SmtpLogin, oEstuderConfig.SmtpPass, oEstuderConfig.SmtpLogin, _
                                        String.Format("Acuse de Recepción: {0}", MyCompanyInfo.NombreComercial), ContactsList, mEmailTemp.Subject, mEmailTemp.Body, _
                                        False, True, cfdFilePathList, oEstuderConfig.SmtpSSL)
                                    Else
                                        LORVAVEX.PROCNASA.BusinessLayer.CLS_Email.SendEmailMessage(oEstuderConfig.SmtpServer, oEstuderConfig.SmtpPort, _
                                        oEstuderConfig.SmtpLogin, oEstuderConfig.SmtpPass, oEstuderConfig.SmtpLogin, _
                                        String.Format("Acuse de Recepción: {0}", MyCompanyInfo.NombreComercial), ContactsList, mEmailTemp.Subject, mEmailTemp.Body, _
                                         False, True, Nothing, oEstuderConfig.SmtpSSL)
                                    End If
                                    oEstuderConfig = Nothing

                                    Try
                                        For Each sCFDFile As String In cfdFilePathList
                                            ' Temporary PDFs are deleted after sending; the first
                                            ' failed delete ends the loop and is ignored, leaving
                                            ' any remaining files in place.
                                            File.Delete(sCFDFile)
                                        Next
                                    Catch

                                    End Try

                                    'Para ACUSAR el XML
                                    For Each rrow As DataRow In rows
                                        ' Every row of the RFC group gets status 8 with success
                                        ' True, then the supplier id looked up by RFC; when no
                                        ' supplier matches, the null-conditional yields Nothing
                                        ' and If falls back to 0, which still counts as marked for
                                        ' the skip test.
                                        mCFDBuilder.SetVerificationStatus(rrow, 8, True, "Se ha enviado el acuse de recepción al proveedor.")
                                        rrow(ImportCFDXMLBAL.FieldsNames.IDPROVEEDOR) = If(supplier.GetEntityObjectByRfc(RfcEmisor)?.Id, 0)
                                    Next

                                    ' Counted once per RFC group, not once per row.
                                    Counter += 1

                                End If

                            Else 'No hay correo

                                'Para dejar en pendiente los XML
                                For Each rrow As DataRow In rows
                                    ' No address on the group's first row: status 8 is recorded as
                                    ' False with the reason 'No hay correo', and Counter is not
                                    ' incremented.
                                    mCFDBuilder.SetVerificationStatus(rrow, 8, False, "No hay correo")
                                Next

                            End If

                        Else

                            'Para dejar en pendiente los XML
                            For Each rrow As DataRow In rows
                                ' Reached when the template is Nothing or has an Id of 0; the rows
                                ' receive the same status and reason as the no-address case.
                                mCFDBuilder.SetVerificationStatus(rrow, 8, False, "No hay correo")
                            Next

                        End If
                    Else

                        ' Rows with an empty RFC are handled one at a time with their own address,
                        ' since no RFC group can be selected for them.
                        Dim EmailRec As String = row(ImportCFDXMLBAL.FieldsNames.CORREOELECTRONICO).ToString.Trim

                        ' Obtener un Base de Datos de Email a Partir del Proveedor Para Asociarlo al Envio
                        ' de Acuse del Cliente
                        If Not String.IsNullOrEmpty(EmailRec) Then
                            Dim aResults() As String = Split(EmailRec, ImportCFDXMLBAL.ItemSplit)
                            ContactsList = New List(Of String)
                            If Not aResults Is Nothing AndAlso aResults.Length > 0 Then
                                For Each sResult As String In aResults
                                    ContactsList.Add(sResult)
                                Next

                                'Obtener el contacto por Clave de Proveedor
                                Dim oEndUserSupplier As New EndUserSupplier
                                Dim oCont As New CLS_ContactUserInfo
                                ' Here only DBNull skips the lookup; an empty key string still
                                ' calls GetContactInfoByClaveSupplier, unlike the RFC branch.
                                If Not IsDBNull(row(ImportCFDXMLBAL.FieldsNames.CLAVE_PROVEEDOR)) Then
                                    oCont = oEndUserSupplier.GetContactInfoByClaveSupplier(row(ImportCFDXMLBAL.FieldsNames.CLAVE_PROVEEDOR).ToString.Trim)
                                Else
                                    oCont = Nothing
                                End If

                                ' MODREP gets a sentence stating that no supplier or address base
                                ' exists for the row's raw RFC value; the RFC, establishment,
                                ' authorization and reception markers are not replaced in this
                                ' branch.
                                mEmailTemp.Body = mEmailTemp.Body.Replace("<!--MODREP-->", String.Format("No Existe un Determinado Proveedor ó Base de Correo Electrónico para el RFC = '{0}'", row(ImportCFDXMLBAL.FieldsNames.RfcEmisor))).
                                                                                                Replace("<!--MCMPY-->", MyCompanyInfo.RazonSocial)
                                If Not IsNothing(oCont) Then
                                    mEmailTemp.Body = mEmailTemp.Body.Replace("<!--CPUSER-->", oCont.UserName)
                                    mEmailTemp.Body = mEmailTemp.Body.Replace("<!--CPPASS-->", oCont.Password)
                                Else
                                    mEmailTemp.Body = mEmailTemp.Body.Replace("<!--CPUSER-->", String.Empty)
                                    mEmailTemp.Body = mEmailTemp.Body.Replace("<!--CPPASS-->", String.Empty)
                                End If

                                mEmailTemp.Body = mEmailTemp.Body.Replace("<!--NCMSV-->", NombreComercialEmisor)
                                mEmailTemp.Body = mEmailTemp.Body.Replace("<!--RSSRV-->", RazonSocialEmisor)

                                mEmailTemp.Subject = mEmailTemp.Subject.Replace("<!--NCMSV-->", NombreComercialEmisor)
                                mEmailTemp.Subject = mEmailTemp.Subject.Replace("<!--RSSRV-->", RazonSocialEmisor)

                                'Medida Soportar XML recibido sin Proveedor
                                'Obtener datos del SMTP
                                Dim oEstuderConfig As CoreFoundation.Estuder.EntityObjects.CLS_EstuderConfigurationInfo
                                oEstuderConfig = MyEstuderConfig

                                ' Sent without attachments and without writing a status or
                                ' IDPROVEEDOR, so this row is not recorded as acknowledged.
                                LORVAVEX.PROCNASA.BusinessLayer.CLS_Email.SendEmailMessage(oEstuderConfig.SmtpServer,
                                                                        oEstuderConfig.SmtpPort, oEstuderConfig.SmtpLogin, oEstuderConfig.SmtpPass,
                                                                        oEstuderConfig.SmtpLogin,
                                                                        String.Format("Acuse de Recepción: {0}", MyCompanyInfo.NombreComercial),
                                                                        ContactsList,
                                                                        mEmailTemp.Subject,
                                                                        mEmailTemp.Body, False, True, Nothing, oEstuderConfig.SmtpSSL)
                                oEstuderConfig = Nothing

                                ' Each empty-RFC row that had an address adds one to the count.
                                Counter += 1

                            End If
                        End If
                    End If


                Next drCFDITable

            End If


            ' Counter holds only the number of SendEmailMessage calls that returned without an
            ' exception.
            Return Counter

        Catch ex As Exception

            Dim SError As String

            ' The wrapper keeps only ex.Message behind a Spanish prefix and writes it to the
            ' console before rethrowing, so callers receive a plain Exception rather than the
            ' original type.
            SError = String.Format("Error al Enviar Resultados a Proveedores : '{0}'", ex.Message)
            Console.WriteLine(SError)
            Throw New Exception(SError)

        End Try
    End Function

    ''' <summary>
    ''' Same acknowledgement flow and return count as SendResultsToSuppliers, with two differences:
    ''' repeated RFCs are skipped through a HashSet instead of through IDPROVEEDOR, and acknowledged
    ''' rows keep a DBNull IDPROVEEDOR because no supplier id is written back.
    ''' </summary>
    Public Function EnviaAcuseAProveedores(ByVal ImportCFDXMLTable As DataTable) As Integer

        Try
            Dim Counter As Integer = 0

            ' Crear el Certificado
            Dim obj As New CLS_CertificadoBAL
            Dim dtCertificados As DataTable
            dtCertificados = obj.GetCertificadosTable()

            '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////////

            ' Verificar si el DataTable Está Vacio
            If ImportCFDXMLTable IsNot Nothing Then

                ' Obtener del BakDefault mis DAtos de Empresa
                Dim MyCompanyInfo As CLS_CompaniaInfo
                ' Company legal name and trade name feed the body and the 'Acuse de Recepción'
                ' text for every email sent in this call.
                MyCompanyInfo = (New CLS_CompaniaBAL).GetCompaniaInfo

                ' Marcar como No Id Proveedor Verificados para Luego Saber Ante Cual No Hemos Podido Encontrar al Proveedor
                Dim MarkRow As DataRow
                For Each MarkRow In ImportCFDXMLTable.Rows
                    ' Cleared here as well; since this method writes no IDPROVEEDOR later, the
                    ' HashSet below is what prevents a second email to the same RFC.
                    MarkRow(ImportCFDXMLBAL.FieldsNames.IDPROVEEDOR) = DBNull.Value
                Next MarkRow

                'Lista de contactos
                Dim ContactsList As List(Of String)


                ' SMTP settings are read once and reused for each send.
                Dim MyEstuderConfig = New CoreFoundation.Estuder.BusinessLayer.CLS_ClientConfiguration().GetConfig

                '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
                ' Obtener un Proveedor Segun su RFC

                Dim supplier As New CLS_SupplierBAL
                ' Holds the trimmed RFCs already processed in this call; it starts empty on each
                ' call, so calling again sends again.
                Dim RfcProcesados As New HashSet(Of String)

                For Each drCFDITable As DataRow In ImportCFDXMLTable.Rows

                    ' Verificar si el proveedo Ya fué Identificado
                    Dim row As DataRow = drCFDITable
                    If Not IsDBNull(row(ImportCFDXMLBAL.FieldsNames.IDPROVEEDOR)) Then
                        Continue For
                    End If

                    Dim RfcEmisor As String = row(ImportCFDXMLBAL.FieldsNames.RfcEmisor).ToString.Trim
                    ' HashSet.Add returns False for an RFC already present, so only the first row
                    ' of each RFC goes on; empty RFCs are never added, so each such row is still
                    ' processed on its own. Example: rows with RFC A, A, '' and '' give three
                    ' passes, one for A and one per empty row.
                    If Not String.IsNullOrEmpty(RfcEmisor) AndAlso Not RfcProcesados.Add(RfcEmisor) Then
                        Continue For
                    End If
                    Dim ClaveEstablecimientoEmisor As String = row(ImportCFDXMLBAL.FieldsNames.CLAVE_ESTABLECIMIENTO_EMISOR).ToString.Trim
                    Dim RazonSocialEmisor As String = row(ImportCFDXMLBAL.FieldsNames.RAZONSOCIALEMISOR).ToString.Trim
                    Dim NombreComercialEmisor As String = row(ImportCFDXMLBAL.FieldsNames.NOMBRECOMERCIALEMISOR).ToString.Trim

                    ' Same lazy capture of the text before the first 'FE' as in
                    ' SendResultsToSuppliers, empty when no 'FE' is found.
                    Dim NoAutorizacion As String = Regex.Match(row(ImportCFDXMLBAL.FieldsNames.UUID).ToString.Trim, "^(.*?)FE").Groups(1).Value

                    'Plantilla de Plantillas
                    Dim mEmailTemp As CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_EmailTemplateInfo
                    ' A fresh template per pass is needed because its Body and Subject are
                    ' rewritten below.
                    mEmailTemp = (New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_EmailTemplate).GetEmailTemplate("SUBMSGEXITO")

                    If Not String.IsNullOrEmpty(RfcEmisor) Then

                        ' All current rows with this RFC form the group that is reported, given
                        ' PDFs and marked; the first of them supplies the address list.
                        Dim rows() As DataRow = ImportCFDXMLTable.Select(String.Format(ImportCFDXMLBAL.FieldsNames.RfcEmisor & "='{0}'", RfcEmisor), String.Empty, DataViewRowState.CurrentRows)

                        Dim EmailTo As String = rows(0)(ImportCFDXMLBAL.FieldsNames.CORREOELECTRONICO).ToString.Trim

                        ' Si Encontramos Plantilla Enviamos Notificación al Proveedor
                        If Not mEmailTemp Is Nothing AndAlso mEmailTemp.Id > 0 Then

                            If Not String.IsNullOrEmpty(EmailTo) Then
                                ' One recipient per piece of the address field split on ItemSplit.
                                Dim aResults() As String = Split(EmailTo, ImportCFDXMLBAL.ItemSplit)
                                ContactsList = New List(Of String)
                                If Not aResults Is Nothing AndAlso aResults.Length > 0 Then
                                    For Each sResult As String In aResults
                                        ContactsList.Add(sResult)
                                    Next

                                    'Obtener el contacto por Clave de Proveedor
                                    Dim oEndUserSupplier As New EndUserSupplier
                                    Dim oCont As New CLS_ContactUserInfo
                                    ' A blank or DBNull supplier key skips the contact lookup and
                                    ' leads to blank credential placeholders.
                                    If Not String.IsNullOrEmpty(If(IsDBNull(row(ImportCFDXMLBAL.FieldsNames.CLAVE_PROVEEDOR)), String.Empty, row(ImportCFDXMLBAL.FieldsNames.CLAVE_PROVEEDOR))) Then
                                        oCont = oEndUserSupplier.GetContactInfoByClaveSupplier(row(ImportCFDXMLBAL.FieldsNames.CLAVE_PROVEEDOR).ToString.Trim)
                                    Else
                                        oCont = Nothing
                                    End If

                                    ' Placeholders are filled in the same order as in
                                    ' SendResultsToSuppliers, with the result table covering the
                                    ' whole RFC group.
                                    mEmailTemp.Body = mEmailTemp.Body.Replace("<!--MODREP-->", mCFDBuilder.CreateHTMLResultBody(rows)).
                                                                                    Replace("<!--MCMPY-->", MyCompanyInfo.RazonSocial)

                                    mEmailTemp.Body = mEmailTemp.Body.Replace("<!--IFSRV-->", RfcEmisor)
                                    mEmailTemp.Body = mEmailTemp.Body.Replace("<!--CEXMP-->", ClaveEstablecimientoEmisor)
                                    mEmailTemp.Body = mEmailTemp.Body.Replace("<!--NCMSV-->", NombreComercialEmisor)
                                    mEmailTemp.Body = mEmailTemp.Body.Replace("<!--RSSRV-->", RazonSocialEmisor)

                                    mEmailTemp.Body = mEmailTemp.Body.Replace("<!--NOAUT-->", NoAutorizacion)

                                    ' A DBNull reception id becomes an empty string; any other
                                    ' value is handed to Replace as the row's object and converted
                                    ' to String there.
                                    mEmailTemp.Body = mEmailTemp.Body.Replace("<!--IDRCP-->", If(IsDBNull(row(ImportCFDXMLBAL.FieldsNames.IDRECEPCION)), "", row(ImportCFDXMLBAL.FieldsNames.IDRECEPCION)))

                                    mEmailTemp.Subject = mEmailTemp.Subject.Replace("<!--NCMSV-->", NombreComercialEmisor)
                                    mEmailTemp.Subject = mEmailTemp.Subject.Replace("<!--RSSRV-->", RazonSocialEmisor)

                                    If Not IsNothing(oCont) Then
                                        mEmailTemp.Body = mEmailTemp.Body.Replace("<!--CPUSER-->", oCont.UserName)
                                        mEmailTemp.Body = mEmailTemp.Body.Replace("<!--CPPASS-->", oCont.Password)
                                    Else
                                        mEmailTemp.Body = mEmailTemp.Body.Replace("<!--CPUSER-->", String.Empty)
                                        mEmailTemp.Body = mEmailTemp.Body.Replace("<!--CPPASS-->", String.Empty)
                                    End If

                                    'Se Crea el RPT

                                    Dim cfdFilePathList As New List(Of String)
                                    ' Each row of the table sharing this RFC gets its own PDF
                                    ' attempt when AttachResultFile is on.
                                    For Each rowTable As DataRow In ImportCFDXMLTable.Rows
                                        If RfcEmisor = rowTable(ImportCFDXMLBAL.FieldsNames.RfcEmisor).ToString.Trim Then

                                            ' Loaded lazily into the same global that
                                            ' SendResultsToSuppliers uses, so whichever method
                                            ' runs first loads it for both.
                                            If gInterfaseBetaConfig Is Nothing Then _
                                                   gInterfaseBetaConfig = (New CLS_InterfaseBetaConfigBAL).LoadConfiguration()

                                            If gInterfaseBetaConfig.AttachResultFile Then

                                                ' A failure for one row's PDF is swallowed; the
                                                ' email still goes with the files that were
                                                ' produced.
                                                Try
                                                    Dim XAuthFile As String = rowTable(ImportCFDXMLBAL.FieldsNames.UUID).ToString()
                                                    Dim oXmlTable As DataTable = mCFDBuilder.GetXmlData(XAuthFile)

                                                    Dim oReportBal As New CLS_ReportBAL
                                                    Dim oReportInfo As CoreFoundation.eBook.EntityObjects.CLS_ReportInfo
                                                    oReportInfo = oReportBal.GetReport("EFAUTORESCFD")

                                                    Dim ht As Hashtable = New Hashtable()
                                                    ht.Add("USEREMAIL", RfcEmisor)
                                                    ht.Add("IDIMPXML", rowTable(ImportCFDXMLBAL.FieldsNames.IDIMPXML).ToString)

                                                    ht.Add("UUID", oXmlTable.Rows(0).Item("UUID").ToString)
                                                    ht.Add("VERIFICACIONESPAC", oXmlTable.Rows(0).Item("VERIFICACIONESPAC"))
                                                    ht.Add("VERIFICACIONESCDF", oXmlTable.Rows(0).Item("VERIFICACIONESCDF"))

                                                    ' Temporary folder under the current directory,
                                                    ' created when missing.
                                                    Dim PathTemp As String = IO.Path.Combine(Environment.CurrentDirectory, "AutorizaCFDiTemp")

                                                    If Not Directory.Exists(PathTemp) Then
                                                        Directory.CreateDirectory(PathTemp)
                                                    End If

                                                    Dim oRptLocation As String = oReportBal.GetRPTFilePath(PathTemp, oReportInfo.Id)
                                                    ' PDF name keyed by the row's IDIMPXML, so id 7
                                                    ' gives AutCFDi_7.pdf.
                                                    Dim xfilename As String = String.Format("AutCFDi_{0}.pdf", rowTable(ImportCFDXMLBAL.FieldsNames.IDIMPXML).ToString)
                                                    Dim savePdfPath As String = IO.Path.Combine(PathTemp, xfilename)

                                                    Dim cryReportDoc As ReportDocument = LORVAVEX.MINETRA.WinForms.eBook.CLS_Report.LoadRPT(oRptLocation, ht, LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString)

                                                    Using cryReportDoc
                                                        cryReportDoc.ExportToDisk(CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat, savePdfPath)
                                                        'Se agrega el PDF a la carta de Envio de AUTORIZACION
                                                    End Using
                                                    ' Added only when ExportToDisk returned without an
                                                    ' exception.
                                                    cfdFilePathList.Add(savePdfPath)
                                                Catch
                                                End Try
                                            End If

                                        End If
                                    Next

                                    'Obtener datos del SMTP
                                    Dim oEstuderConfig As CoreFoundation.Estuder.EntityObjects.CLS_EstuderConfigurationInfo
                                    oEstuderConfig = MyEstuderConfig
                                    ' Attachments are passed only when at least one PDF exists;
                                    ' otherwise Nothing is passed.
                                    If cfdFilePathList.Count > 0 Then
                                        LORVAVEX.PROCNASA.BusinessLayer.CLS_Email.SendEmailMessage(oEstuderConfig.SmtpServer, oEstuderConfig.SmtpPort, _
                                        oEstuderConfig.SmtpLogin, oEstuderConfig.SmtpPass, oEstuderConfig.SmtpLogin, _
                                        String.Format("Acuse de Recepción: {0}", MyCompanyInfo.NombreComercial), ContactsList, mEmailTemp.Subject, mEmailTemp.Body, _
                                        False, True, cfdFilePathList, oEstuderConfig.SmtpSSL)
                                    Else
                                        LORVAVEX.PROCNASA.BusinessLayer.CLS_Email.SendEmailMessage(oEstuderConfig.SmtpServer, oEstuderConfig.SmtpPort, _
                                        oEstuderConfig.SmtpLogin, oEstuderConfig.SmtpPass, oEstuderConfig.SmtpLogin, _
                                        String.Format("Acuse de Recepción: {0}", MyCompanyInfo.NombreComercial), ContactsList, mEmailTemp.Subject, mEmailTemp.Body, _
                                         False, True, Nothing, oEstuderConfig.SmtpSSL)
                                    End If
                                    oEstuderConfig = Nothing

                                    Try
                                        For Each sCFDFile As String In cfdFilePathList
                                            ' Temporary PDFs are removed after sending; the first
                                            ' failed delete ends the cleanup silently.
                                            File.Delete(sCFDFile)
                                        Next
                                    Catch

                                    End Try

                                    'Para ACUSAR el XML
                                    For Each rrow As DataRow In rows
                                        ' Group rows get status 8 with success True; no supplier
                                        ' id is written here.
                                        mCFDBuilder.SetVerificationStatus(rrow, 8, True, "Se ha enviado el acuse de recepción al proveedor.")
                                    Next

                                    ' One count per RFC group emailed.
                                    Counter += 1

                                End If

                            Else 'No hay correo

                                'Para dejar en pendiente los XML
                                For Each rrow As DataRow In rows
                                    ' No address on the group's first row: status 8, False, reason
                                    ' 'No hay correo', and no count.
                                    mCFDBuilder.SetVerificationStatus(rrow, 8, False, "No hay correo")
                                Next

                            End If

                        Else

                            'Para dejar en pendiente los XML
                            For Each rrow As DataRow In rows
                                ' Template missing or with Id 0: rows get the same status and
                                ' reason as the no-address case.
                                mCFDBuilder.SetVerificationStatus(rrow, 8, False, "No hay correo")
                            Next

                        End If
                    Else

                        ' Empty-RFC rows are emailed individually using their own address field.
                        Dim EmailRec As String = row(ImportCFDXMLBAL.FieldsNames.CORREOELECTRONICO).ToString.Trim

                        ' Obtener un Base de Datos de Email a Partir del Proveedor Para Asociarlo al Envio
                        ' de Acuse del Cliente
                        If Not String.IsNullOrEmpty(EmailRec) Then
                            Dim aResults() As String = Split(EmailRec, ImportCFDXMLBAL.ItemSplit)
                            ContactsList = New List(Of String)
                            If Not aResults Is Nothing AndAlso aResults.Length > 0 Then
                                For Each sResult As String In aResults
                                    ContactsList.Add(sResult)
                                Next

                                'Obtener el contacto por Clave de Proveedor
                                Dim oEndUserSupplier As New EndUserSupplier
                                Dim oCont As New CLS_ContactUserInfo
                                ' Only DBNull skips the contact lookup in this branch.
                                If Not IsDBNull(row(ImportCFDXMLBAL.FieldsNames.CLAVE_PROVEEDOR)) Then
                                    oCont = oEndUserSupplier.GetContactInfoByClaveSupplier(row(ImportCFDXMLBAL.FieldsNames.CLAVE_PROVEEDOR).ToString.Trim)
                                Else
                                    oCont = Nothing
                                End If

                                ' MODREP states that no supplier or address base exists for the
                                ' row's raw RFC value; the RFC, establishment, authorization and
                                ' reception markers stay unreplaced.
                                mEmailTemp.Body = mEmailTemp.Body.Replace("<!--MODREP-->", String.Format("No Existe un Determinado Proveedor ó Base de Correo Electrónico para el RFC = '{0}'", row(ImportCFDXMLBAL.FieldsNames.RfcEmisor))).
                                                                                                Replace("<!--MCMPY-->", MyCompanyInfo.RazonSocial)
                                If Not IsNothing(oCont) Then
                                    mEmailTemp.Body = mEmailTemp.Body.Replace("<!--CPUSER-->", oCont.UserName)
                                    mEmailTemp.Body = mEmailTemp.Body.Replace("<!--CPPASS-->", oCont.Password)
                                Else
                                    mEmailTemp.Body = mEmailTemp.Body.Replace("<!--CPUSER-->", String.Empty)
                                    mEmailTemp.Body = mEmailTemp.Body.Replace("<!--CPPASS-->", String.Empty)
                                End If


                                mEmailTemp.Body = mEmailTemp.Body.Replace("<!--NCMSV-->", NombreComercialEmisor)
                                mEmailTemp.Body = mEmailTemp.Body.Replace("<!--RSSRV-->", RazonSocialEmisor)


                                mEmailTemp.Subject = mEmailTemp.Subject.Replace("<!--NCMSV-->", NombreComercialEmisor)
                                mEmailTemp.Subject = mEmailTemp.Subject.Replace("<!--RSSRV-->", RazonSocialEmisor)

                                'Medida Soportar XML recibido sin Proveedor
                                'Obtener datos del SMTP
                                Dim oEstuderConfig As CoreFoundation.Estuder.EntityObjects.CLS_EstuderConfigurationInfo
                                oEstuderConfig = MyEstuderConfig

                                ' Sent without attachments, and no status is recorded for this
                                ' row.
                                LORVAVEX.PROCNASA.BusinessLayer.CLS_Email.SendEmailMessage(oEstuderConfig.SmtpServer,
                                                                        oEstuderConfig.SmtpPort, oEstuderConfig.SmtpLogin, oEstuderConfig.SmtpPass,
                                                                        oEstuderConfig.SmtpLogin,
                                                                        String.Format("Acuse de Recepción: {0}", MyCompanyInfo.NombreComercial),
                                                                        ContactsList,
                                                                        mEmailTemp.Subject,
                                                                        mEmailTemp.Body, False, True, Nothing, oEstuderConfig.SmtpSSL)
                                oEstuderConfig = Nothing

                                ' One count per empty-RFC row emailed.
                                Counter += 1

                            End If
                        End If
                    End If


                Next drCFDITable

            End If


            Return Counter

        Catch ex As Exception

            Dim SError As String

            ' Same message format as SendResultsToSuppliers, so the error text alone does not tell
            ' which of the two methods failed.
            SError = String.Format("Error al Enviar Resultados a Proveedores : '{0}'", ex.Message)
            Console.WriteLine(SError)
            Throw New Exception(SError)

        End Try
    End Function
#End Region

#Region "Pronosticar"

    ''' <summary>
    ''' Marks the grid-selected CFD rows of the given table as verified, negates their ids, moves
    ''' their authorization files to the delete folder, repoints IMG_AUTHFILE to the processed path
    ''' and persists through mCFDBuilder.Update. Returns the selection count taken before any work;
    ''' with nothing selected it shows a message and returns 0, and with a Nothing or empty table it
    ''' falls through and returns the Integer default of 0.
    ''' </summary>
    Public Function DeleteInvalidSelection(ImportCFDXMLTable As DataTable, TempGridCheckMarksSelection As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection, XtraProgressControl1 As LORVAVEX.MINETRA.WinForms.XtraProgressControl) As Integer

        If Not ImportCFDXMLTable Is Nothing AndAlso ImportCFDXMLTable.Rows.Count > 0 Then
            Dim dataRows() As DataRow
            Dim drv As DataRowView
            Dim Counter As Integer
            ' Taken before the selection is cleared at the end, so the return value reflects what
            ' the user had checked.
            Counter = TempGridCheckMarksSelection.SelectedCount

            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("No hay CFD's seleccionados.", "No hay seleccion")

            Else
                If TempGridCheckMarksSelection IsNot Nothing Then
                    For Count As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                        ' GetSelectedRow gives the DataRowView at this selection index; its
                        ' IDIMPXML is used to find the matching rows in the table.
                        drv = TempGridCheckMarksSelection.GetSelectedRow(Count)
                        If Not IsDBNull(drv(ImportCFDXMLBAL.FieldsNames.IDIMPXML)) Then
                            ' The filter is the IDIMPXML field name followed by =value with no
                            ' quotes, so the id is compared as a number; every matching row is
                            ' updated.
                            dataRows = ImportCFDXMLTable.Select(String.Format(ImportCFDXMLBAL.FieldsNames.IDIMPXML & "={0}",
                                                                               drv(ImportCFDXMLBAL.FieldsNames.IDIMPXML)))
                            For Each drDelete As DataRow In dataRows
                                With drDelete
                                    .Item(ImportCFDXMLBAL.FieldsNames.VERIFIED) = True
                                    ' The id is negated, so 42 becomes -42 and the row no longer
                                    ' matches a filter on its original id.
                                    .Item(ImportCFDXMLBAL.FieldsNames.IDIMPXML) = Convert.ToInt32(.Item(ImportCFDXMLBAL.FieldsNames.IDIMPXML)) * -1
                                    .Item(ImportCFDXMLBAL.FieldsNames.BERROR) = False
                                    ' The file named in IMG_AUTHFILE is moved before the field is
                                    ' overwritten below, since the new value no longer points to
                                    ' it.
                                    mCFDBuilder.MoveToDeleteFolder(.Item(ImportCFDXMLBAL.FieldsNames.IMG_AUTHFILE).ToString.Trim)
                                    Dim oldAuthFile As String = IO.Path.Combine(mCFDBuilder.ProcessedDirectory,
                                                                                mCFDBuilder.CFDDirection.ToString, .Item(ImportCFDXMLBAL.FieldsNames.UUID).ToString)
                                    ' IMG_AUTHFILE is rebuilt by combining the processed
                                    ' directory, the name of CFDDirection and the row's UUID
                                    ' value.
                                    .Item(ImportCFDXMLBAL.FieldsNames.IMG_AUTHFILE) = IO.Path.Combine(mCFDBuilder.ProcessedDirectory,
                                        mCFDBuilder.CFDDirection.ToString, .Item(ImportCFDXMLBAL.FieldsNames.UUID).ToString)
                                End With
                            Next
                        End If
                    Next
                    ' Update runs once after all selected rows are edited, so every change is
                    ' persisted together; ClearSelection then empties the grid's check marks.
                    mCFDBuilder.Update()
                    TempGridCheckMarksSelection.ClearSelection()
                End If
            End If
            Return Counter
        End If
    End Function


    ''' <summary>
    ''' Same procedure as the other overload, but it reads and edits mCFDBuilder.ImportCFDXMLTable,
    ''' so the rows changed are those held by the builder whose Update is called at the end. Returns
    ''' the selection count, 0 when nothing is selected, and the Integer default 0 when the
    ''' builder's table is Nothing or empty.
    ''' </summary>
    Public Function DeleteInvalidSelection(TempGridCheckMarksSelection As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection, XtraProgressControl1 As LORVAVEX.MINETRA.WinForms.XtraProgressControl) As Integer
        If Not mCFDBuilder.ImportCFDXMLTable Is Nothing AndAlso mCFDBuilder.ImportCFDXMLTable.Rows.Count > 0 Then
            Dim dataRows() As DataRow
            Dim drv As DataRowView
            Dim Counter As Integer
            ' Selection count captured before the grid selection is cleared.
            Counter = TempGridCheckMarksSelection.SelectedCount

            If TempGridCheckMarksSelection.SelectedCount = 0 Then
                MessageBox.Show("No hay CFD's seleccionados.", "No hay seleccion")

            Else
                If TempGridCheckMarksSelection IsNot Nothing Then
                    For Count As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                        drv = TempGridCheckMarksSelection.GetSelectedRow(Count)
                        If Not IsDBNull(drv(ImportCFDXMLBAL.FieldsNames.IDIMPXML)) Then
                            ' Matching rows are looked up in the builder's own table by numeric
                            ' IDIMPXML.
                            dataRows = mCFDBuilder.ImportCFDXMLTable.Select(String.Format(ImportCFDXMLBAL.FieldsNames.IDIMPXML & "={0}",
                                                                               drv(ImportCFDXMLBAL.FieldsNames.IDIMPXML)))
                            For Each drDelete As DataRow In dataRows
                                With drDelete
                                    .Item(ImportCFDXMLBAL.FieldsNames.VERIFIED) = True
                                    ' Negating the id, for example 15 to -15, keeps the row out of
                                    ' any later filter on the original id.
                                    .Item(ImportCFDXMLBAL.FieldsNames.IDIMPXML) = Convert.ToInt32(.Item(ImportCFDXMLBAL.FieldsNames.IDIMPXML)) * -1
                                    .Item(ImportCFDXMLBAL.FieldsNames.BERROR) = False
                                    ' The current authorization file is moved before IMG_AUTHFILE
                                    ' is replaced below.
                                    mCFDBuilder.MoveToDeleteFolder(.Item(ImportCFDXMLBAL.FieldsNames.IMG_AUTHFILE).ToString.Trim)
                                    Dim oldAuthFile As String = IO.Path.Combine(mCFDBuilder.ProcessedDirectory,
                                                                                mCFDBuilder.CFDDirection.ToString, .Item(ImportCFDXMLBAL.FieldsNames.UUID).ToString)
                                    ' New path built from the processed directory, the
                                    ' CFDDirection name and the row's UUID.
                                    .Item(ImportCFDXMLBAL.FieldsNames.IMG_AUTHFILE) = IO.Path.Combine(mCFDBuilder.ProcessedDirectory,
                                        mCFDBuilder.CFDDirection.ToString, .Item(ImportCFDXMLBAL.FieldsNames.UUID).ToString)
                                End With
                            Next
                        End If
                    Next
                    ' A single Update after all edits persists the builder's table; the grid's
                    ' check marks are then cleared.
                    mCFDBuilder.Update()
                    TempGridCheckMarksSelection.ClearSelection()
                End If
            End If
            ' Returns the count taken before processing, which is 0 when nothing was selected.
            Return Counter
        End If
    End Function

#End Region

End Class
