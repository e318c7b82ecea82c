' Fills the general invoicing settings form the first time it is activated. Three combo boxes
' receive the member names of enums on CLS_GeneralConfigInfo, and the saved configuration is
' loaded through CLS_GeneralConfigBAL. The editors are then set from that configuration and bound
' to it. The loaded object is kept in oConfiguracionGeneral, which every binding uses as its
' source. The bStart and bEnableEvents flags make the load run once with the form's event handling
' off, and the Finally block restores the cursor, the flag and the status message on success or
' failure. The save handler only closes the form.
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports System.Data.Sql
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Security.Cryptography
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.Context
Imports LORVAVEX.MINETRA.Core.BullsEye.Shared.Common.Tags
Imports LORVAVEX.MINETRA.Satelites.Facturak.ServiceLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.Entities
Imports LORVAVEX.MINETRA.Satelites.Facturak.PresentationLayer
Imports CHKUtilies.NET
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Entities
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.WS
Imports LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Data
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.EntityContext

Partial Public Class xFEC670010
    Inherits LORVAVEX.MINETRA.WinForms.MinetraGeneralXtraForm

    Friend WithEvents m As DevExpress.XtraBars.BarDockControl
    Friend WithEvents p As DevExpress.XtraBars.BarEditItem
    Friend WithEvents Q As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Fields declared with New, like this one, hold a live editor as soon as the form object is
    ''' constructed. Fields without New stay Nothing until something assigns them.
    ''' </summary>
    Friend WithEvents chkUsoCFDI As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents S As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkUsoConcepto As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents U As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cboImportProcessPrefacturas As New DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents W As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents X As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Y As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Z As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents aa As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ba As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ca As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents da As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ea As DevExpress.XtraLayout.SimpleSeparator
    Friend WithEvents fa As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ga As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents ha As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents chkImportarPrefacturas As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ja As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ka As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents la As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ma As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents na As DevExpress.XtraEditors.TextEdit
    Friend WithEvents oa As New DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents pa As DevExpress.XtraEditors.TextEdit
    Friend WithEvents qa As DevExpress.XtraLayout.LayoutControlItem

    ''' <summary>
    ''' This is the single configuration instance for the form. It is set once during the first
    ''' activation, and all later DataBindings.Add calls use it as their data source.
    ''' </summary>
    Private oConfiguracionGeneral As LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo

