''' <summary>
''' The PAC settings of the production or the test environment: the PAC configuration book's document, in the
''' book's document editor.
''' </summary>
Public Class xFEC670211
    Inherits LORVAVEX.MINETRA.WinForms.eBook.xEBC110014

    ''' <summary>True for the production environment's settings, False for the test one's.</summary>
    Public Property IsProductivo As Boolean

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        BookId = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_Book().GetId(CLS_ConfiguracionPacBAL.BookName)
        DocumentNumber = New CLS_ConfiguracionPacBAL().GetDocumentId
        OnlyOneDocument = True
        Text = If(IsProductivo, "Configuración del PAC (productivo)", "Configuración del PAC (pruebas)")
        MyBase.OnLoad(e)
    End Sub

End Class
