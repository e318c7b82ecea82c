Namespace DataLayer

    ''' <summary>
    ''' The SAT catalogue c_TipoFactor of a transferred tax (Tasa, Cuota, Exento): the id a detail line keeps
    ''' (its position in the catalogue) of each key, and the help that lists them.
    ''' </summary>
    Public Class CLS_CFDITipoFactorDAL

        Private Shared ReadOnly Claves As String() = {BusinessLayer.enCFDITipoFactor.Tasa, BusinessLayer.enCFDITipoFactor.Cuota, BusinessLayer.enCFDITipoFactor.Exento}

        ''' <summary>The id of the key, 0 when it is none of the catalogue.</summary>
        Public Function GetIdByClave(ByVal Clave As String) As Integer
            Return Array.FindIndex(Claves, Function(c) String.Equals(c, If(Clave, "").Trim(), StringComparison.OrdinalIgnoreCase)) + 1
        End Function

        ''' <summary>The key of the id, empty when it is none of the catalogue.</summary>
        Public Function GetClaveById(ByVal Id As Integer) As String
            Return If(Id >= 1 AndAlso Id <= Claves.Length, Claves(Id - 1), String.Empty)
        End Function

        ''' <summary>The id of the help of the tax factors (dbCONF_AYUDAS code CFDI_TipoFactor), 0 when there is none.</summary>
        Public Function GetTipoFactorHelp() As Integer
            Return New CoreFoundation.eBook.BusinessLayer.CLS_HELP().GetHelpId("CFDI_TipoFactor")
        End Function

    End Class

End Namespace
