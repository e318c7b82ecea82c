''' <summary>
''' Capture of a payment of the hotel and receipt flows of CLS_RecepcionPagos: the same capture as xFEC1120010, under
''' the names of its fields that those flows use.
''' </summary>
Public Class xFEC1120110
    Inherits xFEC1120010

    Friend ReadOnly Property tedCtaDeposito As DevExpress.XtraEditors.TextEdit
        Get
            Return TxtCuentaMasterPago
        End Get
    End Property
    Friend ReadOnly Property tedRagSoc As DevExpress.XtraEditors.TextEdit
        Get
            Return TxtRazonSocial
        End Get
    End Property
    Friend ReadOnly Property cbeResFis As DevExpress.XtraEditors.TextEdit
        Get
            Return ResidenciaFiscalTextEdit
        End Get
    End Property
    Friend ReadOnly Property NumRegIdTrib_txted As DevExpress.XtraEditors.TextEdit
        Get
            Return TxtNumRegIdTrib
        End Get
    End Property
    Friend ReadOnly Property txtCuentaCliente As DevExpress.XtraEditors.TextEdit
        Get
            Return txtCuentaOrdenante
        End Get
    End Property
    Friend ReadOnly Property txtRtn As DevExpress.XtraEditors.TextEdit
        Get
            Return txtImpuesto
        End Get
    End Property
    Friend ReadOnly Property GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
        Get
            Return DocumentosGridView
        End Get
    End Property

End Class
