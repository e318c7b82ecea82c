Imports LORVAVEX.PROCNASA
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.ModEnums
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions

''' <summary>The hotel pre-invoice edition (002's xFEC500211) over a pre-invoice of an OnQ series book, on the stand-in.</summary>
Public Class xFEC500211Tests

    ''' <summary>A book with the given header (E) and detail (D) fields, as name:type (TEXTO, NUMERO, FECHA).</summary>
    Private Shared Sub VerifyBook(ByVal BookName As String, ByVal ParamArray Fields() As String)
        Dim Template As New CLS_Template With {.Version = "1.0.0.0", .Description = BookName, .Fields = New CLS_Template_Field_Collection}
        For Each Field As String In Fields
            Dim Parts() As String = Field.Split(":"c)
            Template.Fields.Add(New CLS_Template_Fields With {.SectionType = Parts(0)(0), .FieldName = Parts(1), .FieldType = Parts(2), .Description = Parts(1), .Length = 200, .Width = 100})
        Next
        Call New CLS_Book().VerifyBookStruct(New CLS_BookStructure("Facturak", New CLS_BookInfo With {.Name = BookName, .Description = BookName, .Status = 0}, BookName, Template), False)
    End Sub

    ''' <summary>F06: the edited customer data of a pre-invoice are saved to its document, with the use of CFDI of a named customer, outside the OnQ import mode too.</summary>
    <Fact>
    Public Sub EditedPreInvoiceIsSavedToItsDocument()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Connection As String = [GLOBAL].CONFIG.SystemConnectionString
        Call New CLS_Book().VerifyBookStruct(Interfaces.CLS_GalbedexOnQBAL.GetBookStructure("Facturak"), False)
        If New Interfaces.CLS_GalbedexOnQBAL().GetDocumentId() <= 0 Then
            Functions.InsertinBook(Interfaces.CLS_GalbedexOnQBAL.BookName, New List(Of CLS_FieldValues) From {New CLS_FieldValues("IVAPorcentaje", 16D, FieldType.decimal_data),
                                   New CLS_FieldValues("ISHPorcentaje", 3D, FieldType.decimal_data), New CLS_FieldValues("EditarDetalle", 1D, FieldType.decimal_data)}, Nothing, Connection)
        End If
        Dim Clientes As New CLS_ClienteBAL
        If Clientes.GetClienteByRfc("AAA010101AAA") Is Nothing Then Clientes.Save(New CLS_ClienteInfo With {.Rfc = "AAA010101AAA", .RazonSocial = "Huésped", .RegimenFiscalReceptor = "612"})
        For Each Catalogo As String In {"CFDIMetodoPago", "CFDIFormaPago", "CFDIUsoCfdi"}
            VerifyBook(Catalogo, "E:Clave:TEXTO", "E:Descripcion:TEXTO")
        Next
        Dim Texts As String() = {"RFC", "NombreComercial", "RazonSocial", "RegimenFiscalReceptor", "CondicionesPago", "UsoCFDI", "NumCtaPago", "Calle", "Colonia", "NoExterior",
                                 "NoInterior", "Municipio", "Estado", "Pais", "CodigoPostal", "Observaciones", "Observaciones2", "Observaciones3", "Observaciones4", "Observaciones5",
                                 "Email", "FormaDePago", "MetodoDePago", "ClaveCliente", "PeriodicidadSAT", "MesesSAT", "AnioSAT", "ExportacionSAT", "NoDeOrden"}
        Dim Numbers As String() = {"ISHimporte", "TOT_Importe", "IVACalculado", "TotalAPagar", "ExtraNumerico1", "ExtraNumerico2", "ExtraNumerico3", "Descuento"}
        VerifyBook("eFact_SHOTT09", Texts.Select(Function(f) "E:" & f & ":TEXTO").Concat(Numbers.Select(Function(f) "E:" & f & ":NUMERO")).Concat(
                   {"E:fha_cambio:FECHA", "D:ClaveProdServ:TEXTO", "D:Descripcion:TEXTO", "D:ClaveUnidad:TEXTO", "D:ObjetoImpuesto:TEXTO", "D:Medida:TEXTO", "D:ObservacionesDET:TEXTO",
                    "D:Cantidad:NUMERO", "D:ValorUnitario:NUMERO", "D:Importe:NUMERO", "D:ExtraNumericoDET1:NUMERO"}).ToArray())
        Dim Header As New List(Of CLS_FieldValues) From {New CLS_FieldValues("RFC", "AAA010101AAA"), New CLS_FieldValues("RazonSocial", "Huésped"), New CLS_FieldValues("UsoCFDI", "S01"),
                                                        New CLS_FieldValues("Observaciones4", "14/12/2026"), New CLS_FieldValues("Observaciones5", "15/12/2026")}
        Header.AddRange(Numbers.Select(Function(f) New CLS_FieldValues(f, 0D, FieldType.decimal_data)))
        Dim Detail As New List(Of List(Of CLS_FieldValues)) From {New List(Of CLS_FieldValues) From {New CLS_FieldValues("Descripcion", "Hospedaje"),
                                                                 New CLS_FieldValues("Cantidad", 1D, FieldType.decimal_data), New CLS_FieldValues("Importe", 1000D, FieldType.decimal_data)}}
        Dim NumDoc As Integer = Functions.InsertinBook("eFact_SHOTT09", Header, Detail, Connection)
        Dim Book As CLS_BookInfo = New CLS_Book().GetBook("eFact_SHOTT09")

        Dim GeneralConfig = CLS_GeneralConfigBAL.LoadGeneralConfiguracion()
        Dim Process As Integer = GeneralConfig.ImportProcessPrefacturas
        GeneralConfig.ImportProcessPrefacturas = 0
        Call New CLS_GeneralConfigBAL().Save(GeneralConfig)
        Try
            Using Screen As New xFEC500211 With {.OperationInfo = New CLS_OperacionInfo With {.BookId = Book.Id, .Id = NumDoc, .FolioSerie = "HOTT"}}, Answers As New xFoliosTests.Answers
                Screen.Show()
                ' The window manager of the test display does not activate windows: the form is told it is, as on screen.
                GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Screen, {EventArgs.Empty})
                Application.DoEvents()
                Assert.Equal("", String.Join("|", Answers.Texts))
                Assert.Equal("Huésped", xFoliosTests.Part(Screen, "TextEditRazonSocial").Text)
                xFoliosTests.Part(Screen, "TextEditRazonSocial").Text = "Huésped Corregido"
                xFoliosTests.Part(Screen, "SaveBarLargeButtonItem").PerformClick()
                Application.DoEvents()
                Assert.Contains("Información grabada correctamente.", Answers.Texts)
            End Using
        Finally
            GeneralConfig.ImportProcessPrefacturas = Process
            Call New CLS_GeneralConfigBAL().Save(GeneralConfig)
        End Try
        Dim Saved As DataRow = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(String.Format("select RazonSocial, UsoCFDI from {0} where NUM_DOC = {1}", Book.HeaderTableName, NumDoc), Connection).Rows(0)
        Assert.Equal({"Huésped Corregido", "G03"}, {CStr(Saved("RazonSocial")).Trim(), CStr(Saved("UsoCFDI")).Trim()})
        Assert.Equal("Huésped Corregido", Clientes.GetClienteByRfc("AAA010101AAA").RazonSocial)
    End Sub

End Class
