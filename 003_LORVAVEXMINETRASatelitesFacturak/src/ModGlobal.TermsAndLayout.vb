Partial Public Module ModGlobal

    ''' <summary>Terms the screens show for the system's documents.</summary>
    Public gSystemTerms As New CLS_SystemTerms

    ''' <summary>Messages the screens show in their common situations.</summary>
    Public gSystemMessages As New CLS_SystemMessages

    ''' <summary>The layout of the grid's main view, as for the view itself (RestoreDevexpressLayout).</summary>
    Public Function RestoreDevexpressLayout(ByVal ParentForm As Form, ByVal Grid As DevExpress.XtraGrid.GridControl) As Boolean
        Return RestoreDevexpressLayout(ParentForm, CType(Grid.MainView, DevExpress.XtraGrid.Views.Grid.GridView))
    End Function

    ''' <summary>Saves the layout of the grid's main view, as for the view itself (SaveDevexpressLayout).</summary>
    Public Function SaveDevexpressLayout(ByVal ParentForm As Form, ByVal Grid As DevExpress.XtraGrid.GridControl) As Boolean
        Return SaveDevexpressLayout(ParentForm, CType(Grid.MainView, DevExpress.XtraGrid.Views.Grid.GridView))
    End Function

End Module

Public Class CLS_SystemTerms
    Public Property Invoice As String = "Factura"
End Class

Public Class CLS_SystemMessages
    Public Property ComprobanteRowRequired As String = "Seleccione un comprobante de la lista."
    Public Property OutputLocatedAt As String = "El archivo se guardó en: "
End Class
