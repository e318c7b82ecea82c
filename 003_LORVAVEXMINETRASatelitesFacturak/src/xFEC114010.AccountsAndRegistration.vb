' Registers the satellite's serial key with the license service and in the local install, sends
' the captured change record, and loads the sales and services ledger accounts that the account
' text boxes are checked against. LoadConfig fills dtHeaderVentas and dtHeaderServicios from a
' book dataset, filtered by account and level. The F4 help and Leave handlers read those tables,
' so they rely on LoadConfig having run with AsignarCuentas set. SESS_VARS_UPD keeps session
' variable objects keyed in __SessionVarsCol, and GetNewAccount finds the next free numeric
' account key.
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls


Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.Sinf
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.Sinf

Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Adapters
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.PROCNASA


Partial Public Class xFEC114010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region "Propiedades y atributos"
    Private txtKeyConfirmation As DevExpress.XtraEditors.TextEdit

    ''' <summary>
    ''' Objeto de capa negocio del registro
    ''' </summary>
    Dim __BusinessObject As CLS_CapturaCambioV33INFO

    ''' <summary>
    ''' Cuenta contable de ventas para los reportes
    ''' </summary>
    Dim ReporteCuentaVentasInfo As CLS_CuentaContableInfo

    ''' <summary>
    ''' Cuenta contable de servicios para los reportes
    ''' </summary>
    Dim ReporteCuentaServiciosInfo As CLS_CuentaContableInfo

    ''' <summary>
    ''' Header rows of the sales account at its level, copied by LoadConfig; the lookup source for
    ''' the xxtCuenta handlers.
    ''' </summary>
    Dim dtHeaderVentas As DataTable

    ''' <summary>
    ''' Header rows of the services account at its level; the lookup source for the
    ''' xxtCuentaProductos handlers.
    ''' </summary>
    Dim dtHeaderServicios As DataTable

    ''' <summary>
    ''' Book dataset built in LoadConfig, titled with the sales and services accounts and their
    ''' levels.
    ''' </summary>
    Dim dataSet As CLS_BookDataset

    ''' <summary>
    ''' Keyed by sKey in SESS_VARS_UPD, which reads Count first, so the collection must exist before
    ''' that call.
    ''' </summary>
    Dim __SessionVarsCol As Collection
#End Region

#Region "Metodos privados"

    ''' <summary>
    ''' Registra el serial_key aplicado por el usuario en tiempo de ejecución en la instalación local.
    ''' Este registro permitirá que siempre que se inicie la aplicación, se podrá verificar la validez temporal de la suscripción
    ''' </summary>
    Private Function RegistrarSerialKey() As Boolean
        ' Stays empty unless the validation control reports a valid key, and an empty key makes
        ' the function return False.
        Dim SerialKey As String

        Try
            ' The proxy is created and activated before the project is looked up by the configured
            ' project code.
            Me.LicenseServiceProxy = New CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy()
            Me.LicenseServiceProxy.LicenseServiceActive()
            Project = LicenseServiceProxy.GetProject(CInt(PROCNASA.GLOBAL.CONFIG.ProjectCode))

            ' When no project is found, a message is shown and the Try is left without a Return,
            ' so the function yields False.
            If Project IsNot Nothing Then
                SerialKey = String.Empty
                If Me.ValidateSatelliteSerialKeyXtraUserControl1.IsValid Then
                    SerialKey = Me.ValidateSatelliteSerialKeyXtraUserControl1.SerialKey
                End If

                MyBase.SetProgramMessage("Registrando satélite")

                SendPicture.Description = "Registrando llave"

                ' With no key, nothing is registered remotely or locally and False is returned.
                If Not String.IsNullOrEmpty(SerialKey) Then
                    If Me.LicenseServiceProxy Is Nothing Then
                        LicenseServiceProxy = New CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy()
                        Me.LicenseServiceProxy.LicenseServiceActive()
                    End If

                    ' The key goes to the license service first, then to the local satellite
                    ' record under the same satellite id; if the remote call throws, the local
                    ' record is not written.
                    LicenseServiceProxy.RegisterSatelliteSerialKey(Project.Id, PROCNASA.GLOBAL.PROJECT.SYS_SATELLITE_ID, SerialKey)

                    Dim satelliteBAL As New CLS_SatelliteBAL()
                    satelliteBAL.RegisterSatelliteSerialKey(PROCNASA.GLOBAL.PROJECT.SYS_SATELLITE_ID, SerialKey)
                Else
                    Return False
                End If

                Return True
            Else
                MessageBox.Show("Error al intentar registrar la información de verificación de accesibilidad del proyecto, póngase en contacto con el personal de Minetra")
            End If
        Catch ex As Exception
            ' The Finally still runs on every path, including each Return, clearing the program
            ' message, restoring the cursor and re-enabling events.
            Throw ex
        Finally
            MyBase.SetProgramMessage(String.Empty)
            Cursor = Cursors.Default
            bEnableEvents = True
        End Try
    End Function

    ''' <summary>
    ''' Passes _capturaCambio to CLS_CapturaCambioV33BAL.SendInfo and returns its result unchanged;
    ''' exceptions are rethrown to the caller.
    ''' </summary>
    Private Function SendInfoCambioV33() As Boolean
        Dim CapturaCambioV33Proxy As CoreFoundation.eBook.BusinessLayer.CLS_CapturaCambioV33BAL
        Dim success As Boolean

        Try
            Me.SetProgramMessage("Datos del Certificado Digital")

            SendPicture.Description = "Asignando información al nuevo mes del ejercicio"

            CapturaCambioV33Proxy = New CoreFoundation.eBook.BusinessLayer.CLS_CapturaCambioV33BAL
            success = CapturaCambioV33Proxy.SendInfo(_capturaCambio)

            Return success

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Function GetNewAccount(ByVal Cuenta As CLS_CuentaContableInfo) As String
        Dim CuentaBAL As New CLS_CuentaContableBAL
        CuentaBAL.ConnectionString = CxCConnectionString()

        Dim dtCuentasAyuda As DataTable = CuentaBAL.GetSimpleHelpTable()
        Dim clv As String
        Dim dtCuentas As DataTable
        dtCuentas = dtCuentasAyuda

        Dim cve As String
        ' CveCtaContable must parse as a number, because the search counts upward numerically,
        ' e.g. "4100" starts the search at 4101.
        cve = (CDbl(Cuenta.CveCtaContable) + 1).ToString

        Dim [continue] = True

        While [continue]
            ' The filter compares the key without quotes, i.e. numerically; if 4101 is taken the
            ' loop tries 4102, and the first key with no row is returned as text.
            Dim drowCta As DataRow() = dtCuentas.Select(String.Format("CveCtaContable = {0}", cve))
            If drowCta.Count > 0 Then
                cve = (CDbl(cve) + 1).ToString
            Else
                clv = cve
                Return clv
            End If
        End While


        clv = cve

        Return clv
    End Function

    ''' <summary>
    ''' Returns True when a new CLS_SESS_VARS is created under sKey, and False when an existing
    ''' entry is updated.
    ''' </summary>
    Private Function SESS_VARS_UPD(ByVal sKey As String, ByVal sName As String) As Boolean
        'p_Verifica si existe la coleccion
        If __SessionVarsCol.Count = 0 Then
            Dim sess As New CoreFoundation.eBook.CLS_SESS_VARS()
            __SessionVarsCol.Add(sess, sKey)
            sess.putVar(sName, sKey)
            Return True
        Else
            'p_Verifica si existe la variable
            If Not __SessionVarsCol.Contains(sKey) Then
                Dim sess As New CoreFoundation.eBook.CLS_SESS_VARS()
                __SessionVarsCol.Add(sess, sKey)
                sess.putVar(sName, sKey)
                Return True
            Else
                ' An existing entry is only updated with putVar, so the result falls through to
                ' False.
                CType(__SessionVarsCol(sKey), CoreFoundation.eBook.CLS_SESS_VARS).putVar(sName, sKey)
            End If
        End If

        Return False
    End Function

    Private Sub LoadConfig()
        Try

            ' Accounts load only when AsignarCuentas is True; otherwise the header tables are left
            ' as they were.
            If AsignarCuentas = True Then

                ' The general configuration supplies the major account keys for customers and
                ' products that the report accounts are read from.
                Dim GeneralConfig = (New CLS_GeneralConfigBAL With {.ConnectionString = CxCConnectionString}).GetEntityObject()

                Dim CuentaBAL As New CLS_CuentaContableBAL
                CuentaBAL.ConnectionString = CxCConnectionString

                ReporteCuentaVentasInfo = CuentaBAL.GetCuentaInfo(GeneralConfig.CveCtaMayorClientes.ToString)
                ReporteCuentaServiciosInfo = CuentaBAL.GetCuentaInfo(GeneralConfig.CveCtaMayorProdcts.ToString)

                Dim bookName As String
                ' Title of the book dataset, e.g. " VENTAS: 4100  NIVEL: 2  SERVICIOS: 4200 NIVEL:
                ' 2" when both accounts sit at level 2.
                bookName = String.Format(" VENTAS: {0}  NIVEL: {1}  SERVICIOS: {2} NIVEL: {3}", ReporteCuentaVentasInfo.CveCtaContable, ReporteCuentaVentasInfo.NivelSum, ReporteCuentaServiciosInfo.CveCtaContable, ReporteCuentaServiciosInfo.NivelSum)

                dataSet = New CLS_BookDataset(CuentaBAL.Book_Name, bookName)

                ' Clone copies only the schema, and ImportRow then copies the matching rows, so
                ' the filtered table stands apart from the dataset's header table.
                dtHeaderVentas = dataSet.HeaderTable.Clone
                For Each rw As DataRow In dataSet.HeaderTable.Select(String.Format("CveCtaMayor_id = {0} AND NivelContable = {1}", ReporteCuentaVentasInfo.CveCtaContable, ReporteCuentaVentasInfo.NivelSum))
                    dtHeaderVentas.ImportRow(rw)
                Next

                dtHeaderServicios = dataSet.HeaderTable.Clone
                For Each rw As DataRow In dataSet.HeaderTable.Select(String.Format("CveCtaMayor_id = {0} AND NivelContable = {1}", ReporteCuentaServiciosInfo.CveCtaContable, ReporteCuentaServiciosInfo.NivelSum))
                    dtHeaderServicios.ImportRow(rw)
                Next


            End If

        Catch ex As Exception
            ' Any failure, for example a missing account info, is reported as an information
            ' message and the form carries on.
            MessageBox.Show(String.Format("No se pudieron cargar las cuentas para los reportes: {0}", ex.Message), "eBook", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Shared by the sales and services fields; dtData decides which account list is offered. The
    ''' sender is late-bound, and when a row is picked its "Cuenta" value goes into both Text and
    ''' EditValue.
    ''' </summary>
    Private Sub HelpF4CuentaVentas(ByVal dtData As DataTable, ByVal sender As Object)
        Try
            Me.SetProgramMessage("Ayuda F4")
            Dim selRow As DataRow = LORVAVEX.PROCNASA.Funciones.ayudaF4x_(dtData, String.Empty, "Clv_Cuenta_Contable", "Cuenta", "Nombre_Cuenta_Contable", "Cuentas contables", "Número de cuenta", "NombreExp45")

            If selRow IsNot Nothing Then
                Dim editorCuenta As Object = sender
                editorCuenta.Text = selRow("Cuenta").ToString().Trim()
                sender.EditValue = selRow("Cuenta")
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("No se pudo realizar la búsqueda requerida: {0}", ex.Message), "eBook", MessageBoxButtons.OK, MessageBoxIcon.Information)
            MyBase.SetProgramMessage(String.Empty)
        End Try
    End Sub

    ''' <summary>
    ''' Button-press overload, so the help can be bound to an editor button.
    ''' </summary>
    Private Sub xxtCuenta_F4(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)
        HelpF4CuentaVentas(dtHeaderVentas, sender)
    End Sub

    ''' <summary>
    ''' Overload for handlers with plain EventArgs.
    ''' </summary>
    Private Sub xxtCuenta_F4(ByVal sender As Object, ByVal e As System.EventArgs)
        HelpF4CuentaVentas(dtHeaderVentas, sender)
    End Sub

    ''' <summary>
    ''' Only F4 opens the help; other keys pass through.
    ''' </summary>
    Private Sub xxtCuenta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F4 Then
            HelpF4CuentaVentas(dtHeaderVentas, sender)
        End If
    End Sub

    ''' <summary>
    ''' Leaving an empty field shows an error and puts focus back on it.
    ''' </summary>
    Private Sub xxtCuenta_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        If String.IsNullOrEmpty(sender.Text) Then
            MessageBox.Show("Debe iniciar la cuenta visual", "eBook", MessageBoxButtons.OK, MessageBoxIcon.Error)
            sender.Focus()
            Return
        End If

        ' Apostrophes are doubled so the typed text cannot break the quoted filter; an account
        ' with no match is cleared and refocused.
        If dtHeaderVentas.Select(String.Format("Cuenta='{0}'", sender.Text.Trim().Replace("'", "''"))).Count = 0 Then
            MessageBox.Show("La cuenta proporcionada no existe", "eBook", MessageBoxButtons.OK, MessageBoxIcon.Error)
            sender.Text = String.Empty
            sender.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the sales handlers, but against dtHeaderServicios.
    ''' </summary>
    Private Sub xxtCuentaProductos_F4(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)
        HelpF4CuentaVentas(dtHeaderServicios, sender)
    End Sub

    Private Sub xxtCuentaProductos_F4(ByVal sender As Object, ByVal e As System.EventArgs)
        HelpF4CuentaVentas(dtHeaderServicios, sender)
    End Sub

    Private Sub xxtCuentaProductos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F4 Then
            HelpF4CuentaVentas(dtHeaderServicios, sender)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors xxtCuenta_Leave, checking against dtHeaderServicios.
    ''' </summary>
    Private Sub xxtCuentaProductos_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        If String.IsNullOrEmpty(sender.Text) Then
            MessageBox.Show("Debe iniciar la cuenta visual", "eBook", MessageBoxButtons.OK, MessageBoxIcon.Error)
            sender.Focus()
            Return
        End If

        If dtHeaderServicios.Select(String.Format("Cuenta='{0}'", sender.Text.Trim().Replace("'", "''"))).Count = 0 Then
            MessageBox.Show("La cuenta proporcionada no existe", "eBook", MessageBoxButtons.OK, MessageBoxIcon.Error)
            sender.Text = String.Empty
            sender.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Sets fixed captions on the year and month labels.
    ''' </summary>
    Private Sub SetInitialValues()
        lblAniioF.Text = "Año ACT 1"
        lblAnioYPM.Text = "Año ACT 2"
        lblInicioF.Text = "Mes de inicio actual"
        lblAnioD.Text = "Año a copiar"
        lblMesCopiarD.Text = "Mes a copiar"
    End Sub

#End Region
End Class
