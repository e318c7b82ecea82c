Partial Public Class xFEC610013

    ''' <summary>Columns of the import table (CLS_ImportCFDBAL.ImportCFDXMLTable) that the screen reads and writes, by name.</summary>
    Private Enum eImportColumns
        ImportCFDId
        PathDirectoryOrigin
        DirectoryFileNameCFD
        FileNameCFD
        FileReadedBinary
        TypeCFD
        CFD_IMPORT_STATUS_CODE
        CFD_IMPORT_STATUS_DESC
        CFD_Status_Code
        CFD_Emisor_Accounting_Id
        CFD_Emisor_External_Id
        AcknowledgmentSatus
        AcknowledgmentSent
        AcknowledgmentSentNotified
        TimbreAcknowledgmentSent
        TimbreAcknowledgmentSentNotified
        Comparacion_Bien
        Validaciones
        AnyFailValidation
        AnyFailMessage
        ProgressHorizontal
    End Enum

    Private Columns As eImportColumns

    ''' <summary>The ribbon's buttons follow the list (RefreshButtons) as its files load or change, as the validator's do.</summary>
    Private Sub XtraGridImportCFD_DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles XtraGridImportCFD.DataSourceChanged
        Me.RefreshButtons()
    End Sub

    ''' <summary>The check marks of the list, whose checked rows "Importar Facturak" takes, as the other import screens make them on loading.</summary>
    Private Sub CreateCheckMarksSelection(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.CheckMarksSelectionGrid Is Nothing Then Me.CheckMarksSelectionGrid = New LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection(Me.XtraGridImportCFD.ValidateFilesGridView)
    End Sub

End Class
