Partial Class xFEC610015

    ''' <summary>Folder of the XML files to import (typed, or chosen with its button): the designer's CFDI field.</summary>
    Friend WithEvents SelectImportDirectoryButtonEdit As DevExpress.XtraEditors.ButtonEdit
    ''' <summary>Status filter of the list (names of eImportStatusCFD): the designer's "Por Revisar" field.</summary>
    Friend WithEvents ImportStatus_ComboBox As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents SelectImportEstatusComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents ProgressProcessControl As New DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents ClearResult_Boton As New DevExpress.XtraBars.BarButtonItem With {.Caption = "Limpiar Resultado"}
    Friend WithEvents LoadFilesTab As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ValidateAllFilesBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ViewProcessMessageBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SendResultsProviderBarButtonItem As New DevExpress.XtraBars.BarButtonItem With {.Caption = "Enviar resultados a proveedores"}
    Friend WithEvents SendFilesToAdministratorBarButtonItem As New DevExpress.XtraBars.BarButtonItem With {.Caption = "Enviar archivos a Administrador"}
    Friend WithEvents PrinPreviewButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ReportsPrintBarButtonItem As DevExpress.XtraBars.BarButtonItem

End Class
