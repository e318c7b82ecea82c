''' <summary>
''' The receptor fields of the capture under the names that the OASIS flow of CLS_RecepcionPagos uses.
''' </summary>
Partial Public Class xFEC1120110

    Friend ReadOnly Property cmbReceptor As DevExpress.XtraEditors.TextEdit
        Get
            Return TxtRazonSocial
        End Get
    End Property
    Friend ReadOnly Property cboPaisResidencia As DevExpress.XtraEditors.TextEdit
        Get
            Return ResidenciaFiscalTextEdit
        End Get
    End Property
    Friend ReadOnly Property cboNumRegIdTrib As DevExpress.XtraEditors.TextEdit
        Get
            Return TxtNumRegIdTrib
        End Get
    End Property

End Class
