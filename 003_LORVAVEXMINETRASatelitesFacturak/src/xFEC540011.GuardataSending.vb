' Part of the xFEC540011 ribbon form that moves stored CFDI comprobantes into a Guardata database
' and keeps their cancellation state there in line with what the SAT reports. Two ribbon handlers
' send the rows checked in the grid. One imports each XML through a backup file on disk; the other
' hands the XML to SendXMLtoGuardata. Both count the results and mark the sent rows in the grid.
' ActualizaEnGuardata updates or creates one Guardata record from a comprobante, and
' EsVigenteAnteSAT asks the SAT query service whether a comprobante is still valid. Both Guardata
' paths resolve the connection string the same way: the CHKNET project first, then the project id
' in the general configuration.
Imports LORVAVEX.PROCNASA.Data
Imports LORVAVEX.PROCNASA.Controls
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.Satelites.Facturak.CFDILib
Imports LORVAVEX.MINETRA.Satelites.Facturak.Entity
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports DevExpress.Utils


Partial Public Class xFEC540011
  Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region "Private Members"
  ''' <summary>
  ''' Check-mark selection over the grid; the send handlers read SelectedCount and
  ''' GetSelectedRow(i), which they cast to DataRowView.
  ''' </summary>
  Private objGrid As GridCheckMarksSelection
  ''' <summary>
  ''' Comma-separated SQL select list built by CreateColumnsFromOperation, e.g. "[Total] as
  ''' [Importe],[IVA]"; it is only appended to, so each extra call adds the same entries again.
  ''' </summary>
  Private _ExistingFields As String
  ''' <summary>
  ''' Same entries as _ExistingFields but holding only the output names, e.g. "[Importe],[IVA]".
  ''' </summary>
  Private _ExistingFieldsConnectors As String
  ''' <summary>
  ''' Set by ActualizaEnGuardata: True when the comprobante was marked cancelled or sent down the
  ''' cancellation path in Guardata.
  ''' </summary>
  Private _cancelados_sistema As Boolean
  ''' <summary>
  ''' Reset to False at the start of ActualizaEnGuardata and set to True only when its Guardata
  ''' block finishes without an exception.
  ''' </summary>
  Private _cancelados_sat As Boolean
  ''' <summary>
  ''' Both send handlers do nothing unless this is greater than zero.
  ''' </summary>
  Private mCurrentPrimaryKeyValue As Integer
  ''' <summary>
  ''' When True, both send handlers exit before doing any work.
  ''' </summary>
  Private _DontOpenFollowersGrid As Boolean
#End Region

  ''' <summary>
  ''' Reads FieldsOperation as "|"-separated entries of the form "alias&amp;operation" or just
  ''' "alias". Example: "Total&amp;Importe|IVA" gives grid columns Importe and IVA, _ExistingFields
  ''' "[Total] as [Importe],[IVA]" and connectors "[Importe],[IVA]". Any exception is swallowed, so
  ''' columns added before the failure stay.
  ''' </summary>
  Private Sub CreateColumnsFromOperation()
    Try
      Me.FieldOperation = gGeneralConfig.FieldsOperation
      ' An empty setting adds no columns and leaves both field lists unchanged.
      If Me.FieldOperation = String.Empty Then Exit Sub
      Dim list As String() = FieldOperation.Split("|")
      Dim columnas As String()
      For i As Integer = 0 To list.Count - 1
        Dim grid_col As New GridColumn
        columnas = list(i).Split("&")
        If columnas IsNot Nothing Then
          If columnas.Length > 0 Then
            Dim ColumnNameAlias As String = String.Empty
            Dim ColumnaOperacion As String = String.Empty
            ColumnNameAlias = columnas(0).Trim
            If columnas.Length > 1 Then
              ColumnaOperacion = columnas(1).Trim
            Else
              ' With no "&" the entry names itself, so the field and the column share the alias.
              ColumnaOperacion = ColumnNameAlias
            End If

            ' An entry with a blank alias (for example "&X" or an empty piece between two bars) is
            ' skipped entirely.
            If Not String.IsNullOrEmpty(ColumnNameAlias) Then
              If columnas.Length > 1 Then
                ' The leading comma is left out only while the list is still empty, which keeps
                ' the list free of a leading separator.
                Me._ExistingFields += String.Format("{0}[{1}] as [{2}]", IIf(Me._ExistingFields = String.Empty, String.Empty, ","), ColumnNameAlias, ColumnaOperacion)
                Me._ExistingFieldsConnectors += String.Format("{0}[{1}]", IIf(Me._ExistingFieldsConnectors = String.Empty, String.Empty, ","), ColumnaOperacion)
              Else
                Me._ExistingFields += String.Format("{0}[{1}]", IIf(Me._ExistingFields = String.Empty, String.Empty, ","), ColumnNameAlias)
                Me._ExistingFieldsConnectors += String.Format("{0}[{1}]", IIf(Me._ExistingFieldsConnectors = String.Empty, String.Empty, ","), ColumnNameAlias)
              End If

              ' The column binds to the output name (the part after "as"), so it matches the alias
              ' that the select list produces.
              grid_col.FieldName = ColumnaOperacion
              grid_col.Caption = ColumnaOperacion
              ' Every generated column shows a footer sum formatted with two decimals.
              grid_col.SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
              grid_col.SummaryItem.DisplayFormat = "{0:n2}"

              grid_col.DisplayFormat.FormatString = "{0:n2}"
              grid_col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom

              Me.grdDataView.Columns.Add(grid_col)
            End If
          End If
        End If
      Next
    Catch
    End Try
  End Sub

  ''' <summary>
  ''' Hides the version editor and its lookup when no book named "Editor CPC40011" exists.
  ''' </summary>
  Private Sub MostrarEditor()
    Try
      Dim book As New CoreFoundation.eBOOK.BusinessLayer.CLS_Book
      If book.GetBook("Editor CPC40011") Is Nothing Then
        txtVersion.Visible = False
        riVersionLookup.Visible = False
      End If
    Catch ex As Exception
      MessageBox.Show($"Error al crear columnas en el grid {ex.Message}")
    End Try
  End Sub

  ''' <summary>
  ''' Requires a loaded general configuration with a positive Guardata project id and automatic
  ''' sending turned on; otherwise it returns at once. The value returned is 0 on every path, so the
  ''' outcome is visible only through _cancelados_sistema and _cancelados_sat.
  ''' </summary>
  Public Function ActualizaEnGuardata(ComprobanteInfo As CLS_ComprobanteInfo) As Integer
    Me._cancelados_sistema = False
    Me._cancelados_sat = False
    Dim _procesados As Integer = 0

    Dim GeneralConfig = New BusinessLayer.CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
    If GeneralConfig Is Nothing Then
      Exit Function
    End If

    If GeneralConfig.IdGuardataProject <= 0 OrElse GeneralConfig.IsAutomaticSending2Guardata = False Then
      Exit Function
    End If
    Dim xProject As New CLS_ProjectInfo
    Dim ConnectionString As String = Nothing
    ' Prefers the CHKNET project's connection; only when that is blank does it fall back to the
    ' configured project, looked up locally first and then through the license service.
    ConnectionString = FindProjectSinfGuardata("CHKNET")
    If String.IsNullOrWhiteSpace(ConnectionString) Then
      Dim _LicenseServiceProxy = New CLS_LicenseServiceProxy
      _LicenseServiceProxy.LicenseServiceActive()
      ' This lookup uses the form-level gGeneralConfig, while the checks above use the freshly
      ' loaded GeneralConfig.
      xProject = New CLS_Project().GetProjectFromSys(gGeneralConfig.IdGuardataProject)
      If xProject Is Nothing Then
        xProject = _LicenseServiceProxy.GetProject(gGeneralConfig.IdGuardataProject)
      End If
      If xProject Is Nothing Then
        Exit Function
      End If
      ConnectionString = SqlHelper.BuildSQLConnectionString(xProject.EbookServer, xProject.EbookUser, xProject.EbookPassword, xProject.EbookDatabase)
    End If
    'ActualiaEstatusEnSistema

    Dim _BusinessLayer As New Business.CLS_IoXMLBAL.CLS_Interface2GuardataCore
    Dim _layer2Guardata = New CLS_Interface2Guardata()
    Dim lFound As Integer = 0

#Region " ** Encontramos el id y actualizamos "
    Try
      Dim _gMaestraBAL As New CLS_gMaestraBAL
      Dim _gMaestraInfo As New CLS_gMaestraInfo
      ' The Guardata master record is located by the comprobante's UUID in the resolved database.
      _gMaestraInfo = _gMaestraBAL.GetEntityObjectsByUUID(ComprobanteInfo.UUID, ConnectionString)

      ' An existing record only has its Cancelado flag overwritten from isCancelledSAT, saved, and
      ' logged with its serie and folio.
      If _gMaestraInfo IsNot Nothing AndAlso _gMaestraInfo.Id > 0 Then
        If ComprobanteInfo.isCancelledSAT = True Then

          'Debemos marcar como cancelado
          _gMaestraInfo.Cancelado = True
          _gMaestraInfo.informacion = "Estatus actualizado desde Guardata"
          Call _gMaestraBAL.Save(_gMaestraInfo, Nothing, Nothing, ConnectionString)
          Call CLS_BitacoraBAL.PushBitacora("Actualizar estado", $"Estado actualizado {_gMaestraInfo.Serie} {_gMaestraInfo.Folio}", String.Empty, 0, "Cancelado", _gMaestraInfo.Origen, String.Empty)

          Me._cancelados_sistema = True
          'Marcado como cancelado
        Else
          _gMaestraInfo.Cancelado = False
          _gMaestraInfo.informacion = "Estatus actualizado desde Guardata"
          Call _gMaestraBAL.Save(_gMaestraInfo, Nothing, Nothing, ConnectionString)
          Call CLS_BitacoraBAL.PushBitacora("Actualizar estado", $"Estado actualizado {_gMaestraInfo.Serie} {_gMaestraInfo.Folio}", String.Empty, 0, "VIGENTE", _gMaestraInfo.Origen, String.Empty)

          Me._cancelados_sistema = False
        End If
      Else
        ' With no matching record, the UUID is handed to the cancellation or the importation
        ' routine, chosen by the SAT flag, and progress is written to txtGridInfo.
        If ComprobanteInfo.isCancelledSAT = True Then
          _layer2Guardata.StartCancelacion(ComprobanteInfo.UUID, ConnectionString, txtGridInfo, "Consultando información...", lFound)
          Me._cancelados_sistema = True
        Else
          _layer2Guardata.StartImportation(ComprobanteInfo.UUID, ConnectionString, txtGridInfo, "Consultando información...", lFound)
          Me._cancelados_sistema = False
        End If
      End If
      ' Reached only when nothing above threw; an exception leaves this flag False and shows the
      ' message instead.
      Me._cancelados_sat = True
    Catch ex As Exception
      MessageBox.Show(ex.Message, "Guardata", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Try


#End Region

    Return _procesados
  End Function

  ''' <summary>
  ''' Returns False when the service returns no acuse or when any exception occurs, including a
  ''' Nothing property on the comprobante.
  ''' </summary>
  Public Function EsVigenteAnteSAT(ComprobanteInfo As CLS_ComprobanteInfo) As Boolean
    Dim result As Boolean = False
    Try
      Using _service = New ConsultaCFDI.ConsultaCFDIServiceClient
        Dim expresionImpresa As String = "?re={0}&rr={1}&tt={2}&id={3}" 'Esta es la cadena que tenemos en el portal de la SAT
        Dim _PortalCFDIString As String 'Esta cadena varía peiodicamente de acuerdo con el SAT
        ' Query parameters are the issuer RFC with "&" escaped as "&amp;", the receiver RFC, the
        ' total padded to 10 integer and 6 decimal digits, and the trimmed UUID. For example, a
        ' total of 1234.5 becomes "0000001234.500000".
        _PortalCFDIString = String.Format(expresionImpresa, ComprobanteInfo.EmisorRFC.Replace("&", "&amp;"), ComprobanteInfo.ReceptorRfc, Convert.ToDecimal(ComprobanteInfo.Total).ToString("0000000000.000000"), ComprobanteInfo.UUID.ToString().Trim)

        Dim _acuse As ConsultaCFDI.Acuse = _service.Consulta(_PortalCFDIString)

        If _acuse IsNot Nothing Then
          ' The check ignores case. "No Encontrado" and "Cancelado" give False; any other state
          ' returned counts as True.
          If _acuse.Estado.Trim.ToUpper = "No Encontrado".ToUpper Then
            result = False
          ElseIf _acuse.Estado.Trim.ToUpper = "Cancelado".ToUpper Then
            result = False
          Else
            result = True
          End If
        End If

      End Using
    Catch
    End Try

    Return result
  End Function

  ''' <summary>
  ''' Binds the cancellation-reason lookup to the help table; the lookup stores Clave and shows
  ''' Descripción.
  ''' </summary>
  Private Sub InitCancelReasonsCombos()
    Try
      Me.riCPMotivoCancelacionLookUp.ValueMember = "Clave"
      Me.riCPMotivoCancelacionLookUp.DisplayMember = "Descripción"
      Dim cfdi_mot_cancel As New CLS_CFDIMotivoCancelacionBAL
      Me.riCPMotivoCancelacionLookUp.DataSource = cfdi_mot_cancel.GetSimpleHelpTable
    Catch ex As Exception
      ' The wrapping exception carries only the original message text.
      Throw New Exception($"Error al inicializar el combo de los motivos de cancelación {ex.Message}")
    End Try
  End Sub

  ''' <summary>
  ''' Imports each checked comprobante into Guardata by writing its XML to a backup file and running
  ''' the importation on that file. Rows with a blank UUID are not sent and are reported as
  ''' "Cancelados" in the summary.
  ''' </summary>
  Private Sub btnSendEmittedToGuardata_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
    Try
      If Me._DontOpenFollowersGrid = True Then Exit Sub
      ' Needs a selection helper, at least one checked row and a current key greater than zero.
      If Not (Me.objGrid IsNot Nothing AndAlso Me.objGrid.SelectedCount > 0 AndAlso mCurrentPrimaryKeyValue > 0) Then Exit Sub

      Dim xProject As New CLS_ProjectInfo
      Dim ConnectionString As String = Nothing
      ConnectionString = FindProjectSinfGuardata("CHKNET")
      If String.IsNullOrWhiteSpace(ConnectionString) Then
        Dim _LicenseServiceProxy = New CLS_LicenseServiceProxy
        _LicenseServiceProxy.LicenseServiceActive()
        xProject = New CLS_Project().GetProjectFromSys(gGeneralConfig.IdGuardataProject)
        If xProject Is Nothing Then
          xProject = _LicenseServiceProxy.GetProject(gGeneralConfig.IdGuardataProject)
        End If
        ConnectionString = SqlHelper.BuildSQLConnectionString(xProject.EbookServer, xProject.EbookUser, xProject.EbookPassword, xProject.EbookDatabase)
      End If
      Dim _layer2Guardata As New CLS_Interface2Guardata
      ' Checked after resolution, so a blank result from both sources stops the whole batch before
      ' the confirmation prompt.
      If String.IsNullOrWhiteSpace(ConnectionString) Then
        Throw New Exception("Debe indicar un proyecto de GUARDATA valido en las configuraciones generales")
      End If

      If MessageBox.Show($"Se enviaran a guardata {Me.objGrid.SelectedCount} comprobante(s), ¿es correcto?", "Enviar a Guardata", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
        Me.ShowWaitForm()
        Dim lFound As Integer = 0
        Dim ComprobantesCancelados As Object = 0
        Dim progress As String = String.Empty

        For i As Integer = 0 To Me.objGrid.SelectedCount - 1
          If Not String.IsNullOrEmpty(TryCast(Me.objGrid.GetSelectedRow(i), System.Data.DataRowView)(Me.colCFUUID.FieldName).ToString.Trim) Then
            ' Errors are caught per row, so one failing comprobante shows a message and the loop
            ' moves on to the next.
            Try
              SetWaitFormCaption("Aguarde por favor...")
              SetWaitFormDescription($"Enviando a Guardata Archivo {i + 1} de {Me.objGrid.SelectedCount}")

              Dim _UUID As String = TryCast(Me.objGrid.GetSelectedRow(i), System.Data.DataRowView)(Me.colCFUUID.FieldName).ToString
              Dim _BusinessLayer As New CLS_ComprobanteBAL
              Dim _ComprobanteInfo As New CLS_ComprobanteInfo
              _ComprobanteInfo = _BusinessLayer.GetComprobante(_UUID)
              If _ComprobanteInfo IsNot Nothing Then

                ' Backups go to a "backup" folder under the process's current directory, which may
                ' differ from the executable's folder.
                Dim backupPath = System.Environment.CurrentDirectory
                backupPath = System.IO.Path.Combine(backupPath, "backup")

                If Not System.IO.Directory.Exists(backupPath) Then
                  System.IO.Directory.CreateDirectory(backupPath)
                End If
                Dim XmlDoc As New Xml.XmlDocument
                XmlDoc.LoadXml(_ComprobanteInfo.CFDXML.Trim)
                Dim PathArchivo As String = System.IO.Path.Combine(backupPath, _ComprobanteInfo.UUID & ".xml")
                ' An existing file with the same UUID name is kept, and the importation below
                ' reads that earlier file rather than the freshly loaded XML.
                If Not System.IO.File.Exists(PathArchivo) Then
                  XmlDoc.Save(PathArchivo)
                End If

                Dim _Importation = New Business.Guardata.CLS_ImportationBAL(ConnectionString)
                ' A non-blank return value is the importation error; throwing it sends the row to
                ' the per-row Catch, so it is neither counted nor marked.
                Dim msg_error = _Importation.Start(PathArchivo)

                If Not String.IsNullOrWhiteSpace(msg_error) Then
                  Throw New Exception(msg_error)
                End If

                lFound += 1
                Call _layer2Guardata.UpdateComprobanteTable(_ComprobanteInfo, "Enviado a Guardata")
                ' Sets the sent column to 1 in the grid row, and DoEvents lets the grid and wait
                ' form repaint during a long batch.
                TryCast(Me.objGrid.GetSelectedRow(i), System.Data.DataRowView)(Me.colMailSent.FieldName) = 1
                Application.DoEvents()

                ' Rows whose SAT column is true are also flagged as cancelled in Guardata through
                ' the business layer.
                If CBool(TryCast(Me.objGrid.GetSelectedRow(i), System.Data.DataRowView)(colMailSentSAT.FieldName)) = True Then
                  _ComprobanteInfo.IsCancelledInGuardata = True
                  _BusinessLayer.SetEstatusDeComprobanteRespectoAGuardata(_ComprobanteInfo)
                End If


              End If

            Catch ex As Exception
              MessageBox.Show(ex.Message, "Error al localizar el comprobante en guardata en el commentario", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
          Else
            ComprobantesCancelados += 1
          End If
        Next

        Dim msg_completo2 As String = String.Empty
        If ComprobantesCancelados > 0 Then progress = String.Format(" Cancelados: {0}", ComprobantesCancelados)

        MessageBox.Show(String.Format("Fueron enviados {0} comprobantes...{1}{2}Msg:{3}", lFound, progress, vbNewLine, msg_completo2), "Guardata", MessageBoxButtons.OK, MessageBoxIcon.Information)
      End If
    Catch ex As Exception
      MessageBox.Show(ex.Message, "Guardata", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Exit Sub
    Finally
      ' Runs on every exit, including the early guard exits, resetting the form's mode and closing
      ' the wait form if it is open.
      Me.btnModeNone.PerformClick()
      If Me.IsSplashFormVisible Then Me.CloseWaitForm()
    End Try
  End Sub

  ''' <summary>
  ''' Same flow as btnSendEmittedToGuardata, but each XML goes through SendXMLtoGuardata using the
  ''' form's general configuration, with no backup file and no connection-string resolution.
  ''' </summary>
  Private Sub btnSendEmittedToGuardataServices_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
    Try
      If Me._DontOpenFollowersGrid = True Then Exit Sub
      If Me.objGrid IsNot Nothing AndAlso
         Me.objGrid.SelectedCount > 0 AndAlso
         mCurrentPrimaryKeyValue > 0 _
        Then
        Dim _SendXMLtoGuardata As New SendXMLtoGuardata
        _SendXMLtoGuardata.gGeneralConfig = gGeneralConfig
        Dim SendToGuardataLayer = New CLS_Interface2Guardata
        If MessageBox.Show($"Se enviaran a guardata {Me.objGrid.SelectedCount} comprobante(s), ¿es correcto?", "Enviar a Guardata", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
          Me.ShowWaitForm()
          Dim lFound As Integer = 0
          Dim ComprobantesCancelados As Object = 0
          Dim progress As String = String.Empty

          For i As Integer = 0 To Me.objGrid.SelectedCount - 1
            If Not String.IsNullOrEmpty(TryCast(Me.objGrid.GetSelectedRow(i), System.Data.DataRowView)(Me.colCFUUID.FieldName).ToString.Trim) Then
              Try
                SetWaitFormCaption("Aguarde por favor...")
                SetWaitFormDescription($"Enviando a Guardata Archivo {i + 1} de {Me.objGrid.SelectedCount}")

                Dim _UUID As String = TryCast(Me.objGrid.GetSelectedRow(i), System.Data.DataRowView)(Me.colCFUUID.FieldName).ToString
                Dim _BusinessLayer As New CLS_ComprobanteBAL
                Dim _ComprobanteInfo As New CLS_ComprobanteInfo
                _ComprobanteInfo = _BusinessLayer.GetComprobante(_UUID)
                ' A UUID with no stored comprobante throws here and ends in the per-row Catch.
                If _SendXMLtoGuardata.SendXML(_ComprobanteInfo.CFDXML) = True Then
                  ' Only a True result from SendXML counts the row and marks it sent.
                  lFound += 1
                  Call SendToGuardataLayer.UpdateComprobanteTable(_ComprobanteInfo, "Enviado a Guardata")
                  TryCast(Me.objGrid.GetSelectedRow(i), System.Data.DataRowView)(Me.colMailSent.FieldName) = 1
                  Application.DoEvents()
                End If
                ' The SAT-cancel flag and the cancellation-status call below run whatever SendXML
                ' returned.
                If CBool(TryCast(Me.objGrid.GetSelectedRow(i), System.Data.DataRowView)(colMailSentSAT.FieldName)) = True Then
                  _ComprobanteInfo.IsCancelledInGuardata = True
                  _BusinessLayer.SetEstatusDeComprobanteRespectoAGuardata(_ComprobanteInfo)
                End If
                ' Sends the UUID, the cancellation acuse and the IsCancelled flag for every
                ' processed row.
                _SendXMLtoGuardata.SendIsEstatusCancelacion(_ComprobanteInfo.UUID, _ComprobanteInfo.AcuseCancelado, _ComprobanteInfo.IsCancelled)
              Catch ex As Exception
                MessageBox.Show(ex.Message, "Error al localizar el comprobante en guardata en el commentario", MessageBoxButtons.OK, MessageBoxIcon.Information)
              End Try
            Else
              ComprobantesCancelados += 1
            End If
          Next
          Dim msg_completo2 As String = String.Empty
          If ComprobantesCancelados > 0 Then progress = String.Format(" Cancelados: {0}", ComprobantesCancelados)
          MessageBox.Show(String.Format("Fueron enviados {0} comprobantes...{1}{2}Msg:{3}", lFound, progress, vbNewLine, msg_completo2), "Guardata", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
      End If
    Catch ex As Exception
      MessageBox.Show(ex.Message, "Guardata", MessageBoxButtons.OK, MessageBoxIcon.Information)
    Finally
      Me.btnModeNone.PerformClick()
      If Me.IsSplashFormVisible Then Me.CloseWaitForm()
    End Try
  End Sub

  ''' <summary>
  ''' Runs the subset configured as "CORRECCIÓN FISCAL" with arguments 0 and False; if no such
  ''' subset is configured, the click does nothing.
  ''' </summary>
  Private Sub btnCorreccionFiscal_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
    Dim book As CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_SubsetInfo
    book = New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet().GetSubSetConfiguration("CORRECCIÓN FISCAL")
    If Not IsNothing(book) Then
      Call New WinForms.eBook.CLS_eBookElement().ExecuteSubSet(book.Id, 0, False)
    End If
  End Sub
End Class
