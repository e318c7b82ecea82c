''' <summary>
''' Capture of a payment of the multi-invoice flow of CLS_RecepcionPagos (GenerarPago…): the same capture as
''' xFEC1120010, with the residence field under the name that flow uses.
''' </summary>
Public Class xFEC1120010gsm
    Inherits xFEC1120010

    Friend ReadOnly Property LueResidenciaFiscal As DevExpress.XtraEditors.TextEdit
        Get
            Return ResidenciaFiscalTextEdit
        End Get
    End Property

End Class
