' Shows invoice series and their folio ranges in a master-detail grid, and launches the dialogs
' and server actions that manage them. Loading the control calls InitData, which rebuilds the
' public DataSet `ds` and binds GridControl1 to its master table. InitData also refreshes the
' receipt-type lookup table that GridView2 uses to turn the numeric FolioInicio value into a name.
' The dialog actions call InitData again after the dialog closes so the grid shows any changes.
Imports DevExpress.XtraGrid.Views.Base
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.MINETRA.CoreFoundation.BusinessEntities
Imports LORVAVEX.MINETRA.CoreFoundation.Common.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessEntities
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

Namespace Controls
Public Class xFolios

    ''' <summary>
    ''' Receipt-type lookup loaded by InitData and read by CTipoComprobante; it stays Nothing until
    ''' InitData reaches the loading step.
    ''' </summary>
    Private dt_Tipo_Compro As DataTable
    ''' <summary>
    ''' Replaced with a new DataSet on each successful InitData, so outside references to an older
    ''' instance stop tracking the grid.
    ''' </summary>
    Public ds As DataSet

    Private Sub xFolios_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            InitData()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Only the FolioInicio column is rewritten, and its raw value must convert to Integer through
    ''' CInt.
    ''' </summary>
    Private Sub GridView1_CustomColumnDisplayText(ByVal sender As Object, ByVal e As CustomColumnDisplayTextEventArgs) Handles GridView2.CustomColumnDisplayText
        If e.Column.FieldName = "FolioInicio" Then
            e.DisplayText = CTipoComprobante(CInt(e.Value))
        End If
    End Sub

