' Lets the user pick one of two report modes and toggle per-component options for this form,
' storing both through CLS_Configurar_Formulario_BAL keyed by the form's Name. Loading selects
' rgTipo from the stored mode and builds one CheckEdit per component row inside GroupControl1.
' Saving writes the mode, calls GetReporteFacRec with the chosen index, then writes each checkbox
' state back. If loading fails, _Cargando is set, and every later save does nothing.
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports DevExpress.XtraEditors

Public Class xFEC100010
#Region "Variables"
    ''' <summary>
    ''' Compared with 0 and 1 in the Load handler through implicit conversion.
    ''' </summary>
    Private _Tipo As String = String.Empty
    Private _Cargando As Boolean = False
#End Region

    Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs on btnGuardar clicks. The mode is written before the checkboxes.
    ''' </summary>
    Private Sub cmbTipo_PropertiesChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnGuardar.ItemClick

        If Not _Cargando Then
            Dim oComprobanteBAL As New CLS_ComprobanteBAL
            Dim oConfigurarFormularioBAL As New CLS_Configurar_Formulario_BAL
            Dim oFiltroInfo As New CLS_Configurar_Formulario_Info
            Dim vReporte() As String = {"Incluir Efectos", "Incluir Complementos de Pago"}
            ' Starts from the stored record, so any index other than 0 or 1 writes it back
            ' unchanged.
            oFiltroInfo = oConfigurarFormularioBAL.MetodoBusquedaActualInfo(Name)

            If rgTipo.SelectedIndex = 0 Then
                oFiltroInfo.Componente = 0
                oFiltroInfo.Estatus = True
                oFiltroInfo.Descripcion = vReporte(0).ToString
                oComprobanteBAL.GetReporteFacRec(0)

            ElseIf rgTipo.SelectedIndex = 1 Then
                oFiltroInfo.Componente = 1
                oFiltroInfo.Estatus = True
                oFiltroInfo.Descripcion = vReporte(1).ToString
                oComprobanteBAL.GetReporteFacRec(1)

            End If
            ' Sits outside the Try, so an error here skips the checkbox save and the success
            ' message.
            oConfigurarFormularioBAL.Update(oFiltroInfo)
            Try
                GuardarCheckListBox()
                MessageBox.Show("Se actualizó el formulario de Configurar.")
            Catch ex As Exception
                MessageBox.Show(String.Format("[eFACTURAS][ADM-Conf-Comprobante]:{0}", ex.Message))
            End Try
        End If

    End Sub

    Private Sub xFEC100010_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            FormNameBarStaticItem.Caption = Me.Name

            Dim bcConfigurarFormularioBAL As New CLS_Configurar_Formulario_BAL
            Me._Tipo = bcConfigurarFormularioBAL.MetodoBusquedaActual(Name)

            ' Any other stored value leaves rgTipo at its designer default.
            If Me._Tipo = 0 Then
                Me.rgTipo.SelectedIndex = 0

            End If

            If Me._Tipo = 1 Then
                Me.rgTipo.SelectedIndex = 1

            End If

            'Extraer Componentes
            CargarCheckListBox()

        Catch ex As Exception
            MessageBox.Show(String.Format("[eFACTURAS][ADM-Conf-Comprobante]:{0}", ex.Message))
            ' Blocks every later save for this instance.
            Me._Cargando = True
        End Try
    End Sub

    Private Sub CargarCheckListBox()
        ' Consulto los Incluir deCConcepto, Impuestos, Clientes, Receptores y Complementos de Pago
        Dim oConfigurarFormularioBAL As New CLS_Configurar_Formulario_BAL
        Dim oDT As DataTable = oConfigurarFormularioBAL.GetComponente(Name, "ControlInstancia")

        Dim verticalLocation As Integer = 10
        Dim horizontalLocation As Integer = 20

        Dim columnas As Integer = 0

        If oDT IsNot Nothing Then
            For Each oDR As DataRow In oDT.Rows
                ' The first box lands at y=30, so ten boxes (30 to 210) fill a column before the
                ' break below.
                verticalLocation += 20
                Dim oCheckIncluir As New CheckEdit
                oCheckIncluir.Checked = CBool(oDR("Estatus"))

                oCheckIncluir.Location = New Point(horizontalLocation, verticalLocation)
                oCheckIncluir.Text = CStr(oDR("Descripcion"))
                ' Name and Tag carry Componente and GrupoClave so GuardarCheckListBox can send
                ' them back to Update.
                oCheckIncluir.Name = CStr(oDR("Componente"))
                oCheckIncluir.Properties.AutoWidth = True

                oCheckIncluir.Tag = oDR("GrupoClave")
                GroupControl1.Controls.Add(oCheckIncluir)
                ' Only the first two breaks move right, by 150 and then 200, giving x=170 and
                ' x=370. Every break resets y to 15, so the next box sits at 35.
                If verticalLocation > 200 Then
                    columnas += 1
                    verticalLocation = 15
                    If columnas = 1 Then
                        horizontalLocation += 150

                    End If
                    If columnas = 2 Then
                        horizontalLocation += 200

                    End If
                End If

            Next
            FormNameBarStaticItem.Caption = Me.Name
        End If
    End Sub

    Private Sub GuardarCheckListBox()
        Try
            ' Actualizo los Componentes de deConcepto, Impuestos, Clientes, Receptores y Complementos de Pago

            Dim oConfigurarFormularioBAL As New CLS_Configurar_Formulario_BAL

            ' Every control in GroupControl1 is cast to CheckEdit, so only CheckEdits may be added
            ' there; any other control throws, the remaining updates are skipped and the error
            ' is passed to the caller.
            For Each c As Control In GroupControl1.Controls
                Dim check As New DevExpress.XtraEditors.CheckEdit
                Dim value As Integer

                ' A non-CheckEdit control throws here.
                check = CType(c, DevExpress.XtraEditors.CheckEdit)

                If check.Checked Then
                    value = 1
                Else
                    value = 0
                End If

                ' Checked maps to 1 and unchecked to 0.
                oConfigurarFormularioBAL.Update(CInt(c.Tag), c.Name, value, Name)

            Next
        Catch ex As Exception
            ' Rethrows with the original stack, so the save handler shows the message.
            Throw
        End Try
    End Sub

End Class
