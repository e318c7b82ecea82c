' Runs a form that watches an input folder for payroll files and records matching CSV pairs. On
' load it builds the shared global configuration if needed, reads the interface folder settings,
' shows the input and output paths, and points the watcher at the input folder. The toolbar
' buttons start and stop the watcher, so Load must have set the folder before the start button is
' used. When a file is created, the handler looks for two companion CSV files with the same base
' name and saves a record through CLS_FileInfoBAL when both exist. Errors and watcher messages are
' written to the Windows Application event log.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports LORVAVEX.PROCNASA.Funciones
Imports System.Xml.Serialization

Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.WinForms
Imports LORVAVEX.PROCNASA.Constantes
Imports LORVAVEX.PROCNASA.Constantes.GLOBALES

Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.PROCNASA.DataLayer

Public Class xFEC650010
    Inherits LORVAVEX.MINETRA.WinForms.MinetraGeneralXtraForm

    ''' <summary>
    ''' Declared WithEvents so the FileCreated and FileWatchError handlers below receive its events.
    ''' </summary>
    Private WithEvents CLS_FileSystemWatcherBAL1 As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_FileSystemWatcherBAL()
    Private conf As CLS_ConfiguracionInfo
    Dim ConnectionString As String

    ''' <summary>
    ''' Set only during Load from the interface configuration and mirrored into the text boxes.
    ''' </summary>
    Private _pathIn, _pathOut As String

    Public Property PathIn() As String
        Get
            Return _pathIn
        End Get
        Set(ByVal value As String)
            Me._pathIn = value
        End Set
    End Property

    Public Property PathOut() As String
        Get
            Return _pathOut
        End Get
        Set(ByVal value As String)
            Me._pathOut = value
        End Set
    End Property

    Private Sub xFrmConfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim CLS_ConfiguracionBAL As CLS_ConfiguracionBAL
        Dim oper As String = "Obteniendo configuracion"

        Try

            LogException(p.a(-2138240707), EventLogEntryType.Information)
            oper = "Obteniendo el nombre del archivo encabezado"

            ' The shared configuration is rebuilt only when it is missing or its system connection
            ' string is blank, so an already loaded instance is reused.
            If LORVAVEX.PROCNASA.GLOBAL.CONFIG Is Nothing OrElse LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString.Trim() = String.Empty Then
                LORVAVEX.PROCNASA.GLOBAL.CONFIG = New CLS_Config99("SOFTHATI")
                With LORVAVEX.PROCNASA.GLOBAL.CONFIG
                    .Read()
                    ' Copies the connection strings that Read loaded into the CONN_STRING fields.
                    .CONN_STRING_SIST = .EstuderConnectionString
                    .CONN_STRING_PASS = .PassConnectionString
                    .CONN_STRING_BOOK = .SystemConnectionString
                End With
            End If

            oper = "Obteniendo la configuracion de carpetas de cada interfase"
            CLS_ConfiguracionBAL = New CLS_ConfiguracionBAL()
            conf = CLS_ConfiguracionBAL.LoadConfiguracionInterfase()

            oper = "Llenado y mostrar los datos de las rutas de carpetas"
            Me.PathIn = conf.InputDirectory
            Me.PathOut = conf.OutputDirectory
            ' The connection string is taken after the block above, so it comes from the
            ' configuration built here when none was loaded before.
            ConnectionString = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString

            Me.txtRutaSalida.Text = Me.PathOut
            Me.txtRutaEntrada.Text = Me.PathIn

            oper = "Configurando la ruta de monitorio de carpetas"
            ' This only sets the folder to watch; nothing here starts the watcher.
            Me.CLS_FileSystemWatcherBAL1.FolderToMonitor = Me.PathIn

            CLS_EventLog.WriteToEventLog(String.Format("folder: {0} OK", Me.CLS_FileSystemWatcherBAL1.FolderToMonitor), "Monitoreo de Nominas Procesadas", EventLogEntryType.Information, 20000)

        Catch ex As Exception
            ' oper holds the name of the last step reached, and the exception is not rethrown, so
            ' the form still opens with whatever was filled in.
            LogException(String.Format("Se produjo el error al {1}:{0}.", ex.Message, oper), EventLogEntryType.[Error])
        End Try
    End Sub

