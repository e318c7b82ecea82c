<Assembly: Installation>

''' <summary>
''' The installation that every test begins behind: the table verification (CancelaNET's CHK, CLS_Cancelacion_CHK) run
''' once on the project's database, as the user runs it before the first screen.
''' </summary>
<AttributeUsage(AttributeTargets.Assembly)>
Public NotInheritable Class InstallationAttribute
    Inherits Xunit.Sdk.BeforeAfterTestAttribute

    Private Shared Installed As Boolean

    Public Overrides Sub Before(ByVal methodUnderTest As Reflection.MethodInfo)
        If Installed Then Return
        LORVAVEX.PROCNASA.[GLOBAL].CONFIG.Read()
        Call New LORVAVEX.MINETRA.Satelites.CancelaNET.BusinessLayer.CLS_Cancelacion_CHK().ExecuteAssemblyBookStructure()
        Installed = True
    End Sub

End Class
