Imports LORVAVEX.MINETRA
Imports LORVAVEX.MINETRA.BusinessLogic
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLogic

Imports LORVAVEX.MINETRA.Satelites.Facturak.Sail

Imports CFDLib.Tools.FileTools
Imports CFDLib.Tools
Imports CFDLib.CFD.Core

Partial Class xFEC500211
    Inherits MinetraGeneralXtraForm

End Class
