' Runs the user-facing actions on withholding documents: PDF and XML export, XML preview, report
' display, commit and cancellation, with message boxes and dialogs guiding the user. The export
' methods accept a comma-separated id list, parse it into integers and loop over them with one
' shared target folder. ViewXML and CancelarRetencion reject lists and act on a single id. Records
' come from CLS_RetencionesBAL, and the report definition is looked up in CLS_ReportBAL under the
' fixed name "RPT_Retencion". Commit relies on the shared gGeneralConfig and loads it first if it
' is still Nothing.
Imports PL = LORVAVEX.MINETRA.WinForms

Public Class CLS_InvoicesRetencion

#Region " REPORTING "

    ''' <summary>
    ''' The user confirms first and then picks a folder; cancelling the folder dialog exits with
    ''' nothing written. An idRet of "12,15" becomes the array {12, 15}, and each id produces one
    ''' PDF in the chosen folder. Integer.Parse allows spaces around each number, but an empty
    ''' piece, as in "12,,15", throws, and no handler here catches it.
    ''' </summary>
    Public Sub Export2PDF(idRet As String)

        If MessageBox.Show("Se generaron los siguientes documento(s)" & vbCr & vbCr &
                            "Desea exportar a PDF?", String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
            Dim fbd As New FolderBrowserDialog
            If fbd.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub

            Dim sPath As String = fbd.SelectedPath

            Dim _rets() As Integer

            ' Without a comma the string becomes a one-element array, so the loop below runs the
            ' same way for single and multiple ids.
            If idRet.Contains(",") Then
                Dim vals() As String = idRet.Split(",")

                ReDim _rets(vals.Length - 1)

                For i As Integer = 0 To vals.Length - 1
                    _rets(i) = Integer.Parse(vals(i))
                Next

            Else
                ReDim _rets(0)

                _rets(0) = Integer.Parse(idRet)
            End If

            Dim _rBAl As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL

            For i As Integer = 0 To _rets.Length - 1


                Dim _params As New ArrayList
                _params.Add(_rets(i))


                ' If the report definition is missing or has an Id of 0 or less, that id is
                ' skipped without any notice, and the closing message is still shown.
                Dim _model As CoreFoundation.eBook.EntityObjects.CLS_ReportInfo = _rBAl.GetReport("RPT_Retencion")


                If Not _model Is Nothing Then
                    If _model.Id > 0 Then
                        Dim sReport As New PL.eBook.CLS_Report
                        ' The PDF export finds the report by its Name, while ViewReport runs it by
                        ' Id; the parameter list holds only the current id.
                        sReport.ExportReportToPDF(_model.Name, _params, sPath)
                    End If
                End If
            Next



            MessageBox.Show("Documento(s) exportado(s) en: " & sPath, "Proceso terminado", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If

    End Sub

    ''' <summary>
    ''' Follows the same confirm, folder and parse steps as Export2PDF, but each id is passed with
    ''' the folder to CLS_RetencionesBAL.ExportToXML instead of a report.
    ''' </summary>
    Public Sub Export2XML(idRet As String)
        If MessageBox.Show("Se generaron los siguientes documento(s)" & vbCr & vbCr &
                            "Desea exportar a XML?", String.Empty, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
            Dim fbd As New FolderBrowserDialog
            If fbd.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub

            Dim sPath As String = fbd.SelectedPath

            Dim _rets() As Integer

            If idRet.Contains(",") Then
                Dim vals() As String = idRet.Split(",")

                ReDim _rets(vals.Length - 1)

                For i As Integer = 0 To vals.Length - 1
                    _rets(i) = Integer.Parse(vals(i))
                Next

            Else
                ReDim _rets(0)

                _rets(0) = Integer.Parse(idRet)
            End If

            Dim _rBAl As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL

            Dim _rets_xml As New BusinessLayer.CLS_RetencionesBAL
            For i As Integer = 0 To _rets.Length - 1

                _rets_xml.ExportToXML(_rets(i), sPath)
            Next



            MessageBox.Show("Documento(s) exportado(s) en: " & sPath, "Proceso terminado", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If
    End Sub

    ''' <summary>
    ''' Works on exactly one id. The preview opens only when the id is above 0, a comprobante is
    ''' found and its CFDXML is non-empty; in any other case the method returns without telling the
    ''' user.
    ''' </summary>
    Public Sub ViewXML(idRet As String)
        Dim test As Object

        If idRet.Contains(",") Then
            MessageBox.Show(String.Format("No puede generar el documento {0}, solo puede seleccionarlo uno a la vez", MINETRA_Style_Base.NOMBRE_RETENCION), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            test = Integer.Parse(idRet)
            If test > 0 Then

                Dim _t As CLS_ComprobanteInfo = New BusinessLayer.CLS_RetencionesBAL().GetComprobanteXML(test)
                If Not _t Is Nothing Then
                    If Not String.IsNullOrEmpty(_t.CFDXML) Then

                        'BLOCK THE USER TO SELECT ROWS IN ORDER TO AVOID PREVIEW NEXT DOCUMENT.
                        Using _frm As New xFEC750010(_t)
                            _frm.ShowDialog()
                        End Using
                    End If
                End If
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The string id is checked for a comma and parsed before the record is loaded and handed to
    ''' the business layer for cancellation. Any exception, including a parse failure on text such
    ''' as "abc", is shown as a plain message box. An id of 0 or less does nothing.
    ''' </summary>
    Public Sub CancelarRetencion(idRet As String)
        Try
            Dim _cfd As CFDLib.Entities.Retenciones.RetencionesEntity

            If idRet.Contains(",") Then
                MessageBox.Show(String.Format("Solo puede generar {0} a la vez", MINETRA_Style_Base.NOMBRE_RETENCION), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                If Integer.Parse(idRet) > 0 Then

                    Dim _dB As New BusinessLayer.CLS_RetencionesBAL
                    _cfd = _dB.GetRetencion(idRet)

                    _dB.CancelarRetencion(_cfd)


                    MessageBox.Show("Proceso de cancelación terminado.", "Proceso terminado", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the single id as the only report parameter. If the catalogue has no usable
    ''' "RPT_Retencion" entry, an error box names the document type instead.
    ''' </summary>
    Public Sub ViewReport(idRet As Integer)

        Dim _params As New ArrayList
        _params.Add(idRet)

        Dim _rBAl As New CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
        Dim _model As CoreFoundation.eBook.EntityObjects.CLS_ReportInfo = _rBAl.GetReport("RPT_Retencion")


        If Not _model Is Nothing AndAlso _model.Id > 0 Then
            Dim sReport As New PL.eBook.CLS_Report
            sReport.PerformReport(_model.Id, _params, 0)
        Else
            MessageBox.Show(String.Format("El reporte de comprobante, no esta disponibe. Verifique que la opción en el catalogo ({0}) se instalo y esta disponible.", MINETRA_Style_Base.NOMBRE_RETENCION), "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    Public Sub Commit(id As Integer)

        Dim _dB As New BusinessLayer.CLS_RetencionesBAL With {.ConnectionString = PROCNASA.GLOBAL.CONFIG.SystemConnectionString}

        Try
            ' gGeneralConfig is shared state loaded on first use, so later calls reuse the same
            ' configuration without reading it again.
            If gGeneralConfig Is Nothing Then
                Dim gGenBAL As New BusinessLayer.CLS_GeneralConfigBAL
                gGeneralConfig = gGenBAL.LoadGeneralConfiguracion
            End If

            Dim _ret As CFDLib.Entities.Retenciones.RetencionesEntity = Nothing

            ' The configured version selects the loader: ver20 uses GetRetencion20 and ver33 uses
            ' GetRetencion. Any other version leaves _ret as Nothing.
            If gGeneralConfig.CFDVersion = CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.ver20 Then
                _ret = _dB.GetRetencion20(id)
            End If

            If gGeneralConfig.CFDVersion = CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.ver33 Then
                _ret = _dB.GetRetencion(id)
            End If

            ' The success message appears only when a response object is returned; exceptions
            ' raised here go to the error box below.
            Dim _cfd2 As Entities.V2.Compounds.Response = _dB.CreateCfdWithLorvavexLibrary2(_ret, True)

            If Not _cfd2 Is Nothing Then
                MessageBox.Show("La retención se creo satisfactoriamente")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al comprobar Retención.", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "Cancelar Factura"

    ''' <summary>
    ''' An id of 0 means nothing was selected. Otherwise the record is loaded so the confirmation
    ''' can show its Serie, FolioInt and internal id. After the user answers Yes, the message
    ''' depends on the flags: IsCancelledSAT reports a full cancellation, IsCancelled alone reports
    ''' a cancellation in the system, and a record with neither flag set gets no message.
    ''' </summary>
    Public Sub Cancel(idRet As Integer)

        If idRet = 0 Then
            MessageBox.Show("Debe seleccionar al menos 1 " & MINETRA_Style_Base.NOMBRE_RETENCION & " a cancelar", "Información")
        Else
            Dim _cfd As CFDLib.Entities.Retenciones.RetencionesEntity = New BusinessLayer.CLS_RetencionesBAL().GetRetencion(idRet)

            If MessageBox.Show(String.Format(String.Concat("Cancelar Retenencion ", _cfd.Retenciones.Serie, " ", _cfd.Retenciones.FolioInt, " con id interno = {0}"), idRet), "Concancelar Retencion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then

                If _cfd.Retenciones.IsCancelled Then
                    If _cfd.Retenciones.IsCancelledSAT Then
                        MessageBox.Show(String.Concat("El documento ", _cfd.Retenciones.Serie, " ", _cfd.Retenciones.FolioInt, " fue cancelado correctamente"), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show(String.Concat("El documento ", _cfd.Retenciones.Serie, " ", _cfd.Retenciones.FolioInt, " fue cancelada en el sistema"), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                End If
            End If
        End If
    End Sub

#End Region

#Region "EMAIL"

    Public Sub sendByMail(ParamArray ids() As String)

    End Sub

#End Region

End Class
