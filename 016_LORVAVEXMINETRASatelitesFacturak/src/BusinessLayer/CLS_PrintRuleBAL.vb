Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer

Namespace BusinessLayer

    ''' <summary>
    ''' Reglas de impresión (libro eFactPrintRules): una regla por documento, con su plantilla, impresora y copias; sus
    ''' condiciones Tabla.Campo = Valor van en Condiciones, una por línea, nombre y valor separados por tabulador.
    ''' </summary>
    Partial Public Class CLS_PrintRuleBAL

        Public Const BookName As String = "eFactPrintRules"

        Private ReadOnly m_Book As New CLS_EntityBook(Of CLS_PrintRuleRow)(BookName)

        Public Property ConnectionString As String
            Get
                Return m_Book.ConnectionString
            End Get
            Set(ByVal value As String)
                m_Book.ConnectionString = value
            End Set
        End Property

        ''' <summary>Ya grabó una regla: las siguientes que graba van cada una tras la anterior.</summary>
        Private Grabo As Boolean

        ''' <summary>Las reglas guardadas, en su orden (el de alta, o el que se grabó).</summary>
        Public Function GetPrintRuleList() As List(Of CLS_RuleInfo)
            Return m_Book.GetAll("").OrderBy(Function(row) row.Orden).Select(Function(row) ToRule(row)).ToList()
        End Function

        ''' <summary>
        ''' Graba la regla (crea el libro la primera vez); una regla con el mismo nombre se reemplaza y conserva su lugar, salvo
        ''' tras otra grabada por este objeto: al grabar una lista, las reglas quedan en el orden de la lista.
        ''' </summary>
        Public Function Save(ByVal Rule As CLS_RuleInfo) As Integer
            Dim existing As CLS_PrintRuleRow = m_Book.GetAll("Nombre = @p0", Rule.Nombre).FirstOrDefault()
            Dim row As New CLS_PrintRuleRow With {.Nombre = Rule.Nombre, .TemplateId = Rule.TemplateId, .TemplateName = Rule.TemplateName,
                                                  .PrinterName = Rule.PrinterName, .Copias = Rule.Copias,
                                                  .Orden = If(existing IsNot Nothing AndAlso Not Grabo, existing.Orden, m_Book.GetAll("").Select(Function(r) r.Orden).DefaultIfEmpty(0).Max() + 1),
                                                  .Condiciones = String.Join(vbLf, Rule.Rules.Select(Function(r) r.RuleFieldName & vbTab & r.RuleFieldValue))}
            Grabo = True
            Return m_Book.SaveCreatingBook(row, If(existing Is Nothing, 0, existing.Id), "Reglas de impresión", "Condiciones")
        End Function

        Private Shared Function ToRule(ByVal Row As CLS_PrintRuleRow) As CLS_RuleInfo
            Dim rule As New CLS_RuleInfo With {.Nombre = Row.Nombre, .TemplateId = Row.TemplateId, .TemplateName = Row.TemplateName, .PrinterName = Row.PrinterName, .Copias = Row.Copias}
            For Each line As String In If(Row.Condiciones, String.Empty).Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
                Dim parts As String() = line.Split({vbTab}, 2, StringSplitOptions.None)
                rule.Rules.Add(New CLS_RuleInfo.CLS_RuleFieldsInfo With {.RuleFieldName = parts(0), .RuleFieldValue = If(parts.Length > 1, parts(1), String.Empty)})
            Next
            Return rule
        End Function

    End Class

    ''' <summary>Renglón del libro de reglas de impresión.</summary>
    Public Class CLS_PrintRuleRow
        Public Property Id As Integer
        Public Property Nombre As String
        Public Property TemplateId As Integer
        Public Property TemplateName As String
        Public Property PrinterName As String
        Public Property Copias As Integer
        Public Property Condiciones As String
        Public Property Orden As Integer
    End Class

End Namespace
