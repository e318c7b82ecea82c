' Loads the payment-complement form when it opens. It builds the complement and related-document
' grid columns, moves the initial payment into ProcPagos with its extra info in PagoInfoExtra,
' fills the grid, and rebuilds the operation list from ProcPagos. It then sets the branch from
' PF_SucursalInfo, filling empty fields from the first branch catalog entry, and may run one round
' of automatic invoice generation. Any exception ends up as a message box, and Finally always
' re-enables events and closes the wait form.
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports LORVAVEX.SATCFDI
Imports LORVAVEX.PROCNASA.GLOBAL
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.PROCNASA.CLIENT
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.PROCNASA.CODEBASE

Partial Public Class xFEC1130012
    Inherits eBookGeneralRibbonForm

    Private p As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lciSucursal As DevExpress.XtraLayout.LayoutControlItem

#Region "PROPIEDADES PRIVADAS"
#End Region

#Region "PROPIEDADES PÚBLICAS"
#End Region

#Region "PROPIEDADES PROTEGIDAS"
    ''' <summary>
    ''' Extra payment info that is added to PagoInfoExtra in the same step that InitialPag is added
    ''' to ProcPagos, so both lists grow together.
    ''' </summary>
    Private InfoExtraPago As String
#End Region

#Region "PROPIEDADES PÚBLICAS"
#End Region

    ''' <summary>
    ''' Set to False only after the automatic invoice round in the Load handler.
    ''' </summary>
    Private FaFlag As Boolean

#Region "Datasource Events Handlers"
    ''' <summary>
    ''' The body runs only while bEnableEvents is True. The Finally block sets it back to True
    ''' whether the load succeeds or fails.
    ''' </summary>
    Private Sub DatasourceHandler(ByVal sender As Object, e As EventArgs) Handles MyBase.Load
        If bEnableEvents Then
            bEnableEvents = False
            Try
                bEnableEvents = True

                If Not SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.ShowWaitForm()
                SplashScreenManager1.SetWaitFormDescription(My.Resources.Message_Loading_Retrieving_Records)

                Dim _pagos As New BusinessLayer.Complementos.CLS_RecepcionPagosBAL()

                ' Columns and the first complement row must exist before the payment's documents
                ' are added and shown in the grid.
                CrearColumnasComplementos()
                CrearColumnasDocRelacionados()
                AgregarRenglonComplemento()

                ' ProcPagos and PagoInfoExtra must already exist at this point. If either is Nothing, Add
                ' throws and the load stops in the Catch.
                ProcPagos.Add(InitialPag)
                PagoInfoExtra.Add(InfoExtraPago)

                AgregarDocumentosPago(InitialPag, "1")
                ActualizarPagoEnGrid(InitialPag)

                DGA_01.RefreshDataSource()

                ' From here on the payment is reachable only through ProcPagos. The operation list
                ' below is rebuilt from ProcPagos.
                InitialPag = Nothing
                Me.Auto_OperacionList = Me.ActualizaOperacionList(Auto_OperacionList, ProcPagos)

                ' With no branch info, the branch layout item is hidden and the text box is
                ' disabled.
                If PF_SucursalInfo Is Nothing Then
                    lciSucursal.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                    txtSucursalID.Enabled = False
                    txtSucursalID.Text = "SALICHE? "
                Else
                    ' Traemos el catalogo de sucursales
                    PG_SurcursalInfoList = PG_SurcursalBAL.GetSucursales()
                    ' This throw jumps to the Catch, so the rest of the load is skipped and the
                    ' error is shown to the user.
                    If IsNothing(PG_SurcursalInfoList) Then
                        Throw New Exception("Imposible recuperar Sucursales vigentes.")
                    End If

                    txtSucursalID.Text = PF_SucursalInfo.Nombre
                    Me.SucursalIDAux = PF_SucursalInfo.Id

                    If String.IsNullOrEmpty(Me.txtSucursalID.Text) Then
                        Me.txtSucursalID.Text = PG_SurcursalInfoList.Item(0).Nombre
                    End If

                    ' Each missing branch field is filled from the first catalog entry. For
                    ' example, an Id of 0 becomes that entry's Id. An empty catalog makes Item(0)
                    ' throw, which the Catch handles.
                    If String.IsNullOrEmpty(PF_SucursalInfo.CodigoPostal) Then PF_SucursalInfo.CodigoPostal = PG_SurcursalInfoList.Item(0).CodigoPostal
                    If String.IsNullOrEmpty(PF_SucursalInfo.Nombre) Then PF_SucursalInfo.Nombre = PG_SurcursalInfoList.Item(0).Nombre
                    If PF_SucursalInfo.Id <= 0 Then PF_SucursalInfo.Id = PG_SurcursalInfoList.Item(0).Id
                    If String.IsNullOrEmpty(Me.SucursalIDAux) Then Me.SucursalIDAux = PG_SurcursalInfoList.Item(0).Id
                End If

                If CuentaCero(Auto_OperacionList) Then
                    ' Exit Do makes this body run at most once, even while CuentaCero still
                    ' returns True.
                    Do While CuentaCero(Auto_OperacionList)
                        bEnableEvents = True

                        If Not SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.ShowWaitForm()
                        SplashScreenManager1.SetWaitFormDescription(My.Resources.Message_Loading_Retrieving_Records)

                        AgregarRenglonComplemento()
                        AutogenerarFactura()

                        bEnableEvents = False
                        Exit Do
                    Loop
                    Me.FaFlag = False
                End If

                FormNameBarStaticItem.Caption = Name
                UserNameBarStaticItem.Caption = Config.Username
            Catch ex As Exception
                MessageBox.Show(String.Format(My.Resources.Error_Message_General_Object, ex.Message))
            Finally
                ' Runs on every exit path so that later events are not left disabled and the wait
                ' form does not stay open.
                bEnableEvents = True
                If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()
            End Try
        End If
    End Sub
#End Region

End Class
