Imports System.Runtime.CompilerServices

''' <summary>Text functions the screens call on their strings.</summary>
Public Module MOD_Extensiones

    ''' <summary>The text with each occurrence of Buscar replaced by Reemplazo, as it is written into an XML or a query.</summary>
    <Extension()>
    Public Function ReemplazarParaXML(ByVal Texto As String, ByVal Buscar As String, ByVal Reemplazo As String) As String
        Return Texto.Replace(Buscar, Reemplazo)
    End Function

    ''' <summary>The SAT's EsCancelable of a CFDI whose cancellation needs the receiver's acceptance.</summary>
    <Extension()>
    Public Function CONDICIONAL(ByVal Cancelable As String) As String
        Return Cancelable & " con aceptación"
    End Function

End Module
