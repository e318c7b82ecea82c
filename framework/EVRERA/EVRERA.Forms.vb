Namespace LORVAVEX.EVRERA.Forms.Generic

    ''' <summary>The PROCNASA generic dialogs under their EVRERA name (see EVRERA.vb).</summary>
    Public Module GenericFormsTypes

        Public Class xFrmSimpleLookUpSelector
            Inherits PROCNASA.Forms.Generic.xFrmSimpleLookUpSelector
        End Class

    End Module

End Namespace
