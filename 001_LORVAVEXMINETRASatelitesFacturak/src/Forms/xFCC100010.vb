' Edits the automatic-cancellation settings in a CLS_CancelacionConfig_Info: a list of daily run
' times plus retry, attempt, interval and on/off values. On load, the info object is copied into
' the controls. It comes from the caller or is read through CLS_CancelacionConfig_BAL. The times
' go into the dtHoras table that backs the grid. Adding, removing and editing times changes only
' that table, and both the add button and row validation reject duplicate times. Saving copies the
' controls back into the same info object, stores it and closes the form.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Base
Imports LORVAVEX.MINETRA.WinForms.Common
Imports DevExpress.XtraGrid.Columns
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.HelperLayer

Namespace Forms
Public Class xFCC100010
    ''' <summary>
    ''' Backs the times grid. Its single DateTime column "Horas" is created in FillControls, so that
    ''' must run before any row is added.
    ''' </summary>
    Private dtHoras As New DataTable
    Private HoraGridCheckMarksSelection As GridCheckMarksSelection
    Private CancelacionConfigBAL As New CLS_CancelacionConfig_BAL
    ''' <summary>
    ''' The caller can set this before the form loads to edit an existing object. Saving writes into
    ''' this same instance.
    ''' </summary>
    Public Property CancelacionConfigInfo As CLS_CancelacionConfig_Info

    Private Sub xFNC100010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            FormNameBarStaticItem.Caption = Name 'Fill the name of the form
            ' Opened alone (not from the monitor), it shows the saved configuration.
            If CancelacionConfigInfo Is Nothing Then CancelacionConfigInfo = CancelacionConfigBAL.LoadConfiguration()
            FillControls()
        Catch ex As Exception
            ' Errors raised in FillControls arrive prefixed with its name, so the message reads
            ' "xFNC100010_Load: FillControls: ...".
            MessageBox.Show(String.Format("xFNC100010_Load: {0}", ex.Message), "Información!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub


    Private Sub GuardarBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles GuardarBarButtonItem.ItemClick
        Try
            ' FormIsValid returns True in every case, so each click reads, stores and closes.
            If FormIsValid() Then
                ReadControls()
                CancelacionConfigBAL.SaveConfiguration(CancelacionConfigInfo)
                MessageBox.Show("Configuración guardada correctamente", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("GuardarBarButtonItem_ItemClick: {0} ", ex.Message))
        End Try
    End Sub

    Private Sub AgregarSimpleButton_Click(sender As Object, e As EventArgs) Handles AgregarSimpleButton.Click

        Dim NumeroRegistros As Integer = 0

        ' Counts the rows whose time, in long time format, equals the editor text. Any count above
        ' zero blocks the add.
        For Each ROW As DataRow In dtHoras.Rows
            Dim HoraNumerica As DateTime
            DateTime.TryParse(ROW.Item("horas"), HoraNumerica)

            If (HoraNumerica.ToLongTimeString = HoraDiariaTimeEdit.Text) Then
                NumeroRegistros += 1
            End If

        Next

        If (NumeroRegistros = 0) Then
            ' The text is converted to the DateTime column type, so the stored value carries a
            ' date as well as the time. Only the time part is compared or saved.
            dtHoras.Rows.Add(HoraDiariaTimeEdit.Text)
            HorasGridControl.DataSource = dtHoras
        Else
            MessageBox.Show("La hora ya ha sido agregada!", "Información!", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub


    Private Sub QuitarHoraSimpleButton_Click(sender As Object, e As EventArgs) Handles QuitarHoraSimpleButton.Click
        Dim rows As Integer() = GridView1.GetSelectedRows()
        If rows IsNot Nothing AndAlso rows.Count > 0 Then
            ' Deleting through the view removes the rows from dtHoras, its data source, so
            ' ReadControls no longer sees them.
            GridView1.DeleteSelectedRows()
        Else
            MessageBox.Show("Debe seleccionar una hora para eliminar!", "Información!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

#Region "Methods"
    Private Sub FillControls()
        Try

            dtHoras.Columns.Add("Horas", GetType(DateTime))
            GridView1.Columns("Horas").ColumnEdit = RepositoryItemTimeEdit

            ' DailyHour holds times separated by "|". Empty pieces, such as those from an empty
            ' string or a trailing separator, are skipped.
            For Each ROW As String In CancelacionConfigInfo.DailyHour.Split("|"c)
                If (ROW <> "") Then
                    dtHoras.Rows.Add(ROW)
                End If
            Next
            HorasGridControl.DataSource = dtHoras

            ' Only the Minute component of TimeAttemp is shown, so the retry value round-trips for
            ' 0 to 59 minutes. A saved 75 becomes 01:15 and reloads as 15.
            ReintentosCSpinEdit.Value = CancelacionConfigInfo.TimeAttemp.Minute
            AttempsSpinEdit.Value = CancelacionConfigInfo.Attemps
            TimeIntervalSpinEdit.Value = CancelacionConfigInfo.TimeInterval
            AutomaticEnabledCheckEdit.Checked = CancelacionConfigInfo.AutomaticEnabled
            AutomaticCancelCheckEdit.Checked = CancelacionConfigInfo.AutomaticCancel
        Catch ex As Exception
            Throw New Exception(String.Format("FillControls: {0} ", ex.Message))
        End Try
    End Sub

    Private Sub ReadControls()
        Try
            Dim dailyHourConfig As String = ""
            Dim fechaHoraConfig = New DateTime
            ' Joins each row's time with "|" in the current culture's long time format. For
            ' example, rows at 8:00 and 14:30 give "08:00:00|14:30:00" under a 24-hour culture,
            ' and no rows give an empty string.
            For Each ROW As DataRow In dtHoras.Rows
                Date.TryParse(ROW.Item("Horas"), fechaHoraConfig)
                If dailyHourConfig Is "" Then
                    dailyHourConfig = fechaHoraConfig.ToLongTimeString
                Else
                    dailyHourConfig &= "|" & fechaHoraConfig.ToLongTimeString
                End If

            Next

            ' Stores the retry minutes as an offset from DateTime's minimum value, which
            ' FillControls reads back through Minute.
            CancelacionConfigInfo.TimeAttemp = New DateTime().AddMinutes(Convert.ToDouble(ReintentosCSpinEdit.Value))
            CancelacionConfigInfo.DailyHour = dailyHourConfig
            CancelacionConfigInfo.Attemps = Convert.ToInt32(AttempsSpinEdit.Value)
            CancelacionConfigInfo.AutomaticEnabled = AutomaticEnabledCheckEdit.Checked
            CancelacionConfigInfo.TimeInterval = Convert.ToInt32(TimeIntervalSpinEdit.Value)
            CancelacionConfigInfo.AutomaticCancel = AutomaticCancelCheckEdit.Checked
        Catch ex As Exception
            Throw New Exception(String.Format("ReadControls: {0}", ex.Message))
        End Try
    End Sub
    Function FormIsValid() As Object
        Try

            Return True
        Catch ex As Exception
            Throw New Exception(String.Format("FormIsValid: {0} ", ex.Message))
        End Try
    End Function
#End Region


    Private Sub RepositoryItemTimeEdit_FormatEditValue(sender As Object, e As ConvertEditValueEventArgs) Handles RepositoryItemTimeEdit.FormatEditValue
        Dim date1 As DateTime
        ' Shows the cell in long time format. Values that do not parse keep the grid's default
        ' display.
        If DateTime.TryParse(e.Value, date1) Then
            e.Value = date1.ToLongTimeString
            e.Handled = True
        End If
    End Sub

    Private Sub GridView1_ValidateRow(sender As Object, e As ValidateRowEventArgs) Handles GridView1.ValidateRow
        Dim date1 As DateTime
        Dim NumeroRegistros As Integer = 0
        DateTime.TryParse(GridView1.GetRowCellValue(e.RowHandle, "Horas"), date1)
        Dim date2 As DateTime
        ' The edited row is itself in dtHoras and counts once, so more than one match means
        ' another row has the same time. Dates are ignored, and only the long time strings are
        ' compared.
        For Each ROW As DataRow In dtHoras.Rows
            DateTime.TryParse(ROW.Item("Horas"), date2)
            If (date2.ToLongTimeString = date1.ToLongTimeString) Then
                NumeroRegistros += 1
            End If
        Next

        If (NumeroRegistros > 1) Then
            e.ErrorText = String.Format("La hora {0} ya ha sido agregada!", date1.ToLongTimeString)
            e.Valid = False
        End If

    End Sub
End Class
End Namespace
