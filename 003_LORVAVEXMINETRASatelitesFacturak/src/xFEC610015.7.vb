Partial Class xFEC610015

    ''' <summary>Folder of the XML files to import (typed, or chosen with its button).</summary>
    Friend WithEvents SelectImportDirectoryButtonEdit As New DevExpress.XtraEditors.ButtonEdit

End Class
