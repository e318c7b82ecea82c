Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Interfaces
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Partial Public Class CLS_OperacionDAO
    Inherits LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_BaseDataObject

    ''' <summary>
    ''' Ensures that book BookName's detail table and template TemplateId both hold every
    ''' invoice line-item field listed below. Each field gets two independent checks. If the
    ''' schema snapshot lacks the column, a column definition is queued for one ALTER TABLE at
    ''' the end. If the template has no definition under that name in section "D", one is
    ''' inserted. Existing template definitions are never updated, so changing an attribute
    ''' value below only affects templates that do not yet have the field. The function always
    ''' returns 0; the only failure it reports is the exception thrown when the ALTER TABLE
    ''' fails.
    ''' </summary>
    Private Function CheckFieldsDetails(BookName As String, TemplateId As Integer) As Integer

        ' Never changed after this line, so the function's return value is always 0.
        Dim oErr As New Integer
        ' These working variables are reused by every field block. sFieldName and sFieldDef are
        ' set at the top of each block. The blocks from ClaveProdServ to IsrRetPorcentajeDET do
        ' not assign sFieldDoc; they pass their documentation as a literal instead.
        Dim dt As DataTable
        ' sSQL first holds the version query and, at the end, the ALTER TABLE text.
        Dim sSQL As String
        Dim sFieldName As String
        Dim sFieldDef As String
        Dim sFieldDoc As String
        ' Collects the comma-separated column definitions for the single ALTER TABLE at the end.
        ' It stays empty when every column already exists in the snapshot.
        Dim sAddFields As String
        ' The CLS_DOC_GRL01 pair holds the search key and the lookup results for text template
        ' fields. The CLS_Doc_Num03 pair below does the same for numeric fields. Each block
        ' replaces the search object with a new instance before inserting, so the inserted record
        ' carries only the values set in its With block.
        Dim oTmplateField As CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
        Dim oNFTmplateField As CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
        Dim oTmpFields() As CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
        Dim oNFTmpFields() As CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
        ' Starts False, so the fields that read this flag are created hidden unless the
        ' ClaveProducto block creates its template entry earlier in the same call.
        Dim bFieldDefHide As Boolean = False
        Dim oTemplate As New CoreFoundation.eBook.DataLayer.CLS_Template
        Dim LastLetter As String = oTemplate.GetLastLetter(TemplateId)
        ' Starting empty is what lets each IIf test add the first definition without a leading
        ' comma.
        sAddFields = ""
        ' Schema snapshot taken once, before any change. Every "is the column missing" test
        ' below reads this snapshot, not the live table.
        dt = MOD_Funciones.GetDetailsTableSchema(BookName)

        'Obtiene si el motor de sql que se esta usando es menor a 2005
        sSQL = "select CAST(SERVERPROPERTY('productversion') AS VARCHAR)"
        ' Fallback used when the version query fails. 9.0 is the major version number of SQL
        ' Server 2005; this value is what SQLIsLowerThan2005 receives in that case.
        Dim sSQLServerVersion As String = "9.0"
        ' Only the version query is guarded here. Errors from the template lookups and inserts
        ' below are not caught and reach the caller before the ALTER TABLE runs.
        Try
            ' SERVERPROPERTY('productversion') returns a dotted string such as "15.0.2000.5".
            ' The query runs through the system connection string, not the Me.ConnectionString
            ' used for the ALTER at the end. The column types chosen below therefore follow
            ' the server behind the system connection. Any error is discarded and the fallback
            ' value stays.
            sSQLServerVersion = EVRERA.DataAccess.SqlHelper.ExecuteScalar(sSQL, EVRERA.GLOBAL.CONFIG.SystemConnectionString)
        Catch ex As Exception

        End Try
        ' Selects text or nvarchar(MAX) for the Codigo, Pedimento, FhaPedimento and Aduana
        ' columns. nvarchar(MAX) does not exist before SQL Server 2005.
        Dim bIsLowerThan2005 As Boolean = MOD_Funciones.SQLIsLowerThan2005(sSQLServerVersion)

        ' Nothing is checked or created when the schema could not be read, when the table has
        ' no columns, or when TemplateId is zero or negative. The function then returns 0 with
        ' no change.
        If dt IsNot Nothing AndAlso
           dt.Columns.Count > 0 AndAlso
           TemplateId > 0 Then

            'Agrega el campo ClaveProducto
            sFieldName = "ClaveProducto"
            ' The brackets let the name pass as a quoted identifier in the ALTER TABLE built
            ' at the end.
            sFieldDef = "[" & sFieldName & "] varchar(50)"
            ' An empty sFieldDoc gives the ClaveProducto template entry empty documentation.
            sFieldDoc = ""
            If dt.Columns.Contains(sFieldName) = False Then
                ' Builds one comma-separated column list for the single ALTER TABLE at the
                ' end. The first definition gets no leading comma. For example, with both
                ' columns missing the list becomes "[ClaveProducto] varchar(50), [Medida]
                ' varchar(100)". Each field name must appear only once in this method.
                ' Otherwise a column missing from the snapshot would be listed twice, and SQL
                ' Server rejects the whole statement.
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If

            ' Template fields are written through three stores. CLS_DOC_CVE02 with
            ' CLS_TemplateFieldInfo is used here, CLS_DOC_GRL01 for the text fields, and
            ' CLS_Doc_Num03 for the numeric fields. Each field's existence check uses the same
            ' class as its insert. Keep the two paired when moving a field, so the check looks
            ' where the insert writes.
            Dim oTmp As New CoreFoundation.eBOOK.DataLayer.CLS_DOC_CVE02
            ' oTFInfo is first the search key and is then replaced by the record to insert.
            ' CLS_DOC_CVE02 is used for ClaveProducto, Medida, TipoIVATrasladado and
            ' TipoIEPSTrasladado. Every other field goes to CLS_DOC_GRL01 or CLS_Doc_Num03.
            Dim oTFInfo As New CoreFoundation.eBook.EntityObjects.CLS_TemplateFieldInfo
            Dim arrByT As List(Of CoreFoundation.eBook.EntityObjects.CLS_TemplateFieldInfo)
            oTFInfo.FieldName = sFieldName
            oTFInfo.TemplateId = TemplateId
            oTFInfo.SectionType = "D"
            ' The lookup key is field name, template and section "D". A field with the same
            ' name in another section does not count as present.
            arrByT = oTmp.SimpleHelp_FindBy(oTFInfo)
            ' A Nothing result and an empty list both mean "not defined", and both lead to an
            ' insert.
            If arrByT Is Nothing OrElse arrByT.Count = 0 Then
                ' The record inserted is a new object, not the search key, so only the values in
                ' the With block below are sent.
                oTFInfo = New CoreFoundation.eBook.EntityObjects.CLS_TemplateFieldInfo
                With oTFInfo
                    ' HelpId and BindingTable come from CLS_ProductoDAO and tie this field to its
                    ' "Clave" column. ClaveProducto is the only field in this method given a
                    ' HelpId other than 0.
                    .HelpId = CLS_ProductoDAO.GetProductosHelp()
                    .BindingField = "Clave"
                    .Coord_X = 0
                    .Coord_Y = 0
                    .TemplateId = TemplateId
                    .Description = "Clave de Producto"
                    .Documentation = sFieldDoc
                    .TabIndex = 0
                    .FieldName = sFieldName
                    .IsMandatory = False
                    .Hide = False
                    .TemplateId = TemplateId
                    .Definitive = True
                    .BindingTable = CLS_ProductoDAO.GetBindingProductos("Clave", "Clave")
                    ' IsKeyField True is also given to TipoIVATrasladado and TipoIEPSTrasladado.
                    ' Medida gets False.
                    .IsKeyField = True
                    .SectionType = "D"
                    ' Width 112 is the common width in this method. Descripcion, ObservacionesDET,
                    ' Pedimento, FhaPedimento and Aduana use 400, and DescripcionLarga uses 4000.
                    .Width = 112
                End With
                ' The result of Insert is not examined. If it throws, the method stops before the
                ' ALTER TABLE at the end, so no queued column is added in that call.
                oTmp.Insert(oTFInfo)
                ' Set only when this call creates ClaveProducto. This block must stay ahead of
                ' ClaveProdServ, ClaveUnidad, DescuentoDET, IvaImporteDET and IvaPorcientoDET.
                ' Each of those gets Oculto "No" when this flag is True and "Si" otherwise, so
                ' they start visible only in a template that received ClaveProducto in the
                ' same call.
                bFieldDefHide = True
            End If

            'Agrega el campo Medida
            sFieldName = "Medida"
            ' Medida is queued as varchar(100). It is the detail column that DetailValues fills
            ' from each line's Unidades and GetOperacion reads back.
            sFieldDef = "[" & sFieldName & "] varchar(100)"
            sFieldDoc = ""
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If

            ' A fresh object, so the lookup carries only name, template and section and none
            ' of the values set for ClaveProducto.
            oTFInfo = New CoreFoundation.eBook.EntityObjects.CLS_TemplateFieldInfo
            ' Same key as for ClaveProducto (name, template and section "D"), checked in the same
            ' CLS_DOC_CVE02 store.
            oTFInfo.FieldName = sFieldName
            oTFInfo.TemplateId = TemplateId
            oTFInfo.SectionType = "D"
            arrByT = oTmp.SimpleHelp_FindBy(oTFInfo)
            If arrByT Is Nothing OrElse arrByT.Count = 0 Then
                oTFInfo = New CoreFoundation.eBook.EntityObjects.CLS_TemplateFieldInfo
                With oTFInfo
                    ' HelpId 0, unlike ClaveProducto, which is tied to the products help.
                    .HelpId = 0
                    ' BindingField and the GetBindingProductos call both use "Medida", so this
                    ' field takes its value from the same-named column of the product binding.
                    .BindingField = "Medida"
                    .Coord_X = 0
                    .Coord_Y = 0
                    .TemplateId = TemplateId
                    .Description = sFieldName
                    .Documentation = sFieldDoc
                    .TabIndex = 8
                    .IsKeyField = False
                    .FieldName = sFieldName
                    ' Medida is the only field in this method created with IsMandatory True.
                    ' ClaveProducto and the two Tipo fields are created with False, and the GRL01
                    ' and Num03 blocks set no such flag.
                    .IsMandatory = True
                    ' Matches the varchar(100) of the column queued above; keep the two in
                    ' step.
                    .Length = 100
                    .Hide = False
                    .TemplateId = TemplateId
                    .Definitive = True
                    .BindingTable = CLS_ProductoDAO.GetBindingProductos("Medida", "Medida")
                    .SectionType = "D"
                    .Width = 112

                End With
                oTmp.Insert(oTFInfo)
            End If

            'Agrega los campos Codigo Producto (OCULTO)
            sFieldName = "Codigo"
            ' text on servers reported as older than 2005, nvarchar(MAX) otherwise.
            If bIsLowerThan2005 Then
                sFieldDef = String.Format("[{0}] text", sFieldName)
            Else
                sFieldDef = String.Format("[{0}] nvarchar(MAX)", sFieldName)
            End If

            sFieldDoc = ""
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If

            ' Codigo goes to the text store CLS_DOC_GRL01. Its lookup key is Nombre, Cve_Doc and
            ' Tipo_Sec "D", filled with the same name, TemplateId and "D" that FieldName,
            ' TemplateId and SectionType take in the CLS_DOC_CVE02 lookup.
            oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
            oTmplateField.Nombre = sFieldName
            oTmplateField.Cve_Doc = TemplateId
            oTmplateField.Tipo_Sec = "D"
            ' For this store, SimpleHelp_FindBy is called on the class itself and returns an
            ' array. The CLS_DOC_CVE02 lookup is called on the oTmp instance and returns a List.
            oTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTmplateField)
            ' As above, a Nothing result and an empty array both lead to an insert.
            If oTmpFields Is Nothing OrElse oTmpFields.Length = 0 Then
                oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                With (oTmplateField)
                    .C_Dato = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Gen = "Codigo"
                    .Documentacion = sFieldDoc
                    .Idx_Tab = 10
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Dato = "0"
                    ' Codigo is created hidden. With Cmp_Binding "" and Tab_Bng 0 it has no
                    ' product binding, unlike Descripcion. It is one of the eight columns
                    ' DetailValues writes for each line.
                    .Oculto = "Si"
                    .Plantilla = TemplateId
                    .Rel_Def = "1"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Width = 112
                    ' Insert is called on the new record itself inside the With block.
                    ' CLS_DOC_CVE02 instead inserts through the store object that receives the
                    ' info.
                    .Insert()
                End With
            End If

            'Agrega el campo Descripcion
            sFieldName = "Descripcion"
            ' Descripcion is queued as varchar(1000). DetailValues writes it and GetOperacion
            ' reads it back into each line's Descripcion.
            sFieldDef = "[" & sFieldName & "] varchar(1000)"
            sFieldDoc = ""
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            ' A fresh search object, so the lookup carries only the name, template and section,
            ' and none of Codigo's attributes.
            oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
            oTmplateField.Nombre = sFieldName
            oTmplateField.Cve_Doc = TemplateId
            oTmplateField.Tipo_Sec = "D"
            oTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTmplateField)
            If oTmpFields Is Nothing OrElse oTmpFields.Length = 0 Then
                oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                With (oTmplateField)
                    .C_Dato = 0
                    .Cmp_Binding = "Descripcion"
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    ' Dato_Gen carries an accented "Descripción" while Nombre stays "Descripcion".
                    ' The existence check matches Nombre only, so editing Dato_Gen cannot produce
                    ' a second entry.
                    .Dato_Gen = "Descripción"
                    .Documentacion = sFieldDoc
                    .Idx_Tab = 12
                    .Llave = "No"
                    ' Matches the varchar(1000) of the Descripcion column above; keep the two
                    ' in step.
                    .Longitud = 1000
                    .Nombre = sFieldName
                    .O_Dato = "1"
                    .Oculto = "No"
                    .Plantilla = TemplateId
                    .Rel_Def = "1"
                    ' Bound through the same GetBindingProductos call as ClaveProducto and
                    ' Medida, using the column "Descripcion".
                    .Tab_Bng = CLS_ProductoDAO.GetBindingProductos("Descripcion", "Descripcion")
                    .Tipo_Sec = "D"
                    ' Width 400, the same as the other long text fields in this method.
                    .Width = 400
                    .Insert()
                End With
            End If

            'Agrega el campo Cantidad
            sFieldName = "Cantidad"
            ' Cantidad is queued as float, like every numeric detail column in this method.
            ' DetailValues writes it and GetOperacion reads it back into each line's Cantidad.
            sFieldDef = "[" & sFieldName & "] float"
            sFieldDoc = ""
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            ' Cantidad goes to the numeric store CLS_Doc_Num03, with the same name, template and
            ' section key used for the text store.
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With oNFTmplateField
                    .C_Num = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = sFieldName
                    .Documentacion = sFieldDoc
                    ' Idx_Tab 4 and the visible, non-hidden setting make Cantidad one of the few
                    ' fields here created visible regardless of bFieldDefHide.
                    .Idx_Tab = 4
                    ' Letra "B" is how formulas refer to this field; Importe's formula "B*C"
                    ' reads it. Changing the letter means changing every formula that uses B.
                    .Letra = "B"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "1"
                    .Oculto = "No"
                    .Plantilla = TemplateId
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Valida = ">0^"
                    .Width = 112
                    .Insert()
                End With
            End If

            'Agrega el campo ValorUnitario
            sFieldName = "ValorUnitario"
            ' ValorUnitario is queued as float. DetailValues writes it and GetOperacion reads it
            ' back into each line's ValorUnitario.
            sFieldDef = "[" & sFieldName & "] float"
            sFieldDoc = ""
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If

            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .C_Num = 0
                    .Cmp_Binding = "ValorUnitario"
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    ' Dato_Num "Valor Unitario" has a space that Nombre lacks. Only Nombre takes
                    ' part in the existence check.
                    .Dato_Num = "Valor Unitario"
                    .Documentacion = sFieldDoc
                    .Idx_Tab = 16
                    ' Letra "C" is the second operand of Importe's formula "B*C".
                    .Letra = "C"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "1"
                    .Oculto = "No"
                    .Plantilla = TemplateId
                    .Rel_Def = "1"
                    ' Bound through GetBindingProductos on "ValorUnitario", like the other
                    ' product-bound fields.
                    .Tab_Bng = CLS_ProductoDAO.GetBindingProductos("ValorUnitario", "ValorUnitario")
                    .Tipo_Sec = "D"
                    .Valida = ""
                    .Width = 112
                    .Insert()
                End With
            End If


            'Agrega el campo PorcDstoDet 
            sFieldName = "PorcDstoDet"
            ' PorcDstoDet is the first field here with non-empty documentation, which is passed
            ' through sFieldDoc.
            sFieldDef = "[" & sFieldName & "] float"
            sFieldDoc = "Porcentaje de descuento a aplicar en el detalle."
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .C_Num = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = "Porc. Desto"
                    .DefValue = 0
                    .Documentacion = sFieldDoc
                    .Formula = ""
                    .Idx_Tab = 56
                    ' Letra Q. No formula set in this method reads Q.
                    .Letra = "Q"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    .Oculto = "Si"
                    .OrdenCalculo = 0
                    .Plantilla = TemplateId
                    ' Created read-only and hidden, with DefValue 0 and an empty formula, so it
                    ' starts at 0 on each new line.
                    .SoloLectura = "Si"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    ' Not totalizable, unlike CantDstoDet below, which is created with Totalizable
                    ' True.
                    .Totalizable = False
                    .Valida = ""
                    .Width = 112
                    .Insert()
                End With
            End If


            'Agrega el campo CantDstoDet 
            sFieldName = "CantDstoDet"
            ' CantDstoDet is queued as float, with its documentation passed through sFieldDoc.
            sFieldDef = "[" & sFieldName & "] float"
            sFieldDoc = "Cantidad calculada de descuento."
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .C_Num = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = "Cant. Desto."
                    .DefValue = 0
                    .Documentacion = sFieldDoc
                    .Formula = ""
                    .Idx_Tab = 60
                    ' Letra R with OrdenCalculo 1, the same rank as Importe. No formula in this
                    ' method reads R.
                    .Letra = "R"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    .Oculto = "Si"
                    .OrdenCalculo = 1
                    .Plantilla = TemplateId
                    .SoloLectura = "Si"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    ' Totalizable True together with ActualizaChecka True. CantIVADet and the tax
                    ' fields below share this pair of settings.
                    .Totalizable = True
                    .Valida = ""
                    .Width = 112
                    .ActualizaChecka = True
                    .Insert()
                End With
            End If

            'Agrega el campo IVA
            sFieldName = "IVA"
            ' IVA is queued as float. DetailValues fills it from each line's IvaPorciento, and
            ' GetOperacion reads it back into IvaPorciento.
            sFieldDef = "[" & sFieldName & "] float"
            sFieldDoc = ""
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .C_Num = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = sFieldName
                    .DefValue = 0
                    .Documentacion = sFieldDoc
                    .Formula = ""
                    .Idx_Tab = 60
                    ' Letra "P". IvaImporteDET's formula reads CD (IvaPorcientoDET), not P, so
                    ' this column does not feed that computed tax.
                    .Letra = "P"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    .Oculto = "Si"
                    .OrdenCalculo = 0
                    .Plantilla = TemplateId
                    .SoloLectura = "Si"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Totalizable = False
                    .Valida = ""
                    .Width = 112
                    .Insert()

                End With
            End If


            'Agrega el campo CantIVADet 
            sFieldName = "CantIVADet"
            ' CantIVADet is queued as float, with its documentation passed through sFieldDoc.
            sFieldDef = "[" & sFieldName & "] float"
            sFieldDoc = "Cantidad calculada de IVA en detalle."
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .C_Num = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = "Cant. IVA."
                    .DefValue = 0
                    .Documentacion = sFieldDoc
                    .Formula = ""
                    .Idx_Tab = 64
                    ' Letra S with OrdenCalculo 2, the same rank as IvaImporteDET and BaseGravada.
                    ' No formula set in this method reads S.
                    .Letra = "S"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    .Oculto = "Si"
                    .OrdenCalculo = 2
                    .Plantilla = TemplateId
                    .SoloLectura = "Si"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Totalizable = True
                    .Valida = ""
                    .Width = 112
                    .ActualizaChecka = True
                    .Insert()
                End With
            End If

            'Agrega el campo Importe
            sFieldName = "Importe"
            ' Importe is queued as float. DetailValues writes it and GetOperacion reads it back
            ' into each line's Importe.
            sFieldDef = "[" & sFieldName & "] float"
            sFieldDoc = ""
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .C_Num = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = sFieldName
                    .Documentacion = sFieldDoc
                    ' Formulas name fields by their Letra: B is Cantidad and C is
                    ' ValorUnitario, so 3 units at 12.5 give 37.5. This field's own Letra "D"
                    ' is read by the IvaImporteDET, BaseGravada and GeneraISH formulas.
                    .Formula = "B*C"
                    .Idx_Tab = 68
                    .Letra = "D"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "1"
                    .Oculto = "No"
                    ' OrdenCalculo 1 places Importe after its rank-0 inputs B and C and before the
                    ' rank-2 fields that read D: IvaImporteDET, BaseGravada and GeneraISH.
                    .OrdenCalculo = 1
                    .Plantilla = TemplateId
                    ' Read-only, because its value comes from the formula B*C.
                    .SoloLectura = "Si"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Totalizable = True
                    .Valida = ""
                    .Width = 112
                    .Insert()
                End With
            End If

            'Agrega el campo ObservacionesDET
            sFieldName = "ObservacionesDET"
            ' ObservacionesDET is queued as varchar(1000) and stored in the text template store as
            ' a hidden field of width 400.
            sFieldDef = "[" & sFieldName & "] varchar(1000)"
            sFieldDoc = ""
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
            oTmplateField.Nombre = sFieldName
            oTmplateField.Cve_Doc = TemplateId
            oTmplateField.Tipo_Sec = "D"
            oTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTmplateField)
            If oTmpFields Is Nothing OrElse oTmpFields.Length = 0 Then
                oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                With (oTmplateField)
                    .C_Dato = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Gen = "Observaciones"
                    .Documentacion = sFieldDoc
                    ' Idx_Tab 450 opens the run of hidden trailing fields. Their numbers rise in
                    ' block order, mostly in steps of 5, up to CuentaPredial at 585.
                    .Idx_Tab = 450
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Dato = "0"
                    .Oculto = "Si"
                    .Plantilla = TemplateId
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Width = 400
                    .Insert()
                End With
            End If

            'Agrega el campo ExcluirDelCFD
            sFieldName = "ExcluirDelCFD"
            ' ExcluirDelCFD is queued as a float column, and its template entry starts from
            ' DefValue "0".
            sFieldDef = "[" & sFieldName & "] float"
            sFieldDoc = "Indica si el concepto debe incluirse en la generación del CFD."
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .C_Num = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = sFieldName
                    ' DefValue is passed as the string "0", as for the extra numeric fields.
                    ' PorcDstoDet, CantDstoDet and IVA pass the number 0.
                    .DefValue = "0"
                    .Documentacion = sFieldDoc
                    .Formula = ""
                    .Idx_Tab = 460
                    ' Empty Letra, so no formula in this method can refer to this field.
                    .Letra = ""
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    .Oculto = "Si"
                    .OrdenCalculo = 0
                    .Plantilla = TemplateId
                    ' SoloLectura "No": this hidden field stays editable. PorcDstoDet,
                    ' CantDstoDet, IVA and CantIVADet are created read-only.
                    .SoloLectura = "No"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Totalizable = False
                    .Valida = ""
                    .Width = 112
                    .Insert()
                End With
            End If


            'Agrega el campo ExcluirDeImpresion
            sFieldName = "ExcluirDeImpresion"
            ' ExcluirDeImpresion has the same shape as ExcluirDelCFD, with Idx_Tab 465 and its own
            ' documentation.
            sFieldDef = "[" & sFieldName & "] float"
            sFieldDoc = "Indica si el concepto debe considerarse en el formato impreso de la factura."
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .C_Num = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = sFieldName
                    .DefValue = "0"
                    .Documentacion = sFieldDoc
                    .Formula = ""
                    .Idx_Tab = 465
                    ' Empty Letra, as for ExcluirDelCFD.
                    .Letra = ""
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    .Oculto = "Si"
                    .OrdenCalculo = 0
                    .Plantilla = TemplateId
                    .SoloLectura = "No"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Totalizable = False
                    .Valida = ""
                    .Width = 112
                    .Insert()
                End With
            End If


            ' Agrega los campos Pedimento, FhaPedimento y Aduana
            ' Pedimento
            sFieldName = "Pedimento"
            ' Same text or nvarchar(MAX) choice as Codigo; FhaPedimento and Aduana below
            ' repeat it.
            If bIsLowerThan2005 Then
                sFieldDef = String.Format("[{0}] text", sFieldName)
            Else
                sFieldDef = "[" & sFieldName & "] nvarchar(MAX)"
            End If
            ' Pedimento has no documentation text.
            sFieldDoc = ""
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            ' Pedimento, FhaPedimento and Aduana each go to the text store as hidden fields of
            ' width 400, with Idx_Tab 470, 475 and 480.
            oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
            oTmplateField.Nombre = sFieldName
            oTmplateField.Cve_Doc = TemplateId
            oTmplateField.Tipo_Sec = "D"
            oTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTmplateField)
            If oTmpFields Is Nothing OrElse oTmpFields.Length = 0 Then
                oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                With (oTmplateField)
                    .C_Dato = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Gen = "Pedimento"
                    .Documentacion = sFieldDoc
                    .Idx_Tab = 470
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Dato = "0"
                    .Oculto = "Si"
                    .Plantilla = TemplateId
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Width = 400
                    .Insert()
                End With
            End If

            ' FhaPedimento
            sFieldName = "FhaPedimento"
            ' FhaPedimento's column gets the same text or nvarchar(MAX) type as Pedimento, so its
            ' values are kept as text, not as datetime.
            If bIsLowerThan2005 Then
                sFieldDef = String.Format("[{0}] text", sFieldName)
            Else
                sFieldDef = "[" & sFieldName & "] nvarchar(MAX)"
            End If
            sFieldDoc = ""
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
            oTmplateField.Nombre = sFieldName
            oTmplateField.Cve_Doc = TemplateId
            oTmplateField.Tipo_Sec = "D"
            oTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTmplateField)
            If oTmpFields Is Nothing OrElse oTmpFields.Length = 0 Then
                oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                With (oTmplateField)
                    .C_Dato = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Gen = "FhaPedimento"
                    .Documentacion = sFieldDoc
                    .Idx_Tab = 475
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Dato = "0"
                    .Oculto = "Si"
                    .Plantilla = TemplateId
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Width = 400
                    .Insert()
                End With
            End If

            ' Aduana
            sFieldName = "Aduana"
            ' Aduana takes the same text or nvarchar(MAX) choice as Pedimento and FhaPedimento.
            If bIsLowerThan2005 Then
                sFieldDef = String.Format("[{0}] text", sFieldName)
            Else
                sFieldDef = "[" & sFieldName & "] nvarchar(MAX)"
            End If
            sFieldDoc = ""
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
            oTmplateField.Nombre = sFieldName
            oTmplateField.Cve_Doc = TemplateId
            oTmplateField.Tipo_Sec = "D"
            oTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTmplateField)
            If oTmpFields Is Nothing OrElse oTmpFields.Length = 0 Then
                oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                With (oTmplateField)
                    .C_Dato = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Gen = "Aduana"
                    .Documentacion = sFieldDoc
                    .Idx_Tab = 480
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Dato = "0"
                    .Oculto = "Si"
                    .Plantilla = TemplateId
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Width = 400
                    .Insert()
                End With
            End If

            ' DescripcionLarga is always queued as nvarchar(MAX). It does not follow the
            ' bIsLowerThan2005 choice used for Codigo, Pedimento, FhaPedimento and Aduana.
            sFieldName = "DescripcionLarga"
            sFieldDef = "[" & sFieldName & "] nvarchar(MAX)"
            sFieldDoc = ""
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
            oTmplateField.Nombre = sFieldName
            oTmplateField.Cve_Doc = TemplateId
            oTmplateField.Tipo_Sec = "D"
            oTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTmplateField)
            If oTmpFields Is Nothing OrElse oTmpFields.Length = 0 Then
                oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                With (oTmplateField)
                    .C_Dato = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Gen = "Descripció Larga"
                    .Documentacion = sFieldDoc
                    .Idx_Tab = 485
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Dato = "0"
                    .Oculto = "Si"
                    .Plantilla = TemplateId
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    ' Width 4000, the widest field this method creates.
                    .Width = 4000
                    .Insert()
                End With
            End If

            ' ObservacionesDET2 to ObservacionesDET5 are queued as nvarchar(500). Their text-store
            ' entries set no Longitud, while ObservacionesDET6 to ObservacionesDET10 set 500.
            sFieldName = "ObservacionesDET2"
            sFieldDef = "[" & sFieldName & "] nvarchar(500)"
            sFieldDoc = ""
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
            oTmplateField.Nombre = sFieldName
            oTmplateField.Cve_Doc = TemplateId
            oTmplateField.Tipo_Sec = "D"
            oTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTmplateField)
            If oTmpFields Is Nothing OrElse oTmpFields.Length = 0 Then
                oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                With (oTmplateField)
                    .C_Dato = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Gen = "Observaciones 2"
                    .Documentacion = sFieldDoc
                    ' Idx_Tab 490. ObservacionesDET3 to ObservacionesDET5 follow at 495, 500 and
                    ' 505.
                    .Idx_Tab = 490
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Dato = "0"
                    .Oculto = "Si"
                    .Plantilla = TemplateId
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Width = 112
                    .Insert()
                End With
            End If

            ' ObservacionesDET3 has the same shape as ObservacionesDET2, with Idx_Tab 495.
            sFieldName = "ObservacionesDET3"
            sFieldDef = "[" & sFieldName & "] nvarchar(500)"
            sFieldDoc = ""
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
            oTmplateField.Nombre = sFieldName
            oTmplateField.Cve_Doc = TemplateId
            oTmplateField.Tipo_Sec = "D"
            oTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTmplateField)
            If oTmpFields Is Nothing OrElse oTmpFields.Length = 0 Then
                oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                With (oTmplateField)
                    .C_Dato = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Gen = "Observaciones 3"
                    .Documentacion = sFieldDoc
                    .Idx_Tab = 495
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Dato = "0"
                    .Oculto = "Si"
                    .Plantilla = TemplateId
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Width = 112
                    .Insert()
                End With
            End If

            ' ObservacionesDET4 has the same shape, with Idx_Tab 500.
            sFieldName = "ObservacionesDET4"
            sFieldDef = "[" & sFieldName & "] nvarchar(500)"
            sFieldDoc = ""
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
            oTmplateField.Nombre = sFieldName
            oTmplateField.Cve_Doc = TemplateId
            oTmplateField.Tipo_Sec = "D"
            oTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTmplateField)
            If oTmpFields Is Nothing OrElse oTmpFields.Length = 0 Then
                oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                With (oTmplateField)
                    .C_Dato = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Gen = "Observaciones 4"
                    .Documentacion = sFieldDoc
                    .Idx_Tab = 500
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Dato = "0"
                    .Oculto = "Si"
                    .Plantilla = TemplateId
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Width = 112
                    .Insert()
                End With
            End If

            ' ObservacionesDET5 has the same shape, with Idx_Tab 505. It is the last observation
            ' field before the first group of extra numeric fields.
            sFieldName = "ObservacionesDET5"
            sFieldDef = "[" & sFieldName & "] nvarchar(500)"
            sFieldDoc = ""
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
            oTmplateField.Nombre = sFieldName
            oTmplateField.Cve_Doc = TemplateId
            oTmplateField.Tipo_Sec = "D"
            oTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTmplateField)
            If oTmpFields Is Nothing OrElse oTmpFields.Length = 0 Then
                oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                With (oTmplateField)
                    .C_Dato = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Gen = "Observaciones 5"
                    .Documentacion = sFieldDoc
                    .Idx_Tab = 505
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Dato = "0"
                    .Oculto = "Si"
                    .Plantilla = TemplateId
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Width = 112
                    .Insert()
                End With
            End If

            'Agrega 5 campos numéricos, aparte de los 3, de la versión 3.2
            'ExtraNumericoDET1
            sFieldName = "ExtraNumericoDET1"
            ' ExtraNumericoDET1 opens the first group of five extra numeric columns, each queued
            ' as float with the same documentation text.
            sFieldDef = "[" & sFieldName & "] float"
            sFieldDoc = "Campo adicional para almacenar valores numéricos."
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .C_Num = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    ' Dato_Num "ExtraNumerico1" differs from Nombre "ExtraNumericoDET1". The
                    ' existence check uses Nombre only.
                    .Dato_Num = "ExtraNumerico1"
                    .DefValue = "0"
                    .Documentacion = sFieldDoc
                    .Formula = ""
                    .Idx_Tab = 510
                    ' Extra numeric fields use letters AH to AL for 1 to 5 and BN to BR for 6
                    ' to 10. A new numeric field needs a Letra not already taken in the
                    ' template, since formulas address fields by letter.
                    .Letra = "AH"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    .Oculto = "Si"
                    .OrdenCalculo = 0
                    .Plantilla = TemplateId
                    ' Editable, hidden, with no formula and DefValue "0". The five fields of this
                    ' group differ only in name, label, Idx_Tab and Letra.
                    .SoloLectura = "No"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Totalizable = False
                    .Valida = ""
                    .Width = 112
                    .Insert()
                End With
            End If

            'ExtraNumericoDET2
            sFieldName = "ExtraNumericoDET2"
            ' ExtraNumericoDET2: Letra AI and Idx_Tab 515.
            sFieldDef = "[" & sFieldName & "] float"
            sFieldDoc = "Campo adicional para almacenar valores numéricos."
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .C_Num = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = "ExtraNumerico2"
                    .DefValue = "0"
                    .Documentacion = sFieldDoc
                    .Formula = ""
                    .Idx_Tab = 515
                    .Letra = "AI"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    .Oculto = "Si"
                    .OrdenCalculo = 0
                    .Plantilla = TemplateId
                    .SoloLectura = "No"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Totalizable = False
                    .Valida = ""
                    .Width = 112
                    .Insert()
                End With
            End If

            'ExtraNumericoDET3
            sFieldName = "ExtraNumericoDET3"
            ' ExtraNumericoDET3: Letra AJ and Idx_Tab 520.
            sFieldDef = "[" & sFieldName & "] float"
            sFieldDoc = "Campo adicional para almacenar valores numéricos."
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .C_Num = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = "ExtraNumerico3"
                    .DefValue = "0"
                    .Documentacion = sFieldDoc
                    .Formula = ""
                    .Idx_Tab = 520
                    .Letra = "AJ"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    .Oculto = "Si"
                    .OrdenCalculo = 0
                    .Plantilla = TemplateId
                    .SoloLectura = "No"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Totalizable = False
                    .Valida = ""
                    .Width = 112
                    .Insert()
                End With
            End If

            'ExtraNumericoDET4
            sFieldName = "ExtraNumericoDET4"
            ' ExtraNumericoDET4: Letra AK and Idx_Tab 525.
            sFieldDef = "[" & sFieldName & "] float"
            sFieldDoc = "Campo adicional para almacenar valores numéricos."
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .C_Num = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = "ExtraNumerico4"
                    .DefValue = "0"
                    .Documentacion = sFieldDoc
                    .Formula = ""
                    .Idx_Tab = 525
                    .Letra = "AK"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    .Oculto = "Si"
                    .OrdenCalculo = 0
                    .Plantilla = TemplateId
                    .SoloLectura = "No"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Totalizable = False
                    .Valida = ""
                    .Width = 112
                    .Insert()
                End With
            End If

            'ExtraNumericoDET5
            sFieldName = "ExtraNumericoDET5"
            ' ExtraNumericoDET5: Letra AL and Idx_Tab 530, which ends the first group.
            sFieldDef = "[" & sFieldName & "] float"
            sFieldDoc = "Campo adicional para almacenar valores numéricos."
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .C_Num = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = "ExtraNumerico5"
                    .DefValue = "0"
                    .Documentacion = sFieldDoc
                    .Formula = ""
                    .Idx_Tab = 530
                    .Letra = "AL"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    .Oculto = "Si"
                    .OrdenCalculo = 0
                    .Plantilla = TemplateId
                    .SoloLectura = "No"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Totalizable = False
                    .Valida = ""
                    .Width = 112
                    .Insert()
                End With
            End If

            ' ObservacionesDET6 continues the tab order at 535, after ExtraNumericoDET5.
            sFieldName = "ObservacionesDET6"
            sFieldDef = "[" & sFieldName & "] nvarchar(500)"
            sFieldDoc = ""
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
            oTmplateField.Nombre = sFieldName
            oTmplateField.Cve_Doc = TemplateId
            oTmplateField.Tipo_Sec = "D"
            oTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTmplateField)
            If oTmpFields Is Nothing OrElse oTmpFields.Length = 0 Then
                oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                With (oTmplateField)
                    .C_Dato = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Gen = "Observaciones 6"
                    .Documentacion = sFieldDoc
                    .Idx_Tab = 535
                    ' Matches the nvarchar(500) column queued above. The same pairing holds
                    ' for ObservacionesDET7 to ObservacionesDET10 and CuentaPredial.
                    .Longitud = 500
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Dato = "0"
                    .Oculto = "Si"
                    .Plantilla = TemplateId
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Width = 112
                    .Insert()
                End With
            End If

            ' ObservacionesDET7: Idx_Tab 540 and Longitud 500.
            sFieldName = "ObservacionesDET7"
            sFieldDef = "[" & sFieldName & "] nvarchar(500)"
            sFieldDoc = ""
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
            oTmplateField.Nombre = sFieldName
            oTmplateField.Cve_Doc = TemplateId
            oTmplateField.Tipo_Sec = "D"
            oTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTmplateField)
            If oTmpFields Is Nothing OrElse oTmpFields.Length = 0 Then
                oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                With (oTmplateField)
                    .C_Dato = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Gen = "Observaciones 7"
                    .Documentacion = sFieldDoc
                    .Idx_Tab = 540
                    .Longitud = 500
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Dato = "0"
                    .Oculto = "Si"
                    .Plantilla = TemplateId
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Width = 112
                    .Insert()
                End With
            End If

            ' ObservacionesDET8: Idx_Tab 545 and Longitud 500.
            sFieldName = "ObservacionesDET8"
            sFieldDef = "[" & sFieldName & "] nvarchar(500)"
            sFieldDoc = ""
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
            oTmplateField.Nombre = sFieldName
            oTmplateField.Cve_Doc = TemplateId
            oTmplateField.Tipo_Sec = "D"
            oTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTmplateField)
            If oTmpFields Is Nothing OrElse oTmpFields.Length = 0 Then
                oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                With (oTmplateField)
                    .C_Dato = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Gen = "Observaciones 8"
                    .Documentacion = sFieldDoc
                    .Idx_Tab = 545
                    .Longitud = 500
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Dato = "0"
                    .Oculto = "Si"
                    .Plantilla = TemplateId
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Width = 112
                    .Insert()
                End With
            End If

            ' ObservacionesDET9: Idx_Tab 550 and Longitud 500.
            sFieldName = "ObservacionesDET9"
            sFieldDef = "[" & sFieldName & "] nvarchar(500)"
            sFieldDoc = ""
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
            oTmplateField.Nombre = sFieldName
            oTmplateField.Cve_Doc = TemplateId
            oTmplateField.Tipo_Sec = "D"
            oTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTmplateField)
            If oTmpFields Is Nothing OrElse oTmpFields.Length = 0 Then
                oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                With (oTmplateField)
                    .C_Dato = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Gen = "Observaciones 9"
                    .Documentacion = sFieldDoc
                    .Idx_Tab = 550
                    .Longitud = 500
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Dato = "0"
                    .Oculto = "Si"
                    .Plantilla = TemplateId
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Width = 112
                    .Insert()
                End With
            End If

            ' ObservacionesDET10: Idx_Tab 555 and Longitud 500, the last observation field of the
            ' detail.
            sFieldName = "ObservacionesDET10"
            sFieldDef = "[" & sFieldName & "] nvarchar(500)"
            sFieldDoc = ""
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
            oTmplateField.Nombre = sFieldName
            oTmplateField.Cve_Doc = TemplateId
            oTmplateField.Tipo_Sec = "D"
            oTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTmplateField)
            If oTmpFields Is Nothing OrElse oTmpFields.Length = 0 Then
                oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                With (oTmplateField)
                    .C_Dato = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Gen = "Observaciones 10"
                    .Documentacion = sFieldDoc
                    .Idx_Tab = 555
                    .Longitud = 500
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Dato = "0"
                    .Oculto = "Si"
                    .Plantilla = TemplateId
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Width = 112
                    .Insert()
                End With
            End If

            'ExtraNumericoDET6
            sFieldName = "ExtraNumericoDET6"
            ' ExtraNumericoDET6 opens the second group of extra numeric fields. Its Letra jumps
            ' from AL to BN and its Idx_Tab is 560.
            sFieldDef = "[" & sFieldName & "] float"
            sFieldDoc = "Campo adicional para almacenar valores numéricos."
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .C_Num = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = "ExtraNumerico6"
                    .DefValue = "0"
                    .Documentacion = sFieldDoc
                    .Formula = ""
                    .Idx_Tab = 560
                    .Letra = "BN"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    .Oculto = "Si"
                    .OrdenCalculo = 0
                    .Plantilla = TemplateId
                    .SoloLectura = "No"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Totalizable = False
                    .Valida = ""
                    .Width = 112
                    .Insert()
                End With
            End If

            'ExtraNumericoDET7
            sFieldName = "ExtraNumericoDET7"
            ' ExtraNumericoDET7: Letra BO and Idx_Tab 565.
            sFieldDef = "[" & sFieldName & "] float"
            sFieldDoc = "Campo adicional para almacenar valores numéricos."
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .C_Num = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = "ExtraNumerico7"
                    .DefValue = "0"
                    .Documentacion = sFieldDoc
                    .Formula = ""
                    .Idx_Tab = 565
                    .Letra = "BO"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    .Oculto = "Si"
                    .OrdenCalculo = 0
                    .Plantilla = TemplateId
                    .SoloLectura = "No"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Totalizable = False
                    .Valida = ""
                    .Width = 112
                    .Insert()
                End With
            End If

            'ExtraNumericoDET8
            sFieldName = "ExtraNumericoDET8"
            ' ExtraNumericoDET8: Letra BP and Idx_Tab 570.
            sFieldDef = "[" & sFieldName & "] float"
            sFieldDoc = "Campo adicional para almacenar valores numéricos."
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .C_Num = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = "ExtraNumerico8"
                    .DefValue = "0"
                    .Documentacion = sFieldDoc
                    .Formula = ""
                    .Idx_Tab = 570
                    .Letra = "BP"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    .Oculto = "Si"
                    .OrdenCalculo = 0
                    .Plantilla = TemplateId
                    .SoloLectura = "No"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Totalizable = False
                    .Valida = ""
                    .Width = 112
                    .Insert()
                End With
            End If

            'ExtraNumericoDET9
            sFieldName = "ExtraNumericoDET9"
            ' ExtraNumericoDET9: Letra BQ and Idx_Tab 575.
            sFieldDef = "[" & sFieldName & "] float"
            sFieldDoc = "Campo adicional para almacenar valores numéricos."
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .C_Num = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = "ExtraNumerico9"
                    .DefValue = "0"
                    .Documentacion = sFieldDoc
                    .Formula = ""
                    .Idx_Tab = 575
                    .Letra = "BQ"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    .Oculto = "Si"
                    .OrdenCalculo = 0
                    .Plantilla = TemplateId
                    .SoloLectura = "No"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Totalizable = False
                    .Valida = ""
                    .Width = 112
                    .Insert()
                End With
            End If

            'ExtraNumericoDET10
            sFieldName = "ExtraNumericoDET10"
            ' ExtraNumericoDET10: Letra BR and Idx_Tab 580, which ends the second group.
            sFieldDef = "[" & sFieldName & "] float"
            sFieldDoc = "Campo adicional para almacenar valores numéricos."
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .C_Num = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = "ExtraNumerico10"
                    .DefValue = "0"
                    .Documentacion = sFieldDoc
                    .Formula = ""
                    .Idx_Tab = 580
                    .Letra = "BR"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    .Oculto = "Si"
                    .OrdenCalculo = 0
                    .Plantilla = TemplateId
                    .SoloLectura = "No"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Totalizable = False
                    .Valida = ""
                    .Width = 112
                    .Insert()
                End With
            End If

            'Agrega el campo CuentaPredial
            sFieldName = "CuentaPredial"
            ' CuentaPredial is queued as nvarchar(500). It is the last field of the hidden
            ' trailing run, at Idx_Tab 585 with Longitud 500.
            sFieldDef = "[" & sFieldName & "] nvarchar(500)"
            sFieldDoc = ""
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
            oTmplateField.Nombre = sFieldName
            oTmplateField.Cve_Doc = TemplateId
            oTmplateField.Tipo_Sec = "D"
            oTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTmplateField)
            If oTmpFields Is Nothing OrElse oTmpFields.Length = 0 Then
                oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                With (oTmplateField)
                    .C_Dato = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Gen = "Cuenta Predial"
                    .Documentacion = sFieldDoc
                    .Idx_Tab = 585
                    .Longitud = 500
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Dato = "0"
                    .Oculto = "Si"
                    .Plantilla = TemplateId
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Width = 112
                    .Insert()
                End With
            End If

            ' ClaveProdServ is queued as varchar(50). GetOperacion reads it into each line's
            ' ClaveProdServ. From this block to IsrRetPorcentajeDET, sFieldDoc is not assigned,
            ' and Documentacion is set directly.
            sFieldName = "ClaveProdServ"
            sFieldDef = "[" & sFieldName & "] varchar(50)"
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
            oTmplateField.Nombre = sFieldName
            oTmplateField.Cve_Doc = TemplateId
            oTmplateField.Tipo_Sec = "D"
            oTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTmplateField)
            If oTmpFields Is Nothing OrElse oTmpFields.Length = 0 Then
                oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                With (oTmplateField)
                    .C_Dato = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Gen = "ClaveProdServ"
                    .DefValue = ""
                    .Documentacion = "Se almacena la clave de producto del catálogo del SAT."
                    ' Idx_Tab 1, the lowest tab value set in the numeric and text stores in this
                    ' method.
                    .Idx_Tab = 1
                    .Llave = "No"
                    ' Matches the varchar(50) column queued above.
                    .Longitud = 50
                    .Nombre = sFieldName
                    ' O_Dato is "1" only when the configured CFD version is 3.3 at the moment
                    ' this field is created. A template created under another version keeps
                    ' "0" after the configuration changes, because existing definitions are
                    ' not revisited.
                    .O_Dato = IIf(gGeneralConfig.CFDVersion = CoreFoundation.eBook.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.Ver3_3, "1", "0")
                    ' Visible only if ClaveProducto was created earlier in this same call; see
                    ' bFieldDefHide.
                    .Oculto = IIf(bFieldDefHide, "No", "Si")
                    .Plantilla = TemplateId
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Width = 112
                    .Cmp_Binding = ""
                    .ActualizaChecka = "1"
                    .Insert()
                End With
            End If


            ' ClaveUnidad is queued as varchar(50). GetOperacion reads it into each line's
            ' ClaveUnidad.
            sFieldName = "ClaveUnidad"
            sFieldDef = "[" & sFieldName & "] varchar(50)"
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
            oTmplateField.Nombre = sFieldName
            oTmplateField.Cve_Doc = TemplateId
            oTmplateField.Tipo_Sec = "D"
            oTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTmplateField)
            If oTmpFields Is Nothing OrElse oTmpFields.Length = 0 Then
                oTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                With (oTmplateField)
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Gen = "ClaveUnidad"
                    .DefValue = ""
                    .Documentacion = "Se almacena la clave de unidad del catálogo del SAT."
                    ' Idx_Tab 5, just after Cantidad's 4.
                    .Idx_Tab = 5
                    .Llave = "No"
                    .Nombre = sFieldName
                    ' Same version rule as ClaveProdServ: "1" only under CFD 3.3 at creation
                    ' time.
                    .O_Dato = IIf(gGeneralConfig.CFDVersion = CoreFoundation.eBook.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.Ver3_3, "1", "0")
                    ' Same visibility rule as ClaveProdServ: visible only when ClaveProducto
                    ' was created in this call.
                    .Oculto = IIf(bFieldDefHide, "No", "Si")
                    .Plantilla = TemplateId
                    .SoloLectura = "No"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Width = 112
                    .ActualizaChecka = "1"
                    .Insert()
                End With
            End If

            ' DescuentoDET is queued as float. It is the first of the tax-related numeric fields,
            ' which set their documentation text directly.
            sFieldName = "DescuentoDET"
            sFieldDef = "[" & sFieldName & "] float"
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = "Descuento"
                    ' DefValue "" here. The tax fields that follow start from "0".
                    .DefValue = ""
                    .Documentacion = "Se almacena el descuento aplicable al concepto."
                    .Formula = ""
                    .Idx_Tab = 28
                    ' Letra "CM" is subtracted from Importe in IvaImporteDET's formula.
                    .Letra = "CM"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    ' Follows the bFieldDefHide rule set by the ClaveProducto block.
                    .Oculto = IIf(bFieldDefHide, "No", "Si")
                    .OrdenCalculo = 0
                    .Plantilla = TemplateId
                    .SoloLectura = "No"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Valida = ""
                    .Width = 112
                    ' Totalizable True, so the discount is totalled like Importe and
                    ' IvaImporteDET.
                    .Totalizable = True
                    .ActualizaChecka = True
                    .Insert()
                End With
            End If

            ' IvaImporteDET is queued as float. Its value is computed by the formula below from
            ' Importe, DescuentoDET and IvaPorcientoDET.
            sFieldName = "IvaImporteDET"
            sFieldDef = "[" & sFieldName & "] float"
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = "IvaImporte"
                    .DefValue = "0"
                    .Documentacion = "Se almacena el importe de impuesto IVA."
                    ' D is Importe, CM is DescuentoDET and CD is IvaPorcientoDET, so the tax
                    ' is a percentage of the discounted amount. Example: Importe 1000,
                    ' discount 100 and rate 16 give (1000 - 100) * 16 / 100 = 144.
                    .Formula = "(D-CM)*CD/100"
                    .Idx_Tab = 36
                    .Letra = "CE"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    ' Follows the bFieldDefHide rule set by the ClaveProducto block.
                    .Oculto = IIf(bFieldDefHide, "No", "Si")
                    ' OrdenCalculo 2 runs after Importe's 1, and its other inputs CM and CD are
                    ' rank-0 fields without formulas.
                    .OrdenCalculo = 2
                    .Plantilla = TemplateId
                    ' Editable even though it carries a formula, unlike Importe, which is created
                    ' read-only.
                    .SoloLectura = "No"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Valida = ""
                    .Width = 112
                    .ActualizaChecka = True
                    .Totalizable = True
                    .Insert()
                End With
            End If

            ' IvaPorcientoDET is queued as float. With DefValue "0", a new line's IvaImporteDET
            ' comes to (D - CM) * 0 / 100 = 0 until a rate is entered.
            sFieldName = "IvaPorcientoDET"
            sFieldDef = "[" & sFieldName & "] float"
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = "IvaPorciento"
                    .DefValue = "0"
                    .Documentacion = "Se almacena el porcentaje de impuesto IVA."
                    .Formula = ""
                    .Idx_Tab = 32
                    ' Letra "CD" is the rate read by IvaImporteDET's formula. That formula
                    ' divides by 100, so the rate is held in percent (16, not 0.16).
                    .Letra = "CD"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    ' Follows the bFieldDefHide rule set by the ClaveProducto block.
                    .Oculto = IIf(bFieldDefHide, "No", "Si")
                    .OrdenCalculo = 0
                    .Plantilla = TemplateId
                    .SoloLectura = "No"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Valida = ""
                    .Width = 112
                    .ActualizaChecka = True
                    .Insert()
                End With
            End If

            ' IepsImporteDET is queued as float and has no formula, so nothing in this method
            ' computes it from IepsPorcentajeDET.
            sFieldName = "IepsImporteDET"
            sFieldDef = "[" & sFieldName & "] float"
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = "IEPSImporte"
                    .DefValue = "0"
                    .Documentacion = "En este campo se almacena el importe del impuesto IEPS."
                    .Formula = ""
                    ' Idx_Tab 41 with Letra AG. The IEPS rate below uses AF and 37.
                    .Idx_Tab = 41
                    .Letra = "AG"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    ' Always hidden. The IEPS and withholding fields below do not follow
                    ' bFieldDefHide, unlike the IVA fields above.
                    .Oculto = "Si"
                    .OrdenCalculo = 0
                    .Plantilla = TemplateId
                    .SoloLectura = "No"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Valida = ""
                    .Width = 112
                    .ActualizaChecka = True
                    .Insert()
                End With
            End If

            ' IepsPorcentajeDET is queued as float. Letra AF is not read by any formula set here.
            sFieldName = "IepsPorcentajeDET"
            sFieldDef = "[" & sFieldName & "] float"
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = "IEPSPorcentaje"
                    .DefValue = "0"
                    .Documentacion = "Se almacena el porcentaje de impuesto IEPS."
                    .Formula = ""
                    .Idx_Tab = 37
                    .Letra = "AF"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    .Oculto = "Si"
                    .OrdenCalculo = 0
                    .Plantilla = TemplateId
                    .SoloLectura = "No"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Valida = ""
                    .Width = 112
                    .ActualizaChecka = True
                    .Insert()
                End With
            End If

            ' IVARetImporteDET is queued as float with Letra CJ. Like the other withholding fields
            ' it is hidden, editable and has no formula.
            sFieldName = "IVARetImporteDET"
            sFieldDef = "[" & sFieldName & "] float"
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = "IVARetImporte"
                    .DefValue = "0"
                    .Documentacion = "Se almacena el importe retenido de impuesto IVA."
                    .Formula = ""
                    .Idx_Tab = 49
                    .Letra = "CJ"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    .Oculto = "Si"
                    .OrdenCalculo = 0
                    .Plantilla = TemplateId
                    .SoloLectura = "No"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Valida = ""
                    .Width = 112
                    .ActualizaChecka = True
                    .Insert()
                End With
            End If

            ' IVARetPorcentajeDET is queued as float with Letra CK. No formula here links it to
            ' IVARetImporteDET.
            sFieldName = "IVARetPorcentajeDET"
            sFieldDef = "[" & sFieldName & "] float"
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = "IVARetIPorcentaje"
                    .DefValue = "0"
                    .Documentacion = "Se almacena el porcentaje retenido de impuesto IVA."
                    .Formula = ""
                    .Idx_Tab = 45
                    .Letra = "CK"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    .Oculto = "Si"
                    .OrdenCalculo = 0
                    .Plantilla = TemplateId
                    .SoloLectura = "No"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Valida = ""
                    .Width = 112
                    .ActualizaChecka = True
                    .Insert()
                End With
            End If

            ' IepsRetImporteDET is queued as float with Letra CF and Idx_Tab 57.
            sFieldName = "IepsRetImporteDET"
            sFieldDef = "[" & sFieldName & "] float"
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = "IEPSRetImporte"
                    .DefValue = "0"
                    .Documentacion = "Se almacena el importe retenido de impuesto IEPS."
                    .Formula = ""
                    .Idx_Tab = 57
                    .Letra = "CF"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    .Oculto = "Si"
                    .OrdenCalculo = 0
                    .Plantilla = TemplateId
                    .SoloLectura = "No"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Valida = ""
                    .Width = 112
                    .ActualizaChecka = True
                    .Insert()
                End With
            End If

            ' IepsRetPorcentajeDET is queued as float with Letra CG and Idx_Tab 53.
            sFieldName = "IepsRetPorcentajeDET"
            sFieldDef = "[" & sFieldName & "] float"
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = "IEPSRetPorcentaje"
                    .DefValue = "0"
                    .Documentacion = "Se almacena el porcentaje retenido de impuesto IEPS."
                    .Formula = ""
                    .Idx_Tab = 53
                    .Letra = "CG"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    .Oculto = "Si"
                    .OrdenCalculo = 0
                    .Plantilla = TemplateId
                    .SoloLectura = "No"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Valida = ""
                    .Width = 112
                    .ActualizaChecka = True
                    .Insert()
                End With
            End If

            ' IsrRetImporteDET is queued as float with Letra CI and Idx_Tab 65.
            sFieldName = "IsrRetImporteDET"
            sFieldDef = "[" & sFieldName & "] float"
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = "ISRRetImporte"
                    .DefValue = "0"
                    .Documentacion = "Se almacena el importe retenido de impuesto ISR."
                    .Formula = ""
                    .Idx_Tab = 65
                    .Letra = "CI"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    .Oculto = "Si"
                    .OrdenCalculo = 0
                    .Plantilla = TemplateId
                    .SoloLectura = "No"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Valida = ""
                    .Width = 112
                    .ActualizaChecka = True
                    .Insert()
                End With
            End If

            ' IsrRetPorcentajeDET is queued as float with Letra CH and Idx_Tab 61, the last of the
            ' withholding pairs.
            sFieldName = "IsrRetPorcentajeDET"
            sFieldDef = "[" & sFieldName & "] float"
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = "ISRRetPorcentaje"
                    .DefValue = "0"
                    .Documentacion = "Se almacena el porcentaje retenido de impuesto ISR."
                    .Formula = ""
                    .Idx_Tab = 61
                    .Letra = "CH"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    .Oculto = "Si"
                    .OrdenCalculo = 0
                    .Plantilla = TemplateId
                    .SoloLectura = "No"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Valida = ""
                    .Width = 112
                    .ActualizaChecka = True
                    .Insert()
                End With
            End If

            ' BaseGravada is queued as float and copies Importe through its formula. For example,
            ' 3 units at 12.5 give Importe 37.5, so BaseGravada is 37.5.
            sFieldName = "BaseGravada"
            sFieldDef = "[" & sFieldName & "] float"
            sFieldDoc = ""
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .C_Num = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = sFieldName
                    .Documentacion = sFieldDoc
                    ' Copies Importe (Letra D). Its OrdenCalculo of 2 is above the 1 given to
                    ' Importe, whose value this formula reads.
                    .Formula = "D"
                    .Idx_Tab = 68
                    .Letra = "CL"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    .Oculto = "Si"
                    .OrdenCalculo = 2
                    .Plantilla = TemplateId
                    .SoloLectura = "No"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    ' Totalizable True, so the copied base is totalled like Importe.
                    .Totalizable = True
                    .Valida = ""
                    .Width = 112
                    .Insert()
                End With
            End If


            ' TipoIVATrasladado is queued as varchar(50). Its template entry goes through
            ' CLS_DOC_CVE02, like ClaveProducto, but hidden and without HelpId or BindingTable.
            sFieldName = "TipoIVATrasladado"
            sFieldDef = "[" & sFieldName & "] varchar(50)"
            sFieldDoc = "Indica el tipo factor del impuesto del IVA"
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oTFInfo = New CoreFoundation.eBook.EntityObjects.CLS_TemplateFieldInfo
            oTFInfo.FieldName = sFieldName
            oTFInfo.TemplateId = TemplateId
            oTFInfo.SectionType = "D"
            arrByT = oTmp.SimpleHelp_FindBy(oTFInfo)
            If arrByT Is Nothing OrElse arrByT.Count = 0 Then
                oTFInfo = New CoreFoundation.eBook.EntityObjects.CLS_TemplateFieldInfo
                With oTFInfo
                    .Coord_X = 0
                    .Coord_Y = 0
                    .TemplateId = TemplateId
                    .Description = "Tipo Factor de IVA"
                    .Documentation = sFieldDoc
                    .TabIndex = 0
                    .FieldName = sFieldName
                    .IsMandatory = False
                    .Hide = True
                    .Definitive = True
                    .IsKeyField = True
                    .SectionType = "D"
                    .Width = 112
                    .ActualizaChecka = False
                End With
                oTmp.Insert(oTFInfo)
                ' Every block that reads bFieldDefHide lies above, so setting it here affects no
                ' field created in this call. A block placed after this one that reads the flag
                ' would see True whenever a Tipo field was just created.
                bFieldDefHide = True
            End If

            ' TipoIEPSTrasladado has the same shape as TipoIVATrasladado, differing only in name,
            ' description and documentation.
            sFieldName = "TipoIEPSTrasladado"
            sFieldDef = "[" & sFieldName & "] varchar(50)"
            sFieldDoc = "Indica el tipo factor del impuesto del IEPS"
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oTFInfo = New CoreFoundation.eBook.EntityObjects.CLS_TemplateFieldInfo
            oTFInfo.FieldName = sFieldName
            oTFInfo.TemplateId = TemplateId
            oTFInfo.SectionType = "D"
            arrByT = oTmp.SimpleHelp_FindBy(oTFInfo)
            If arrByT Is Nothing OrElse arrByT.Count = 0 Then
                oTFInfo = New CoreFoundation.eBook.EntityObjects.CLS_TemplateFieldInfo
                With oTFInfo
                    .Coord_X = 0
                    .Coord_Y = 0
                    .TemplateId = TemplateId
                    .Description = "Tipo Factor de IEPS"
                    .Documentation = sFieldDoc
                    .TabIndex = 0
                    .FieldName = sFieldName
                    .IsMandatory = False
                    .Hide = True
                    .Definitive = True
                    .IsKeyField = True
                    .SectionType = "D"
                    .Width = 112
                    .ActualizaChecka = False
                End With
                oTmp.Insert(oTFInfo)
                bFieldDefHide = True
            End If


            ' Generacion de ISH en las partidas (conceptos)
            sFieldName = "GeneraISH"
            ' GeneraISH is queued as float. Its formula "D" copies Importe at rank 2, like
            ' BaseGravada, but it is not totalizable and uses Letra GI.
            sFieldDef = "[" & sFieldName & "] float"
            sFieldDoc = "Indica si el concepto genera ISH"
            If dt.Columns.Contains(sFieldName) = False Then
                sAddFields &= IIf(sAddFields.Trim = "", sFieldDef, ", " & sFieldDef)
            End If
            oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
            oNFTmplateField.Nombre = sFieldName
            oNFTmplateField.Cve_Doc = TemplateId
            oNFTmplateField.Tipo_Sec = "D"
            oNFTmpFields = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oNFTmplateField)
            If oNFTmpFields Is Nothing OrElse oNFTmpFields.Length = 0 Then
                oNFTmplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                With (oNFTmplateField)
                    .C_Num = 0
                    .Cmp_Binding = ""
                    .Coord_X = 0
                    .Coord_Y = 0
                    .Cve_Doc = TemplateId
                    .Dato_Num = sFieldName
                    .Documentacion = sFieldDoc
                    .Formula = "D"
                    .Idx_Tab = 68
                    .Letra = "GI"
                    .Llave = "No"
                    .Nombre = sFieldName
                    .O_Num = "0"
                    .Oculto = "Si"
                    .OrdenCalculo = 2
                    .Plantilla = TemplateId
                    .SoloLectura = "No"
                    .Tab_Bng = 0
                    .Tipo_Sec = "D"
                    .Totalizable = False
                    .Valida = ""
                    .Width = 112
                    .Insert()
                End With
            End If

            ' Nothing is altered when every column already existed. All missing columns go
            ' into one ALTER TABLE ... ADD, issued after every template insert above. If it
            ' fails, the template definitions created above remain. A later call then skips
            ' them but queues the still-missing columns again, because the column check and
            ' the template check are independent.
            If sAddFields.Trim <> "" Then
                ' A separate CLS_MAESTRA resolves the detail table name for the ALTER. The
                ' template stores above use their own connections.
                Dim oData As New CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA
                oData.ConnectionString = Me.ConnectionString
                ' The detail table name is resolved through a CLS_MAESTRA bound to this
                ' object's connection string. That connection is where the ALTER runs.
                sSQL = "alter table " & oData.GetDetailTableName(BookName) & " add " & sAddFields

                Try
                    ' ExecuteNonQuery is inherited from CLS_BaseDataObject and runs on this
                    ' object's connection, with Nothing for its two remaining arguments.
                    Me.ExecuteNonQuery(sSQL, Nothing, Nothing)
                Catch ex As Exception
                    ' The message includes the full script and the server's message, so the
                    ' column list that failed is visible to the caller.
                    Throw New Exception(String.Format("Error: Al intentar ejecutar el siguiente script: {0}{1}{2}", sSQL.ToString(), vbCrLf, ex.Message))
                End Try

            End If
        End If

        Return oErr
    End Function

End Class
