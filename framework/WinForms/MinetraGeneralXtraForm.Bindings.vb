Imports System.Linq.Expressions

Namespace LORVAVEX.MINETRA.WinForms

    Partial Public Class MinetraGeneralXtraForm

        ''' <summary>
        ''' The name of the entity's property that the expression reads (x => x.RFC gives "RFC"): the name a
        ''' screen's editor is bound under.
        ''' </summary>
        Protected Shared Function GetEntitySimpleFieldName(Of T)(ByVal Field As Expression(Of Func(Of T, Object))) As String
            Dim Body As Expression = Field.Body
            If TypeOf Body Is UnaryExpression Then Body = DirectCast(Body, UnaryExpression).Operand
            Return DirectCast(Body, MemberExpression).Member.Name
        End Function

    End Class

End Namespace
