''' <summary>
''' MainForm
''' </summary>
Partial Public Class MainForm
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private bEnableEvents As Boolean = True
    Private Operation As String = String.Empty
    Private Series As String = String.Empty

#Region "Constructores"
    ''' <summary>
    ''' Inicializa una instancia de la clase <see cref="MainForm"/> (Form).
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer added no container components, and when
        ' disposing is False, managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case so the base form still frees its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
