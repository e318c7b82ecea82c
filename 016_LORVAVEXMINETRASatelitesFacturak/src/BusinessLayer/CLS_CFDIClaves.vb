Namespace BusinessLayer

    ''' <summary>The SAT keys of the tax factor (c_TipoFactor) of a transferred tax.</summary>
    Public NotInheritable Class enCFDITipoFactor
        Public Const Tasa As String = "Tasa"
        Public Const Cuota As String = "Cuota"
        Public Const Exento As String = "Exento"
    End Class

    ''' <summary>The SAT keys of whether a concept is subject to tax (c_ObjetoImp).</summary>
    Public NotInheritable Class enObjetoImp
        Public Const NO As String = "01"
        Public Const SI As String = "02"
    End Class

    ''' <summary>The SAT keys of the export of a CFDI (c_Exportacion).</summary>
    Public NotInheritable Class enExportacionSAT
        Public Const _01_NoAplica As String = "01"
    End Class

    ''' <summary>The CFDI versions an operation is issued in.</summary>
    Public NotInheritable Class eVersion
        Public Const v33 As String = "3.3"
        Public Const v40 As String = "4.0"
    End Class

End Namespace