#Region " Botones de Acción"

    Private Sub btnDetener_Click(Sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDetenerServicio.ItemClick
        Me.CLS_FileSystemWatcherBAL1.StopWatch()
        CLS_EventLog.WriteToEventLog("Detenido el servicio", "Ver Configuación", EventLogEntryType.Information, 20000)
        MessageBox.Show("Detenido el servicio")
    End Sub

    ''' <summary>
    ''' Both the start button and the load-files button start the watcher.
    ''' </summary>
    Private Sub btnIniciar_Click(Sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnIniciarServicio.ItemClick, btnCargarArchivos.ItemClick
        Me.CLS_FileSystemWatcherBAL1.StartWatch()
        CLS_EventLog.WriteToEventLog("Iniciando el servicio", "Ver Configuación", EventLogEntryType.Information, 20000)
        MessageBox.Show("Iniciando el servicio")
    End Sub
#End Region

#Region "Monitoreo Directorios"
    Private Sub CLS_FileSystemWatcherBAL1_FileCreated(ByVal e As System.IO.FileSystemEventArgs) Handles CLS_FileSystemWatcherBAL1.FileCreated
        Dim carpeta As String
        Dim oper As String = "Obteniendo configuracion"

        Try

            oper = "Obteniendo el nombre del archivo encabezado"

            ' The folder returned here is joined directly to the file name below, with no
            ' separator added.
            carpeta = LORVAVEX.PROCNASA.Funciones.mod_path_(Path.GetDirectoryName(e.FullPath))

            ' For a created file "nomina01.txt", the names looked for are "nomina01_IMP.csv" and
            ' "nomina01_DET.csv" in the same folder. If the created file is "nomina01_IMP.csv",
            ' the names become "nomina01_IMP_IMP.csv" and "nomina01_IMP_DET.csv".
            Dim nameFile As String = Path.GetFileNameWithoutExtension(e.Name)

            Dim ruta1 As String = String.Format("{0}{1}_IMP.csv", carpeta, nameFile)
            Dim ruta2 As String = String.Format("{0}{1}_DET.csv", carpeta, nameFile)

            Dim fi1 As New IO.FileInfo(ruta1)
            Dim fi2 As New IO.FileInfo(ruta2)

            oper = "Obteniendo la configuracion de carpetas de cada interfase"

            ' If either file is absent, nothing is saved and nothing is logged.
            If fi1.Exists And fi2.Exists Then

                Dim info = New CLS_FileInfo()
                info.FileName = nameFile
                info.FileEncabezado = ruta1
                info.FileDetalle = ruta2
                ' The record starts as unprocessed, with zero IDs and the current time.
                info.IsProcessed = False
                info.OperationID = 0
                info.ComprobanteID = 0
                info.Fecha = DateTime.Now
                oper = "Llenado y mostrar los datos de las rutas de carpetas"
                Dim fileInfoBAL As New CLS_FileInfoBAL()
                fileInfoBAL.Save(info)

                oper = "Configurando la ruta de monitorio de carpetas"

            End If

        Catch ex As Exception
            LogException(String.Format("Se produjo el error al {1}:{0}.", ex.Message, oper), EventLogEntryType.[Error])
        End Try
    End Sub

    ''' <summary>
    ''' Messages from the watcher's FileWatchError event are logged as Information entries, trimmed
    ''' and prefixed.
    ''' </summary>
    Private Sub LogMessage(ByVal message As String) Handles CLS_FileSystemWatcherBAL1.FileWatchError
        LogException(String.Format("Cambios en la config: {0}", message.Trim()), EventLogEntryType.Information)
    End Sub

    Private Sub LogException(ByVal message As String, ByVal eventlogtyp As EventLogEntryType)
        Using oLog As New EventLog

        Const sSource As String = "ProcesoNominas"

        ' The source is registered in the Application log the first time it is needed, before any
        ' entry is written.
        If Not EventLog.SourceExists(sSource) Then
            System.Diagnostics.EventLog.CreateEventSource(sSource, "Application")
        End If

        oLog.Source = sSource

        oLog.WriteEntry(message, eventlogtyp)
        End Using

    End Sub

#End Region

End Class
