' Handles the Navision XML interface: the configuration book definition, a configuration loader,
' and an import that turns one XML invoice file into a saved operation. A caller gets a
' CLS_XMLNavisionInfo from LoadGeneralConfiguracion and passes it, along with each file, to
' ImportXMLMGARZA. That method reads the Invoice and Lines tables, builds the header from the
' first Invoice row and the configuration, and adds one detail per line. It then saves through
' CLS_OperacionBAL and moves the file into a folder for the month and series under the output
' directory. Import failures are not rethrown; the file goes to an error folder and a message is
' posted through MOD_Interfase.
Imports System.Xml
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Interfaces
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.Interfaces
Imports LORVAVEX.PROCNASA
Imports System.Windows.Forms
Imports System.IO

Namespace BusinessLayer.Interfaces
Public Class CLS_XMLNavisionBAL
    ''' <summary>
    ''' Book name, also used as the template description in GetBookStructure.
    ''' </summary>
    Public Const BookName As String = "NavisionCfg"
    ''' <summary>
    ''' Set only by LoadGeneralConfiguracion, which replaces it on every call.
    ''' </summary>
    Private m_ConfigurationNavisionDAO As CLS_XMLNavisionDAO
    Private dtCatalagoProductos As DataTable

    ''' <summary>
    ''' Returns a new collection of nine fields on every call. The first seven are mandatory, and
    ''' all of them except Serie carry a default value. The two directory fields are optional, sit
    ''' further right (Coord_X 25) and are wider (Width 500, Length 1000).
    ''' </summary>
    Public Shared Function GetFieldCollectionStructure() As CoreFoundation.eBook.BusinessLayer.CLS_Template_Field_Collection

        Try

            Dim info As New CoreFoundation.eBook.BusinessLayer.CLS_Template_Field_Collection

            With info
                .Add(
                    New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With
                    {
                        .Coord_X = 5,
                        .Coord_Y = 5,
                        .DefaultValue = 1,
                        .Description = "Id Sucursal",
                        .Documentation = "Establece el id de la sucursal a utilizar para la interfaz.",
                        .FieldName = "SucursalId",
                        .FieldType = "NUMERO",
                        .isMandatory = True,
                        .Length = 50,
                        .Letter = "A",
                        .Read_Only = False,
                        .SectionType = "E"c,
                        .TabIndex = 0
                    })

                .Add(
                    New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With
                    {
                        .Coord_X = 5,
                        .Coord_Y = 25,
                        .Description = "Serie",
                        .Documentation = "Establece la serie que se utilizará en la interfaz.",
                        .FieldName = "Serie",
                        .FieldType = "TEXTO",
                        .isMandatory = True,
                        .Length = 50,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "E"c,
                        .TabIndex = 5
                    })


                .Add(
                    New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With
                    {
                        .Coord_X = 5,
                        .Coord_Y = 45,
                        .DefaultValue = "30 Dias",
                        .Description = "Condiciones Pago",
                        .Documentation = "Establece las condiciones de pago otorgadas para este cliente.",
                        .FieldName = "CondicionesPago",
                        .FieldType = "TEXTO",
                        .isMandatory = True,
                        .Length = 50,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "E"c,
                        .TabIndex = 10
                    })

                .Add(
                    New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With
                    {
                        .Coord_X = 5,
                        .Coord_Y = 65,
                        .DefaultValue = "Pago en una sola exhibición",
                        .Description = "Forma de Pago",
                        .Documentation = "Establece la forma en la cual se realizará el pago de esta factura.",
                        .FieldName = "FormaPago",
                        .FieldType = "TEXTO",
                        .isMandatory = True,
                        .Length = 50,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "E"c,
                        .TabIndex = 15
                    })

                .Add(
                    New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With
                    {
                        .Coord_X = 5,
                        .Coord_Y = 85,
                        .DefaultValue = "Efectivo",
                        .Description = "Metodo de Pago",
                        .Documentation = "Establece el método de pago que se utilizará para pagar esta factura.",
                        .FieldName = "MetodoPago",
                        .FieldType = "TEXTO",
                        .isMandatory = True,
                        .Length = 50,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "E"c,
                        .TabIndex = 20
                    })

                ' The documentation calls this a percentage, so the default 3 is meant as 3
                ' percent.
                .Add(
                    New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With
                    {
                        .Coord_X = 5,
                        .Coord_Y = 105,
                        .DefaultValue = "3",
                        .Description = "ISH Porciento",
                        .Documentation = "Establece el porcentaje de impuesto sobre hospedaje que se utilizará en esta interface.",
                        .FieldName = "ISHPorciento",
                        .FieldType = "NUMERO",
                        .isMandatory = True,
                        .Length = 50,
                        .Letter = "B",
                        .Read_Only = False,
                        .SectionType = "E"c,
                        .TabIndex = 25
                    })

                .Add(
                    New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With
                    {
                        .Coord_X = 5,
                        .Coord_Y = 125,
                        .DefaultValue = "1",
                        .Description = "Paridad",
                        .Documentation = "Establece el tipo de cambio a utilizar en esta interface.",
                        .FieldName = "Paridad",
                        .FieldType = "NUMERO",
                        .isMandatory = True,
                        .Length = 50,
                        .Letter = "C",
                        .Read_Only = False,
                        .SectionType = "E"c,
                        .TabIndex = 30
                    })

                ' Optional in the book, but the import builds its output and error paths from the
                ' configured output directory.
                .Add(
                    New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With
                    {
                        .Coord_X = 25,
                        .Coord_Y = 145,
                        .Description = "Directorio de Entrada",
                        .Documentation = "Directorio donde se almacenan los XML a procesar por la interfaz",
                        .FieldName = "DirectorioDeEntrada",
                        .FieldType = "TEXTO",
                        .isMandatory = False,
                        .Length = 1000,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "E"c,
                        .TabIndex = 50,
                        .Width = 500
                    })

                .Add(
                    New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields With
                    {
                        .Coord_X = 25,
                        .Coord_Y = 165,
                        .Description = "Directorio de Salida",
                        .Documentation = "Directorio donde se depositan los archivos XML procesados",
                        .FieldName = "DirectorioDeSalida",
                        .FieldType = "TEXTO",
                        .isMandatory = False,
                        .Length = 1000,
                        .Letter = "",
                        .Read_Only = False,
                        .SectionType = "E"c,
                        .TabIndex = 50,
                        .Width = 500
                    })
            End With

            Return info

        Catch ex As Exception
            ' As in GetBookStructure, the message gets a method-name prefix and the original
            ' exception object is dropped.
            Dim sError As String = String.Format("CLS_XMLNavisionBAL.GetFieldCollection: {0}", ex.Message)
            Console.WriteLine(sError)
            Throw New Exception(sError)
        End Try

    End Function


    ''' <summary>
    ''' Builds the book the same way as the Brarara interface: a header with both folios at 1,
    ''' Enabled status and the session user, plus a template filled from
    ''' GetFieldCollectionStructure.
    ''' </summary>
    Public Shared Function GetBookStructure(AssemblyName As String) As CoreFoundation.eBook.BusinessLayer.CLS_BookStructure

        Try

            Dim InfoDesc As String = "Book para almacenar la configuración de la interfaz con XML de Navision"
            Dim bkInfo As New CoreFoundation.eBook.EntityObjects.CLS_BookInfo

            With bkInfo


                .ActualFolio = 1
                .InitialFolio = 1
                ' Needs gUsuario to hold a logged-in user; otherwise the failure goes to the Catch
                ' below.
                .LastUser = gUsuario.Login
                .Name = BookName
                .Description = "Confiuguración Interfaz Navision"

                .Status = CoreFoundation.eBook.EntityObjects.CLS_BookInfo.eStatus.Enabled
            End With

            Dim TemplateInfo As New CoreFoundation.eBook.BusinessLayer.CLS_Template

            With TemplateInfo
                'El nombre de la plantilla tiene que ser el mismo del libro
                .Description = BookName
                .Fields = GetFieldCollectionStructure()

            End With

            Dim value As New CoreFoundation.eBook.BusinessLayer.CLS_BookStructure(AssemblyName, bkInfo, InfoDesc, TemplateInfo)

            Return value

        Catch ex As Exception
            Dim sError As String = String.Format("CLS_XMLNavisionBAL.GetBookStructure: {0}", ex.Message)
            Console.WriteLine(sError)
            Throw New Exception(sError)
        End Try
    End Function

    ''' <summary>
    ''' Creates a new DAO on each call and returns its document id.
    ''' </summary>
    Public Function GetDocumentId() As Integer

        Dim DAO As New CLS_XMLNavisionDAO
        Return DAO.GetDocumentId

    End Function

    ''' <summary>
    ''' Keeps the new DAO in m_ConfigurationNavisionDAO and returns its NavisionConfiguration, which
    ''' is what ImportXMLMGARZA expects as its second argument.
    ''' </summary>
    Public Function LoadGeneralConfiguracion() As CLS_XMLNavisionInfo
        m_ConfigurationNavisionDAO = New CLS_XMLNavisionDAO
        Return m_ConfigurationNavisionDAO.NavisionConfiguration

    End Function

    ''' <summary>
    ''' Imports one XML file as one invoice. NavisionConfigInfo must already be loaded, because the
    ''' payment terms, branch, series and output directory are all read from it here.
    ''' </summary>
    Public Sub ImportXMLMGARZA(fileInfo As IO.FileInfo,
                               NavisionConfigInfo As CLS_XMLNavisionInfo)
        Dim dtDatos As New DataTable
        Dim dtDetalle As New DataTable

        Try



            ' A zero-length file skips parsing and leaves dtDatos as an empty table, so the header
            ' step below fails on Rows(0) and the Catch moves the file to the error folder.
            If fileInfo IsNot Nothing _
                AndAlso
            fileInfo.Length > 0 Then
                Dim fi As New IO.FileInfo(fileInfo.FullName)
                Dim dataSet As New DataSet
                ' InferTypedSchema types the columns from their content, and repeating XML
                ' elements become tables named after them, which is why Invoice and Lines are
                ' fetched by name.
                dataSet.ReadXml(fi.FullName, XmlReadMode.InferTypedSchema)

                If dataSet IsNot Nothing _
               AndAlso
               dataSet.Tables.Count > 0 Then
                    ' If the XML has no element with that name the lookup yields Nothing, and the
                    ' first use below raises an error that the Catch handles.
                    dtDatos = dataSet.Tables("Invoice")
                    dtDetalle = dataSet.Tables("Lines")
                End If

            End If


            Dim InfoFactura As New CLS_OperacionInfo
            With InfoFactura
                .FechaFactura = Now
                .FormaPago = NavisionConfigInfo.FormaPago
                .CondicionesPago = NavisionConfigInfo.CondicionesPago
                .MetodoPago = NavisionConfigInfo.MetodoPago
                ' Only the first Invoice row is read; any further rows in the same file are
                ' ignored.
                .Moneda = CStr(dtDatos.Rows(0).Item("currencyID"))
                .Paridad = 1
                .NumeroControl = dtDatos.Rows(0).Item("referencenumber").ToString
                .NumeroOrden = dtDatos.Rows(0).Item("sellToPersonalaccountID").ToString
                Dim TipoCompBAL As New CLS_TipoComprobanteBAL
                ' Loads the voucher type with key F, then sets Descripcion on the returned object
                ' to F.
                .TipoComprobante = TipoCompBAL.GetTipoComprobanteByClave("F")
                .TipoComprobante.Descripcion = "F"
                Dim SucursalBAL As New CLS_SucursalBAL
                .Sucursal = SucursalBAL.GetSucursal(NavisionConfigInfo.Sucursal)
                Dim SerieBAL As New CLS_SerieBAL
                .Serie = SerieBAL.GetSeriesBySerie(NavisionConfigInfo.Serie)
                ' ExpedidoEn refers to the same branch object that was just loaded into Sucursal.
                .ExpedidoEn = .Sucursal
                ' Stores the source file name in Observaciones1 so the operation can be traced
                ' back to its XML.
                .Observaciones1 = fileInfo.Name

                Dim Detalleinfo As CLS_OperacionDetalleInfo

                ' Cleared so the detail list holds only this file's lines.
                .Detalle.Clear()

                If dtDetalle IsNot Nothing _
               AndAlso
              dtDetalle.Rows.Count > 0 Then
                    ' Each Lines row becomes one detail; quantity and amountForeignCurrency must
                    ' convert to Decimal, or the import ends in the Catch.
                    For Each dr As DataRow In dtDetalle.Rows

                        Detalleinfo = New CLS_OperacionDetalleInfo
                        With Detalleinfo
                            .Cantidad = CDec(dr("quantity"))
                            ' Joins Type and accountID, e.g. Type Room and accountID 4000 give
                            ' "Room, 4000".
                            .Descripcion = String.Format("{0}, {1}",
                                    dr("Type"),
                                    dr("accountID"))
                            .ValorUnitario = CDec(dr("amountForeignCurrency"))
                            ' Importe is Cantidad multiplied by ValorUnitario. For example,
                            ' quantity 2 with amount 150 gives ValorUnitario 150 and Importe 300.
                            .Importe = .Cantidad * .ValorUnitario
                            ' Every imported line gets the same fixed unit.
                            .Unidades = "Servicio"
                        End With
                        InfoFactura.Detalle.Add(Detalleinfo)

                        'MINETRA-241 Al factura traiga el subtotal e Iva, ya que estaba trayendo 0.00 aunque el detalle estaba ok
                        'Los subtotales son sin Iva,
                        'Según lo que se tiene borrando la partida de ISH de la factura, son dos partidas: una de Iva 16% whichi viene del Xml y .98 que se antepone en e back office
                        'INICIO MINETRA-241
                        InfoFactura.Subtotal += Detalleinfo.Importe

                        InfoFactura.TotalIva = 0
                    Next


                    'FIN MINETRA-241

                Else
                    ' With no detail rows the user sees a message box and the method returns
                    ' before saving or moving, so the file stays in its input location.
                    MessageBox.Show(String.Format("No se encontraron detalles en el archivo: {0}", fileInfo.FullName))
                    Exit Sub
                End If

                ' With TotalIva at 0 the total equals the subtotal, e.g. 450.
                .TotalImporte = .Subtotal + .TotalIva

                ' Files the operation under the book that owns the selected series.
                .BookId = .Serie.BookId

            End With

            Dim InfoFacBusiness As New CLS_OperacionBAL
            ' Saving comes before the move, so a failed save sends the file to the error folder
            ' instead of the processed one.
            InfoFacBusiness.Save(InfoFactura.Serie, InfoFactura)

            ' Directorio final del archivo
            Dim pathS As String = String.Format("{0}{1}{3}{2}",
                                                mod_path_(NavisionConfigInfo.DirectorioSalida),
                                                Format(Now, "_yyyyMM"),
                                                InfoFactura.Serie.Serie & IO.Path.DirectorySeparatorChar, IO.Path.DirectorySeparatorChar)
            ' The format takes its placeholders in the order 0, 1, 3, 2: the mod_path_ result for
            ' DirectorioSalida, a _yyyyMM month stamp, a separator, then the series name with a
            ' trailing separator. This gives a folder such as <base>_yyyyMM\<Serie>\ on Windows,
            ' which is created the first time it is needed.
            If Not Directory.Exists(pathS) Then Directory.CreateDirectory(pathS)

            Dim fFinalName As String = Path.Combine(pathS, fileInfo.Name)

            ' File.Move fails when the target already exists, so an earlier file with the same
            ' name in this folder is deleted and replaced.
            If File.Exists(fFinalName) Then File.Delete(fFinalName)

            ' Moves the source out of the input location into the folder for the month and series.
            File.Move(fileInfo.FullName, String.Format("{0}{1}", mod_path_(pathS), fileInfo.Name))

        Catch ex As Exception
            ' Errors are handled here and not rethrown, so a caller looping over files carries on
            ' with the next one; the message names the failed file.
            Dim sError As String = String.Format("ErrorImportacion: {0}: {1}", fileInfo.Name, ex.Message)
            ex = New CoreException(ex.Message, sError)
            ' Moves the failed file to the folder formed by the mod_path_ result for
            ' DirectorioSalida followed by "error".
            CoreException.CoreException_MoverArchivosImportacion_AError(fileInfo.Name, String.Format("{0}error", mod_path_(NavisionConfigInfo.DirectorioSalida)))
            ' Posts the error text through MOD_Interfase so it is reported to the user and not
            ' only logged.
            MOD_Interfase.SetNewMensaje(sError)
        End Try
    End Sub

End Class
End Namespace
