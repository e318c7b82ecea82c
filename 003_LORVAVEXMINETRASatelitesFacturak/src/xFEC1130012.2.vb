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
    Friend WithEvents Q As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents R As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents S As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents T As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents U As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents V As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents W As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents X As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Y As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Z As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents aa As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents ba As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ca As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents da As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents ea As DevExpress.XtraEditors.GroupControl
    Friend WithEvents fa As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents ga As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents ha As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ia As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ja As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ka As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents la As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ma As DevExpress.XtraEditors.TextEdit
    Friend WithEvents na As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents oa As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents pa As DevExpress.XtraLayout.LayoutControlItem

#Region "PROPIEDADES PRIVADAS"
    Private va As List(Of CLS_Pago)
    Private xa As BusinessLayer.CLS_SucursalBAL
    Private ya As List(Of CLS_SurcursalInfo)
#End Region

#Region "PROPIEDADES PÚBLICAS"
#End Region

#Region "PROPIEDADES PROTEGIDAS"
    Private za As String
#End Region

#Region "PROPIEDADES PÚBLICAS"
#End Region

    Private FaFlag As Boolean

#Region "Datasource Events Handlers"
    ''' <summary>
    ''' Load handler. It runs only while bEnableEvents is set, and any exception in the steps below
    ''' ends up as a single message box rather than escaping the form.
    ''' </summary>
    Private Sub DatasourceHandler(ByVal sender As Object, e As EventArgs) Handles MyBase.Load
        If bEnableEvents Then
            bEnableEvents = False
            Try
                bEnableEvents = True

                ' The wait form is shown only if it is not already visible, so it is never opened
                ' twice.
                If Not ca.IsSplashFormVisible Then ca.ShowWaitForm()
                ca.SetWaitFormDescription(My.Resources.Message_Loading_Retrieving_Records)

                Dim _pagos As New BusinessLayer.Complementos.CLS_RecepcionPagosBAL()

                Me.b()
                Me.d()
                Me.c()

                ' va and PagoInfoExtra must already exist at this point. If either is Nothing, Add
                ' throws and the load stops in the Catch.
                va.Add(InitialPag)
                PagoInfoExtra.Add(za)

                Me.a(InitialPag, 1)
                Me.a(InitialPag)

                DGA_01.RefreshDataSource()

                ' From here on the payment is reachable only through va. The operation list below
                ' is rebuilt from va.
                InitialPag = Nothing
                Me.Auto_OperacionList = MyBase.ActualizaOperacionList(Auto_OperacionList, va)

                ' With no branch given, the branch item is hidden and its editor is disabled.
                If PF_SucursalInfo Is Nothing Then
                    ja.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                    ga.Enabled = False
                    ga.Text = "SALICHE? "
                Else
                    ' Traemos el catalogo de sucursales
                    ya = xa.GetSucursales()
                    ' A Nothing catalogue aborts the load here. An empty catalogue is not checked,
                    ' so Item(0) below would throw and also end in the Catch.
                    If IsNothing(ya) Then
                        Throw New Exception("Imposible recuperar Sucursales vigentes.")
                    End If

                    ga.Text = PF_SucursalInfo.Nombre
                    ' SucursalIDAux is copied before Id is defaulted below. A zero Id becomes "0",
                    ' which is not empty, so the fallback on the last line keeps "0".
                    Me.SucursalIDAux = PF_SucursalInfo.Id

                    If String.IsNullOrEmpty(Me.ga.Text) Then
                        Me.ga.Text = ya.Item(0).Nombre
                    End If

                    ' Each missing branch field is filled from the first catalogue entry, and the
                    ' fallback is written back into PF_SucursalInfo.
                    If String.IsNullOrEmpty(PF_SucursalInfo.CodigoPostal) Then PF_SucursalInfo.CodigoPostal = ya.Item(0).CodigoPostal
                    If String.IsNullOrEmpty(PF_SucursalInfo.Nombre) Then PF_SucursalInfo.Nombre = ya.Item(0).Nombre
                    If PF_SucursalInfo.Id <= 0 Then PF_SucursalInfo.Id = ya.Item(0).Id
                    If String.IsNullOrEmpty(Me.SucursalIDAux) Then Me.SucursalIDAux = ya.Item(0).Id
                End If

                If Me.a(Auto_OperacionList) Then
                    Do While Me.a(Auto_OperacionList)
                        bEnableEvents = True

                        If Not ca.IsSplashFormVisible Then ca.ShowWaitForm()
                        ca.SetWaitFormDescription(My.Resources.Message_Loading_Retrieving_Records)

                        Me.c()
                        Me.e()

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
                ' Events are re-enabled and the wait form is closed on every path, including after
                ' an error.
                bEnableEvents = True
                If ca.IsSplashFormVisible Then ca.CloseWaitForm()
            End Try
        End If
    End Sub
#End Region

End Class
