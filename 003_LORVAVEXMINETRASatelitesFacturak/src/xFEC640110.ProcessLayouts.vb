''' <summary>
''' The interface installation's names for its connections and books, its business unit, and the options shown for
''' each import and feedback process.
''' </summary>
Partial Public Class xFEC640110

    ''' <summary>The connections of the interface (the Facturak and CxP databases), under its section.</summary>
    Private Const PROGRAM_NAME As String = "InterfazCF"
    Private Const PROGRAM_NAME2 As String = "InterfazCP"
    Private Const PROGRAM_SECTION As String = "Interfaz"
    ''' <summary>The books of the interface's parameters, addresses, returns and administrators.</summary>
    Private Const PROGRAM_NAME3 As String = Satelites.Facturak.BusinessLayer.Interfaces.CLS_InterfaseBrararaBAL.BookName
    Private Const PROGRAM_NAME4 As String = Satelites.Facturak.BusinessLayer.Interfaces.CLS_XMLQRBAL.BookName
    Private Const PROGRAM_NAME5 As String = Satelites.Facturak.BusinessLayer.Interfaces.CLS_InterfazAdminPaqBAL.BookName
    Private Const PROGRAM_NAME6 As String = Satelites.Facturak.BusinessLayer.Interfaces.CLS_InterfazDradaLinBAL.BookName

    ''' <summary>The business unit under which the interface's books are created.</summary>
    Private Function _GetBusinessUnit() As String
        Return My.Resources.FEC_BOOK_STRUCTURE
    End Function

    ''' <summary>The automatic process reads the files of its folders.</summary>
    Private Sub SetImportProcessLayout1()
        SetImportLayout(True)
    End Sub

    Private Sub SetImportProcessLayout5()
        SetImportLayout(False)
    End Sub

    Private Sub SetImportProcessLayout6()
        SetImportLayout(False)
    End Sub

    Private Sub SetImportProcessLayout7()
        SetImportLayout(False)
    End Sub

    Private Sub SetImportProcessLayout8()
        SetImportLayout(False)
    End Sub

    Private Sub SetImportProcessLayout13()
        SetImportLayout(False)
    End Sub

    Private Sub SetImportProcessLayout19()
        SetImportLayout(False)
    End Sub

    ''' <summary>The folders and the file import for a process of files; the database import for the others.</summary>
    Private Sub SetImportLayout(ByVal Archivos As Boolean)
        Me.ArchivoOrigenDirectorioButtonEdit.Enabled = Archivos
        Me.ArchivoDestinoButtonEdit.Enabled = Archivos
        Me.ArchiveImportCheckEdit.Enabled = Archivos
        Me.DatabaseImportCheckEdit.Enabled = Not Archivos
    End Sub

    Private Sub SetFeedBackLayout2()
        Me.FeedBackCheckEdit.Enabled = True
    End Sub

    Private Sub SetFeedBackLayout5()
        Me.FeedBackCheckEdit.Enabled = True
    End Sub

End Class
