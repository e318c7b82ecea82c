Imports DevExpress.XtraBars

Partial Public Class xFEC500110

    ''' <summary>The columns of the pending operations list (CLS_OperacionBAL.GetOperacionesPendientesTable): the operation's number and its series.</summary>
    Private Const CN_ID_OPERACION As String = "NUM_DOC"
    Private Const CN_SERIE As String = "Serie"

    ''' <summary>The texts of the screen's messages.</summary>
    Private NotInheritable Class lngStrings
        Public Const msgSystemName As String = "Facturak"
        Public Const msgNoRowSelected As String = "Debe seleccionar un documento."
        Public Const msgNoValueSelectedII As String = "Debe seleccionar un documento para continuar."
        Public Const msgafe_moddocument As String = "un documento"
        Public Const msgErrorDebug As String = "Ocurrió un error: {0}"
        Public Const msgUnexpectedError As String = "Error inesperado: {0}"
    End Class

    ''' <summary>The list shows its rows ungrouped while a generation goes through them.</summary>
    Private Sub _cleanGridGeneralDetail()
        gridViewComprasGenerarFiscales.CollapseAllGroups()
    End Sub

    ''' <summary>Sends the checked pre-invoices to the fixed invoices.</summary>
    Friend WithEvents ButtonEnviarAFacturasFijas As New BarButtonItem With {.Caption = "Enviar a Facturas Fijas"}

    Private Sub AddFixedInvoicesButton(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        RibbonControl.Items.Add(ButtonEnviarAFacturasFijas)
        rbGrupoAcciones.ItemLinks.Add(ButtonEnviarAFacturasFijas)
    End Sub

    ''' <summary>Editar opens the checked operation's editor; Agregar, its related documents.</summary>
    Private Sub AddEditButtons(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Editar = New BarButtonItem With {.Caption = "Editar"}
        Agregar = New BarButtonItem With {.Caption = "Agregar"}
        RibbonControl.Items.AddRange({Editar, Agregar})
        RibbonPageGroup1.ItemLinks.AddRange({Editar, Agregar})
        AddHandler Editar.ItemClick, AddressOf bbiModify_Click
        AddHandler Agregar.ItemClick, AddressOf cmdEditaOperacionAuditar_Click
    End Sub

    ''' <summary>Shows the list, which the screen opens hidden, with the pending operations read again.</summary>
    Private Sub ShowOperations(ByVal sender As Object, ByVal e As EventArgs) Handles btnAceptar.Click, bbtnActualizar.ItemClick, bbtnEventoInicio.ItemClick
        Marcador.ClearSelection()
        UpdateOperations()
        xtraGridComprasGenerarFiscales.Visible = True
    End Sub

End Class