#Region " Private Methods "

    ''' <summary>
    ''' Activated fires every time the form regains focus, so the body is gated by bStart to run
    ''' only on the first activation.
    ''' </summary>
    Private Sub _FormCreate(ByVal sender As System.Object,
                            ByVal e As System.EventArgs) Handles Me.Activated

        If (Me.bStart) Then

            ' bStart is cleared before anything else, so reactivations skip the load. This
            ' includes the reactivation after the error message box closes. If bEnableEvents is
            ' False at that first activation, the form is never filled.
            Me.bStart = False

            If (Me.bEnableEvents) Then

                'Deshabilitamos los eventos del form
                Me.bEnableEvents = False

                ' Cursor, title and status bar are set before the Try, so a failure in these three
                ' steps skips the Finally that would restore them.
                Me.Cursor = Cursors.WaitCursor

                'Asignamos nombre de la ventana
                Me.Text = NameWindows()

                'Mostramos el nombre del FORM en la barra de status
                StatusMinetraXtraStatusBar.FormName = Me.Name

                Try

                    'POPULANDO VERSIONES DE CFDI
                    Dim eCFDVersionNames() As String
                    Dim eImportProcessPrefacturasNames() As String
                    ' Enum.GetNames returns the names ordered by their underlying values, and each
                    ' name is appended. An item's position in the combo is therefore its rank in
                    ' that order, which the later SelectedIndex assignments rely on.
                    eCFDVersionNames = [Enum].GetNames(GetType(LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion))

                    '--Validamos si existe algún elemento para agregarle al comboBox
                    If Not (eCFDVersionNames Is Nothing) AndAlso (eCFDVersionNames.Length > 0) Then

                        '--Cargamos todos los elementos del enumerador al combo

                        For Each sVersion As String In eCFDVersionNames

                            ' Items are appended, not replaced. Filling the combo a second time
                            ' would duplicate every entry, which the bStart gate prevents.
                            Me.cboCFDVersion.Properties.Items.Add(sVersion)

                        Next sVersion

                    End If

                    eImportProcessPrefacturasNames = [Enum].GetNames(GetType(LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eImportProcessPrefacturas))

                    '--Validamos si existe algún elemento para agregarle al comboBox
                    If Not (eImportProcessPrefacturasNames Is Nothing) AndAlso (eImportProcessPrefacturasNames.Length > 0) Then

                        '--Cargamos todos los elementos del enumerador al combo

                        For Each sVersion As String In eImportProcessPrefacturasNames

                            Me.cboImportProcessPrefacturas.Properties.Items.Add(sVersion)

                        Next sVersion

                    End If
                    Dim enumlist() As String
                    enumlist = [Enum].GetNames(GetType(LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.ePSECFDI))
                    If Not (enumlist Is Nothing) AndAlso (enumlist.Length > 0) Then
                        'loadho todos los elementos del enumerador al combo
                        For Each element As String In enumlist
                            Me.cboPSECFDI.Properties.Items.Add(element)
                        Next element
                    End If


                    Dim objPresentation As New CLS_GeneralConfigBAL()

                    ' When the loader returns Nothing, the next lines replace it with a new
                    ' default object. Without that, reading CFDVersion.ToString() below would
                    ' throw a NullReferenceException.
                    Me.oConfiguracionGeneral = objPresentation.LoadGeneralConfiguracion

                    If (Me.oConfiguracionGeneral Is Nothing) Then
                        Me.oConfiguracionGeneral = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo
                    End If

                    ' The version's names share its value, so the saved version is chosen by its name.
                    Me.cboCFDVersion.EditValue = Me.oConfiguracionGeneral.CFDVersion.ToString()
                    ' The enum value is used directly as a list position. This matches the name
                    ' only when the members are valued 0, 1, 2 in order. For example, with members
                    ' valued 0 and 1, a saved value of 1 selects the second name.
                    Me.cboImportProcessPrefacturas.SelectedIndex = Me.oConfiguracionGeneral.ImportProcessPrefacturas

                    ' These bindings attach the editors to oConfiguracionGeneral, so edits made on screen are written
                    ' to that object and not straight to storage.
                    Me.cboPSECFDI.DataBindings.Add("EditValue", Me.oConfiguracionGeneral, "USOSAT")
                    Me.cboCFDVersion.DataBindings.Add("EditValue", Me.oConfiguracionGeneral, "ClaveAutDias")
                    ' Uses the same value-as-index rule as cboImportProcessPrefacturas above. It
                    ' is applied to the PSECFDI names added to this combo earlier.
                    Me.cboPSECFDI.SelectedIndex = Me.oConfiguracionGeneral.PSECFDI
                    Me.cboImportProcessPrefacturas.DataBindings.Add("EditValue", Me.oConfiguracionGeneral, "ImportProcessPrefacturas")

                    ' Each Add creates a separate Binding between a control property and a member
                    ' of oConfiguracionGeneral, named by a string. Those names are resolved at run
                    ' time, not compile time, so a renamed member surfaces only when this code
                    ' runs.
                    Me.cboPSECFDI.DataBindings.Add("SelectedIndex", Me.oConfiguracionGeneral, "ePSCECFDI")
                    Me.cboCFDVersion.DataBindings.Add("SelectedIndex", Me.oConfiguracionGeneral, "CFDVersion")
                    Me.cboPSECFDI.DataBindings.Add("SelectedIndex", Me.oConfiguracionGeneral, "USOSAT")
                    Me.cboCFDVersion.DataBindings.Add("SelectedIndex", Me.oConfiguracionGeneral, "ClaveAutDias")

                    Me.cboCFDVersion.DataBindings.Add("EditValue", Me.oConfiguracionGeneral, "bNotIncNewCFDI")
                    Me.chkUsoCFDI.DataBindings.Add("EditValue", Me.oConfiguracionGeneral, "UsoCFDi")
                    Me.chkUsoConcepto.DataBindings.Add("EditValue", Me.oConfiguracionGeneral, "UsoConcepto")

                    Me.chkImportarPrefacturas.DataBindings.Add("EditValue", Me.oConfiguracionGeneral, "ImportProcessPrefacturas")
                    Me.cboPSECFDI.DataBindings.Add("SelectedIndex", Me.oConfiguracionGeneral, "FormaPagoSAT")
                    Me.cboImportProcessPrefacturas.DataBindings.Add("SelectedIndex", Me.oConfiguracionGeneral, "VersionCEP")

                    ' Now reads the local clock. When the year test passes, the layout item oa is
                    ' forced to Always visible. Otherwise it keeps whatever visibility it already
                    ' had.
                    If Now.Year >= 2012 Then
                        Me.oa.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                    End If
                    'Agregando validacion de dereho de CFDI
                    Me.chkUsoCFDI.DataBindings.Add("SelectedIndex", Me.oConfiguracionGeneral, "DerechosCFDi")

                Catch ex As Exception
                    ' An exception at any earlier step stops the remaining steps, but combo items
                    ' and bindings already added stay in place. The form stays open, and only the
                    ' exception's message text is shown.
                    MessageBox.Show(String.Format("Fallo al intentar cargar el formulario. [{0}]", ex.Message))
                Finally
                    ' Finally runs on both paths. The status message is cleared and the cursor
                    ' restored, and bEnableEvents is set back to True even when loading failed.
                    Me.SetProgramMessage(String.Empty)
                    Me.bEnableEvents = True
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End If


    End Sub

    ''' <summary>
    ''' This only closes the form. Nothing in this method writes oConfiguracionGeneral back.
    ''' </summary>
    Private Sub _Save(ByVal sender As System.Object,
                      ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

        ' Close is the only action here. Whatever the bindings wrote into oConfiguracionGeneral
        ' while the form was open stays in that object and is not passed to CLS_GeneralConfigBAL.
        Me.Close()

    End Sub


#End Region

End Class
