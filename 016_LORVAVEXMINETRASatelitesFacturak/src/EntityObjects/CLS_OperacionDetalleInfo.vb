Namespace EntityObjects

    ''' <summary>Partida (concepto) de una operación.</summary>
    Public Class CLS_OperacionDetalleInfo

        ''' <summary>
        ''' Every property here is of a simple type, so each becomes a column of
        ''' InterfaseOperacionDetalle under its own name. The class has no Id property, so none is
        ''' excluded. The table's own Id and its OperacionId link come from the DAO.
        ''' </summary>
        Public Property AduanaPedimento As String
        ''' <summary>
        ''' One row is inserted for each item of the operation's Detalle list. Rows are read back
        ''' ordered by their identity Id, which follows insertion order.
        ''' </summary>
        Public Property Cantidad As Decimal
        Public Property ClaveGrupo As String
        Public Property ClaveProdServ As String
        Public Property ClaveUnidad As String
        Public Property Codigo As String
        Public Property CuentaPredial As String
        Public Property Descripcion As String
        Public Property DescripcionLarga As String
        Public Property DescuentoImporte As Decimal
        Public Property DescuentoPorciento As Decimal
        Public Property ExcluirDeImpresion As Boolean
        Public Property ExcluirDelCFD As Boolean
        Public Property ExtraNumerico1 As Decimal
        Public Property ExtraNumerico10 As Decimal
        Public Property ExtraNumerico2 As Decimal
        Public Property ExtraNumerico3 As Decimal
        Public Property ExtraNumerico4 As Decimal
        Public Property ExtraNumerico5 As Decimal
        Public Property ExtraNumerico6 As Decimal
        Public Property ExtraNumerico7 As Decimal
        Public Property ExtraNumerico8 As Decimal
        Public Property ExtraNumerico9 As Decimal
        ''' <summary>
        ''' This is a String, not a Date, so it is stored as NVARCHAR text and the
        ''' Date.MinValue-to-NULL rule does not apply to it.
        ''' </summary>
        Public Property FhaPedimento As String
        Public Property Identificacion As String
        Public Property IepsImporte As Decimal
        Public Property IepsPorcentaje As Decimal
        ''' <summary>
        ''' Amounts and rates are stored with six decimals and turned back into Decimal on read
        ''' through Convert.ChangeType.
        ''' </summary>
        Public Property Importe As Decimal
        Public Property ISRRetImporte As Decimal
        Public Property ISRRetPorcentaje As Decimal
        Public Property IvaImporte As Decimal
        Public Property IvaPorciento As Decimal
        Public Property IVARetImporte As Decimal
        Public Property IVARetPorcentaje As Decimal
        Public Property Laboratorio As String
        Public Property MargenFarmacia As String
        Public Property ObjetoImp As String
        Public Property Obsequio As String
        Public Property Observaciones As String
        Public Property Observaciones10 As String
        Public Property Observaciones2 As String
        Public Property Observaciones3 As String
        Public Property Observaciones4 As String
        Public Property Observaciones5 As String
        Public Property Observaciones6 As String
        Public Property Observaciones7 As String
        Public Property Observaciones8 As String
        Public Property Observaciones9 As String
        Public Property Pedimento As String
        Public Property PrecioDescuento As Decimal
        Public Property PrecioOferta As Decimal
        Public Property PrecioPublico As Decimal
        Public Property TipoIVATrasladado As String
        Public Property Ubicacion As String
        Public Property Unidades As String
        Public Property ValorUnitario As Decimal

    End Class

End Namespace