#Region "Acciones"
    Public Sub SolicitarFolios()
        Try
            Dim fecMeses As New xFEC240110()
            fecMeses.ShowDialog(Me)
        Catch ex As Exception
            MessageBox.Show(String.Format("No se pudo generar el registro: '{0}'", ex.Message))
        End Try
    End Sub

    Public Sub FoliosSAT()
        Try
            Dim mvarServerLocal As Boolean
            ' The SAT download is allowed only when the database server check against the
            ' configured server and credentials returns True.
            mvarServerLocal = CLS_SQL.MachineIsDatabaseServer([GLOBAL].CONFIG.Server, [GLOBAL].CONFIG.Username, [GLOBAL].CONFIG.Password, [GLOBAL].CONFIG.DbSystem)
            If mvarServerLocal Then
                If MessageBox.Show(" ¿ Desea Actualizar sus Series y Folios de Facturación a partir de las que resgistro en el SAT?", "¡ Folios de Facturación !", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Cursor = Cursors.WaitCursor
                    Dim foBL As New CLS_SerieBAL
                    ' The success message appears only when the download returns True; a False
                    ' result closes silently.
                    If foBL.DownloadFoliosFromSAT Then
                        MessageBox.Show("El Proceso Concluyo con Éxito. ", "¡ Operación Exitosa !", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                End If
            Else
                MessageBox.Show("El Proceso no se puede ejecutar por esta Maquina." & vbCrLf & _
                                "Inicie la aplicación desde el Servidor que aloja la Base de Datos del Sistema eFacturas." & vbCrLf & _
                                "Si cuenta con Window´s TS, hágalo a través de éste.", "¡ Proceso no Permitido por esta Maquina !", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Hubo un error: '{0}'", ex.Message))
        Finally
            ' Restores the cursor on every path, including the declined prompt and the non-server
            ' branch.
            Cursor = Cursors.Default
        End Try
    End Sub

    Public Sub Listados()
        Try
            Dim repositorio As New xFEC240310()
            repositorio.ShowDialog(Me)
            InitData()
        Catch ex As Exception
            MessageBox.Show(String.Format("Hubo un error al mostrar los Listados de Series: '{0}'", ex.Message))
        End Try
    End Sub

    Public Sub Export2Excel()

        Dim mvarFileExcel As String
        ' Has no Try block, so any export error reaches the caller.
        mvarFileExcel = CLS_Excel.ExportAndOpenExcelFile(GridControl1)

    End Sub

    Public Sub GenerarArchivoDeFolio()
        Try
            Dim ReportsFolios As New xFEC240410()
            ReportsFolios.ShowDialog(Me)
            InitData()
        Catch ex As Exception
            MessageBox.Show(String.Format("Hubo un error al Generar el Archivo de Folio: '{0}'", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Copies the approval, folio range, serial key and XML fields from the series into a new folio
    ''' record, appends it to the series' Folios list and saves. Returns True only when Save reports
    ''' more than zero. After an exception it shows the message and returns the default False.
    ''' </summary>
    Public Function ActivateFolioSerie(ByVal SerieInfo As CLS_SerieInfo) As Boolean
        Try
            Dim mvarFoliosBL As New CLS_SerieBAL
            Dim mvarFolioInfo As New CLS_FoliosInfo
            With mvarFolioInfo
                .ApprovalNumber = SerieInfo.ApprovalNumber
                .ApprovalYear = SerieInfo.ApprovalYear
                .FirstFolio = SerieInfo.FirstFolio
                .LastFolio = SerieInfo.LastFolio
                .SerialKey = SerieInfo.SerialKey
                .XmlFolios = SerieInfo.XmlFolios
                SerieInfo.Folios.Add(mvarFolioInfo)
                If mvarFoliosBL.Save(SerieInfo, False) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function

#End Region

    Public Sub InitData()
        Try
            ' With no configuration or an empty connection string nothing is rebuilt, and the grid
            ' keeps its previous data source.
            If [GLOBAL].CONFIG IsNot Nothing Then
                If Not String.IsNullOrEmpty([GLOBAL].CONFIG.SystemConnectionString) Then
                    Dim sbl As New CLS_SerieBAL

                    Dim dt_Series As DataTable
                    dt_Series = sbl.GetSeriesTable()

                    Dim dt_SeriesDetalle As DataTable
                    dt_SeriesDetalle = sbl.GetSeriesDetailsTable()

                    ' These table names are what the relation and the grid binding look up, so
                    ' they must match below.
                    dt_Series.TableName = "LlaveMaestra"
                    dt_SeriesDetalle.TableName = "FoliosDetalle"

                    ds = New DataSet(CLS_SerieInfo.RelationName)
                    ds.Tables.Add(dt_Series)
                    ds.Tables.Add(dt_SeriesDetalle)

                    ' Links master and detail rows on the same series column; passing False
                    ' creates no constraints, so detail rows with no matching master row are still
                    ' accepted.
                    Dim relac As New DataRelation("FoliosDetalle", dt_Series.Columns(CLS_SerieInfo.SerieProperty), dt_SeriesDetalle.Columns(CLS_SerieInfo.SerieProperty), False)
                    ds.Relations.Add(relac)

                    GridControl1.DataSource = ds.Tables("LlaveMaestra")

                    Dim cttc As New CLS_TipoComprobanteBAL
                    dt_Tipo_Compro = cttc.GetTiposComprobanteTable
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Hubo un error al mostrar los datos: '{0}'", ex.Message))
        End Try
    End Sub

    Private Function CTipoComprobante(ByVal tipocomprobante As Integer) As String
        Dim TipoComp() As DataRow = Nothing
        Dim result As String = Nothing
        Try
            ' Builds a filter such as "<column>=3" for a value of 3 and takes the name from the
            ' first matching row. With no match the result is an empty string; if the lookup
            ' throws, the message is shown and Nothing is returned.
            TipoComp = dt_Tipo_Compro.Select(CLS_FoliosInfo.I_KEY_LIBERADOS_PROPERTY_NAME & "=" & tipocomprobante.ToString)
            If TipoComp IsNot Nothing AndAlso TipoComp.Length > 0 Then
                result = CStr(TipoComp(0).Item(CLS_TipoComprobanteInfo.NOMBRE_PROPERTY_NAME))
            Else
                result = String.Empty
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Hubo un error al mostrar los datos: '{0}'", ex.Message))
        End Try
        Return result
    End Function

End Class
End Namespace
