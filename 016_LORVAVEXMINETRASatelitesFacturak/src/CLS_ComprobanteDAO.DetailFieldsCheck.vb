Imports System.Xml.Serialization
Imports LorvavexType = Lorvavex.Types
Imports CFDv33Type = LORVAVEX.CFDv33.Types
Imports MinetraType = LORVAVEX.MINETRA.Types
Imports LorvavexModDatos = LORVAVEX.Data
Imports System.Data.SqlClient
Imports SpreadsheetGear
Imports System.Drawing
Imports MinetraBusinessEntities = LORVAVEX.MINETRA.BusinessEntities
Imports DevExpress.XtraReports.UI
Imports System.Linq
Imports System.Data

Partial Public Class CLS_ComprobanteDAO
    Inherits CLS_BaseDataObject

#Region "Migracion CFDv3 a Tabla"
    ''' <summary>
    ''' For template TemplateId, makes sure every detail-section ("D") field exists in two places:
    ''' as a column of the detail table of BookName, and as a field definition in the template. Each
    ''' field goes through the same two independent checks. First, its column definition is queued
    ''' when dtColumns lacks the column. Second, its template row is inserted when a lookup by name,
    ''' template and section finds nothing. Fields already present are left as they are, so running
    ''' this again is harmless. Text fields are registered through CLS_DOC_GRL01 and numeric ones
    ''' through CLS_Doc_Num03. ClaveProducto and Medida go through CLS_DOC_CVE02.
    ''' </summary>
    Public Function CheckFieldsEx(ByVal BookName As String, ByVal TemplateId As Integer) As Integer
        ' Declared here and assigned once, right after the version probe, from
        ' MOD_Funciones.SQLIsLowerThan2005. Nothing later in the method changes it. All four
        ' version-dependent fields therefore get the same answer, and their queued definitions
        ' cannot mix text and nvarchar(MAX) within one run. A new field that should follow the
        ' server version must read this same flag to stay consistent with them.
        Dim bSQLIsLowerThan2005 As Boolean
        ' Reassigned at the start of every field block and used in three places: inside the
        ' bracketed column definition, as the name tested against dtColumns, and as the name given
        ' to the template lookup and insert. Taking all three from one variable keeps the column
        ' and the template row spelled alike. If a block changed one use without the others, the
        ' column check and the template check would disagree about which field they guard.
        Dim sFieldNameCP As String
        ' Holds the bracketed definition of the current field, for example "[Cantidad] float" or
        ' "[Codigo] nvarchar(MAX)". It is built in every block, but it is appended to sFieldsdef
        ' only when the column is missing. For a column that already exists, the value is simply
        ' overwritten by the next block. The type written here only matters for new columns: an
        ' existing column keeps whatever type it already has.
        Dim sFieldDefinition As String
        ' Every block assigns this before it builds its template row, including the blocks that
        ' set it to an empty string. So the text of an earlier field never reaches a later row's
        ' Documentation or Documentacion, even when the earlier block skipped its insert because
        ' the row already existed.
        Dim sCmpDefinicion As String
        ' Shared by every numeric field. Each numeric block replaces oTemplateField twice: first
        ' with an object that carries only the three search criteria, then with a fresh object for
        ' the insert. No property from an earlier field or from the criteria object can leak into
        ' an inserted row.
        Dim oTemplateField As CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
        ' Receives the result of each numeric lookup and is overwritten by the next numeric block.
        ' What it held for one field says nothing about the next, and every block tests it again
        ' for Nothing or zero length before deciding to insert.
        Dim arrTemplateField() As CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
        ' The text-field counterpart of the two numeric variables above. Codigo, Descripcion,
        ' every Observaciones field, Pedimento, FhaPedimento, Aduana, DescripcionLarga and
        ' CuentaPredial reuse it in the same replace-then-search-then-replace way.
        Dim oTemplateFieldGRL As CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
        Dim arrTemplateFieldGRL() As CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
        ' Used only to read the starting letter through GetLastLetter. No template row is written
        ' through this object, and it is not consulted again after that single call.
        Dim oTemplate As New CoreFoundation.eBook.DataLayer.CLS_Template
        ' sLetter is read once, before this method inserts anything. Only ExtraNumericoDET6 to
        ' ExtraNumericoDET10 use it. Every other numeric field gets a fixed letter written in its
        ' own block.
        Dim sLetter As String = oTemplate.GetLastLetter(TemplateId)
        ' The accumulated column list. It starts empty and stays empty when every detail column
        ' already exists, and the final ALTER block tests exactly that. Example: if IVA and
        ' Importe are the only missing columns, it ends as "[IVA] float, [Importe] float". Its
        ' order is the order of the blocks below, which is also the order in which the new columns
        ' are listed in the ALTER.
        Dim sFieldsdef As String = ""
        ' The detail schema is read only once, before any change. Columns added by this method
        ' never show up in dtColumns during the same call, so a field name repeated further down
        ' would be queued twice. If the schema is Nothing or has no columns, the method changes
        ' neither the table nor the template.
        Dim dtColumns As DataTable = MOD_Funciones.GetDetailsTableSchema(BookName)
        ' SERVERPROPERTY('productversion') reports the instance version as a dotted string whose
        ' first part is the major version. The CAST to VARCHAR makes ExecuteScalar return plain
        ' text that CStr can take directly. Only this string reaches SQLIsLowerThan2005: nothing
        ' else about the target database is consulted when the column types are chosen.
        Dim sQuery As String = "select CAST(SERVERPROPERTY('productversion') AS VARCHAR)"
        ' This default is what SQLIsLowerThan2005 receives whenever the version query throws.
        Dim sSQLServerVersion As String = "9.0"

        ' The probe sits in its own Try with an empty Catch, so a failure here never stops the
        ' field checks that follow. The only effect of a failed probe is the choice between text
        ' and nvarchar(MAX) for the four version-dependent columns.
        Try
            ' Any failure of the version probe is swallowed, and sSQLServerVersion keeps its
            ' default of "9.0". A connection or permission error therefore silently picks the
            ' column types that belong to that default. The probe uses the system connection
            ' string, not the ConnectionString used for the ALTER below.
            sSQLServerVersion = CStr(LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteScalar(sQuery, LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString))
        Catch ex As Exception
        End Try

        ' The flag only affects Codigo, Pedimento, FhaPedimento and Aduana. nvarchar(MAX) is
        ' accepted only from SQL Server 2005 onward, so on older servers these columns are
        ' declared as text instead.
        bSQLIsLowerThan2005 = MOD_Funciones.SQLIsLowerThan2005(sSQLServerVersion)

        ' Guard: a missing schema, a schema with no columns, or a TemplateId of 0 or less leaves
        ' both the detail table and the template untouched.
        If Not dtColumns Is Nothing Then
            ' A detail table whose schema comes back with zero columns is treated like a missing
            ' one. Nothing is queued and no template row is written. Without this guard, every
            ' per-field Contains test below would report its column as missing, and the whole
            ' field list would be queued at once.
            If dtColumns.Columns.Count > 0 Then
                ' TemplateId has to be positive. Every lookup and insert below keys on it through
                ' TemplateId, Cve_Doc and Plantilla, so a value of 0 or less ends the method
                ' before any template row is searched for or written.
                If TemplateId > 0 Then

                    sFieldNameCP = "ClaveProducto"
                    ' Square brackets quote the column name in T-SQL, so the definition stays
                    ' valid even if a name collided with a reserved word. Every definition built
                    ' in this method is bracketed the same way, whether by concatenation or by
                    ' String.Format.
                    sFieldDefinition = "[" & sFieldNameCP & "] varchar(50)"
                    sCmpDefinicion = ""

                    ' By default, DataColumnCollection.Contains compares names without regard to
                    ' case. A column already stored as claveproducto counts as present, and
                    ' ClaveProducto is not queued a second time.
                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        ' The first queued definition is written without a leading comma, and
                        ' every later one gets ", " in front. This builds the list that follows
                        ' "add", for example "[ClaveProducto] varchar(50), [Medida] varchar(50)".
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    'Clave de Producto segun estandar CFDi
                    Dim oTemplateFieldCVE As New CoreFoundation.eBOOK.DataLayer.CLS_DOC_CVE02
                    ' This first info object carries only the three search criteria set below. It
                    ' is never inserted; the insert branch builds another one.
                    Dim oTemplateFieldInfoCVE As New CoreFoundation.eBook.EntityObjects.CLS_TemplateFieldInfo
                    Dim arrTemplateFieldInfoCVE As List(Of CoreFoundation.eBook.EntityObjects.CLS_TemplateFieldInfo)

                    ' The criteria go on a brand-new info object. When the lookup runs, only
                    ' FieldName, TemplateId and SectionType are populated; every other property
                    ' keeps its default.
                    oTemplateFieldInfoCVE.FieldName = sFieldNameCP
                    oTemplateFieldInfoCVE.TemplateId = TemplateId
                    oTemplateFieldInfoCVE.SectionType = "D"c

                    ' The lookup matches FieldName, TemplateId and SectionType. A result of
                    ' Nothing and an empty list both count as "not registered".
                    arrTemplateFieldInfoCVE = oTemplateFieldCVE.SimpleHelp_FindBy(oTemplateFieldInfoCVE)

                    ' The row is inserted only when absent. An existing definition is never
                    ' updated or duplicated, so widths, captions or visibility already stored for
                    ' this field stay as they are.
                    If arrTemplateFieldInfoCVE Is Nothing OrElse arrTemplateFieldInfoCVE.Count = 0 Then
                        ' A fresh info object is built for the insert, so the search criteria set
                        ' above do not leak into the stored row.
                        oTemplateFieldInfoCVE = New CoreFoundation.eBook.EntityObjects.CLS_TemplateFieldInfo
                        ' Only the properties assigned in this With block are given values.
                        ' Anything else in the stored row comes from whatever defaults a new
                        ' CLS_TemplateFieldInfo carries.
                        With oTemplateFieldInfoCVE
                            ' HelpId and BindingTable both come from CLS_ProductoDAO. BindingField
                            ' is "Clave" while the field itself is named ClaveProducto, and both
                            ' names are needed as written.
                            .HelpId = CLS_ProductoDAO.GetProductosHelp()
                            .BindingField = "Clave"
                            ' Both coordinates are 0 for every field this method registers, in all
                            ' three template classes.
                            .Coord_X = 0
                            .Coord_Y = 0
                            .TemplateId = TemplateId
                            ' Description holds readable text with spaces, while FieldName below
                            ' holds the exact column name that the lookup matched on. Only the
                            ' latter decides whether a later run finds this row.
                            .Description = "Clave de Producto"
                            .Documentation = sCmpDefinicion
                            .TabIndex = 0
                            ' FieldName must equal the name searched for above. If the two
                            ' differed, the next run would not find this row and would insert
                            ' another one beside it. The same rule holds for Nombre on every
                            ' CLS_DOC_GRL01 and CLS_Doc_Num03 row further down.
                            .FieldName = sFieldNameCP
                            .IsMandatory = False
                            .Hide = False
                            .TemplateId = TemplateId
                            ' Definitive is True on both CLS_DOC_CVE02 rows. The CLS_DOC_GRL01 and
                            ' CLS_Doc_Num03 rows never set a property of that name.
                            .Definitive = True
                            ' BindingTable comes from the same GetBindingProductos call that
                            ' Medida, Descripcion and ValorUnitario use. Each time, the catalog
                            ' column name is passed twice: here "Clave", there "Medida",
                            ' "Descripcion" and "ValorUnitario".
                            .BindingTable = CLS_ProductoDAO.GetBindingProductos("Clave", "Clave")
                            ' ClaveProducto is the only field this method registers with
                            ' IsKeyField True. Every other field gets Llave "No" or IsKeyField
                            ' False.
                            .IsKeyField = True
                            .SectionType = "D"
                            ' Width 112 is what most fields get here. Only Descripcion,
                            ' ObservacionesDET, Pedimento, FhaPedimento, Aduana and
                            ' DescripcionLarga are registered 400 wide.
                            .Width = 112
                        End With
                        ' Here the insert is a method of the data object, and the info row is
                        ' passed to it as an argument. The CLS_DOC_GRL01 and CLS_Doc_Num03 rows
                        ' further down call Insert on themselves instead, from inside their With
                        ' blocks.
                        oTemplateFieldCVE.Insert(oTemplateFieldInfoCVE)
                    End If

                    ' Medida goes through the same column check and CVE02 lookup as ClaveProducto.
                    ' When both are missing, its varchar(50) definition is queued right after
                    ' ClaveProducto's, so the list starts "[ClaveProducto] varchar(50), [Medida]
                    ' varchar(50)".
                    sFieldNameCP = "Medida"
                    sFieldDefinition = "[" & sFieldNameCP & "] varchar(50)"
                    sCmpDefinicion = ""

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If
                    ' The CLS_DOC_CVE02 object from the block above is reused for Medida. Only the
                    ' info object is recreated, so nothing from the ClaveProducto lookup carries
                    ' over.
                    oTemplateFieldInfoCVE = New CoreFoundation.eBook.EntityObjects.CLS_TemplateFieldInfo

                    ' The criteria mirror those used for ClaveProducto, with only FieldName
                    ' changed. Each of the two rows is therefore found or inserted on its own
                    ' merits.
                    oTemplateFieldInfoCVE.FieldName = sFieldNameCP
                    oTemplateFieldInfoCVE.TemplateId = TemplateId
                    oTemplateFieldInfoCVE.SectionType = "D"c

                    arrTemplateFieldInfoCVE = oTemplateFieldCVE.SimpleHelp_FindBy(oTemplateFieldInfoCVE)

                    ' Medida's insert does not depend on what happened to ClaveProducto. A
                    ' template can end up with one of the two rows inserted now and the other one
                    ' already present from before.
                    If arrTemplateFieldInfoCVE Is Nothing OrElse arrTemplateFieldInfoCVE.Count = 0 Then
                        oTemplateFieldInfoCVE = New CoreFoundation.eBook.EntityObjects.CLS_TemplateFieldInfo
                        With oTemplateFieldInfoCVE
                            .HelpId = 0
                            .BindingField = "Medida"
                            .Coord_X = 0
                            .Coord_Y = 0
                            .TemplateId = TemplateId
                            .Description = "Medida"
                            .Documentation = sCmpDefinicion
                            .TabIndex = 8
                            .IsKeyField = False
                            .FieldName = sFieldNameCP
                            ' Medida is the only field here marked mandatory. Unlike ClaveProducto
                            ' it has HelpId 0, although it is still bound to the product catalog
                            ' by BindingTable.
                            .IsMandatory = True
                            .Hide = False
                            .TemplateId = TemplateId
                            .Definitive = True
                            .BindingTable = CLS_ProductoDAO.GetBindingProductos("Medida", "Medida")
                            .SectionType = "D"c
                            .Width = 112
                        End With
                        oTemplateFieldCVE.Insert(oTemplateFieldInfoCVE)
                    End If


                    'CODIGO PRODUCTO
                    sFieldNameCP = "Codigo"
                    ' Codigo, Pedimento, FhaPedimento and Aduana are the only fields whose column
                    ' type depends on the server version. All others use fixed types.
                    If bSQLIsLowerThan2005 Then
                        ' With bSQLIsLowerThan2005 True this yields "[Codigo] text"; otherwise it
                        ' yields "[Codigo] nvarchar(MAX)". Either string is queued only when the
                        ' column is absent. An existing Codigo column keeps its current type, even
                        ' if the server version now reads differently.
                        sFieldDefinition = String.Format("[{0}] text", sFieldNameCP)
                    Else
                        sFieldDefinition = String.Format("[{0}] nvarchar(MAX)", sFieldNameCP)
                    End If
                    sCmpDefinicion = ""

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If
                    ' Text fields are checked against CLS_DOC_GRL01 with the same rule as above,
                    ' an insert only when absent. This lookup returns an array, so emptiness is
                    ' tested with Length instead of Count.
                    oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                    ' The CLS_DOC_GRL01 search uses Nombre, Cve_Doc and Tipo_Sec. These play the
                    ' roles that FieldName, TemplateId and SectionType played in the CVE02 search
                    ' above.
                    oTemplateFieldGRL.Nombre = sFieldNameCP
                    oTemplateFieldGRL.Cve_Doc = TemplateId
                    oTemplateFieldGRL.Tipo_Sec = "D"c

                    ' SimpleHelp_FindBy is called on the class itself, with the criteria object as
                    ' its argument. The CVE02 lookup above went through an instance instead.
                    arrTemplateFieldGRL = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTemplateFieldGRL)

                    If arrTemplateFieldGRL Is Nothing OrElse arrTemplateFieldGRL.Length = 0 Then
                        ' A new object replaces the criteria object. That is why Nombre, Cve_Doc
                        ' and Tipo_Sec are assigned again inside the With block instead of being
                        ' inherited from the search.
                        oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                        With oTemplateFieldGRL
                            .C_Dato = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            ' Dato_Gen receives a readable name that can differ from Nombre. Here
                            ' both are Codigo, but Descripcion below stores "Descripción" with an
                            ' accent. Only Nombre is matched by the lookup, so Dato_Gen can be
                            ' reworded without causing duplicate rows.
                            .Dato_Gen = "Codigo"
                            .Documentacion = sCmpDefinicion
                            .Idx_Tab = 10
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            ' On the CLS_DOC_GRL01 and CLS_Doc_Num03 rows written here, O_Dato and
                            ' O_Num are "1" exactly for the rows with Oculto "No": Descripcion,
                            ' Cantidad, ValorUnitario and Importe. Every hidden row gets "0".
                            .O_Dato = "0"
                            ' Codigo is registered hidden and without any catalog binding
                            ' (Cmp_Binding empty, Tab_Bng 0).
                            .Oculto = "Si"
                            ' Plantilla and Cve_Doc both receive TemplateId. The lookup filters on
                            ' Cve_Doc only.
                            .Plantilla = TemplateId
                            ' Rel_Def "1" is set only on Codigo, Descripcion and ValorUnitario.
                            ' Every other CLS_DOC_GRL01 and CLS_Doc_Num03 row here leaves Rel_Def
                            ' unset.
                            .Rel_Def = "1"
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Width = 112
                            ' Insert is called inside the With block on the row object itself,
                            ' after all its properties are assigned. A property assigned after
                            ' this call would not be part of the stored row.
                            .Insert()
                        End With
                    End If


                    'DESCRIPCION CONCEPTO
                    sFieldNameCP = "Descripcion"
                    sFieldDefinition = "[" & sFieldNameCP & "] varchar(1000)"
                    sCmpDefinicion = ""

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If
                    oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                    oTemplateFieldGRL.Nombre = sFieldNameCP
                    oTemplateFieldGRL.Cve_Doc = TemplateId
                    oTemplateFieldGRL.Tipo_Sec = "D"c

                    arrTemplateFieldGRL = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTemplateFieldGRL)

                    If arrTemplateFieldGRL Is Nothing OrElse arrTemplateFieldGRL.Length = 0 Then
                        oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                        With oTemplateFieldGRL
                            .C_Dato = 0
                            ' Descripcion is the only text field bound to the product catalog,
                            ' through both Cmp_Binding and Tab_Bng. It is visible and is given the
                            ' wider width of 400.
                            .Cmp_Binding = "Descripcion"
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Gen = "Descripción"
                            .Documentacion = sCmpDefinicion
                            .Idx_Tab = 12
                            .Llave = "No"
                            ' Longitud 500 is recorded only on Descripcion, ObservacionesDET6 to
                            ' ObservacionesDET10 and CuentaPredial. The other text rows leave it
                            ' unset.
                            .Longitud = 500
                            .Nombre = sFieldNameCP
                            .O_Dato = "1"
                            .Oculto = "No"
                            .Plantilla = TemplateId
                            .Rel_Def = "1"
                            .Tab_Bng = CLS_ProductoDAO.GetBindingProductos("Descripcion", "Descripcion")
                            .Tipo_Sec = "D"c
                            .Width = 400
                            .Insert()
                        End With
                    End If


                    'CANTIDAD
                    sFieldNameCP = "Cantidad"
                    ' Cantidad and ValorUnitario are the two entered amounts that every formula
                    ' below starts from. Their columns are float, like the computed amounts.
                    sFieldDefinition = "[" & sFieldNameCP & "] float"
                    sCmpDefinicion = ""

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If
                    ' Numeric fields are checked against CLS_Doc_Num03 with the same
                    ' lookup-then-insert rule. Only these rows carry Letra, Formula and
                    ' OrdenCalculo.
                    oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                    ' Numeric rows are searched with the same three criteria as text rows, but
                    ' through the CLS_Doc_Num03 class instead of CLS_DOC_GRL01.
                    oTemplateField.Nombre = sFieldNameCP
                    oTemplateField.Cve_Doc = TemplateId
                    oTemplateField.Tipo_Sec = "D"c

                    arrTemplateField = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oTemplateField)

                    If arrTemplateField Is Nothing OrElse arrTemplateField.Length = 0 Then
                        ' Cantidad's row sets none of DefValue, Formula, OrdenCalculo, SoloLectura
                        ' or Totalizable, so those keep whatever defaults a new CLS_Doc_Num03
                        ' carries. ValorUnitario below leaves the same five unset.
                        oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                        With oTemplateField
                            .C_Num = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            ' Dato_Num repeats the field name here. ValorUnitario below stores the
                            ' spaced text "Valor Unitario" instead, while its lookup still matches
                            ' on Nombre.
                            .Dato_Num = sFieldNameCP
                            .Documentacion = sCmpDefinicion
                            .Idx_Tab = 4
                            ' Cantidad is letter B, which the formulas of CantDstoDet, CantIVADet
                            ' and Importe all read. Changing this letter means rewriting those
                            ' three formula strings.
                            .Letra = "B"
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Num = "1"
                            .Oculto = "No"
                            .Plantilla = TemplateId
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            ' Cantidad is the only field given a validation string. Every other
                            ' numeric field stores Valida as an empty string.
                            .Valida = ">0^"
                            .Width = 112
                            .Insert()
                        End With
                    End If


                    'VALOR UNITARIO
                    sFieldNameCP = "ValorUnitario"
                    sFieldDefinition = "[" & sFieldNameCP & "] float"
                    sCmpDefinicion = ""

                    ' ValorUnitario is the second factor of the gross amount B*C that all three
                    ' formulas start from. With Cantidad 3 and ValorUnitario 100, that gross
                    ' amount is 300.
                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If
                    oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                    oTemplateField.Nombre = sFieldNameCP
                    oTemplateField.Cve_Doc = TemplateId
                    oTemplateField.Tipo_Sec = "D"c

                    arrTemplateField = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oTemplateField)

                    If arrTemplateField Is Nothing OrElse arrTemplateField.Length = 0 Then
                        oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                        With oTemplateField
                            .C_Num = 0
                            ' Cmp_Binding names the catalog column ValorUnitario. The same name is
                            ' passed twice to GetBindingProductos for Tab_Bng below.
                            .Cmp_Binding = "ValorUnitario"
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Num = "Valor Unitario"
                            .Documentacion = sCmpDefinicion
                            .Idx_Tab = 16
                            ' ValorUnitario is letter C, read by the same three formulas. It is
                            ' also bound to the product catalog through Cmp_Binding and Tab_Bng.
                            .Letra = "C"
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Num = "1"
                            .Oculto = "No"
                            .Plantilla = TemplateId
                            .Rel_Def = "1"
                            .Tab_Bng = CLS_ProductoDAO.GetBindingProductos("ValorUnitario", "ValorUnitario")
                            .Tipo_Sec = "D"c
                            .Valida = ""
                            .Width = 112
                            .Insert()
                        End With
                    End If


                    'Porcentaje de descuento a aplicar en el detalle.
                    sFieldNameCP = "PorcDstoDet"
                    ' From here on, sCmpDefinicion carries a description that is stored as
                    ' Documentacion on the template row. Where it is empty, the row's
                    ' documentation is empty.
                    sFieldDefinition = "[" & sFieldNameCP & "] float"
                    sCmpDefinicion = "Porcentaje de descuento a aplicar en el detalle."

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If
                    oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                    oTemplateField.Nombre = sFieldNameCP
                    oTemplateField.Cve_Doc = TemplateId
                    oTemplateField.Tipo_Sec = "D"c

                    arrTemplateField = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oTemplateField)

                    ' The formula rows inserted later name fixed letters. They read this field
                    ' only if its row holds Q, as a row inserted here does. When the lookup finds
                    ' an existing PorcDstoDet row, this block leaves that row and its letter
                    ' untouched.
                    If arrTemplateField Is Nothing OrElse arrTemplateField.Length = 0 Then
                        oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                        With oTemplateField
                            .C_Num = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Num = "Porc. Desto"
                            ' With DefValue 0 and no discount entered, CantDstoDet computes to 0.
                            ' For example, B = 4 and C = 25 give 4 * 25 * 0 / 100 = 0, and
                            ' CantIVADet then taxes the full 100.
                            .DefValue = 0
                            .Documentacion = sCmpDefinicion
                            .Formula = ""
                            .Idx_Tab = 56
                            ' PorcDstoDet holds letter Q, the discount percentage read by
                            ' CantDstoDet. Because that formula divides by 100, a 10 percent
                            ' discount is stored as 10.
                            .Letra = "Q"
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Num = "0"
                            .Oculto = "Si"
                            ' Plain inputs keep OrdenCalculo 0. The formula rows take 1, 2 and 3
                            ' in the order CantDstoDet, CantIVADet, Importe, which is also the
                            ' order in which each formula reads the result of the one before it.
                            .OrdenCalculo = 0
                            .Plantilla = TemplateId
                            ' PorcDstoDet, CantDstoDet, IVA and CantIVADet are all registered
                            ' hidden and read-only, each with DefValue 0.
                            .SoloLectura = "Si"
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Totalizable = False
                            .Valida = ""
                            .Width = 112
                            .Insert()
                        End With
                    End If


                    'Cantidad calculada de descuento.
                    sFieldNameCP = "CantDstoDet"
                    ' CantDstoDet has to keep letter R, because both CantIVADet and Importe read R
                    ' in their formulas.
                    sFieldDefinition = "[" & sFieldNameCP & "] float"
                    sCmpDefinicion = "Cantidad calculada de descuento."

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If
                    oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                    oTemplateField.Nombre = sFieldNameCP
                    oTemplateField.Cve_Doc = TemplateId
                    oTemplateField.Tipo_Sec = "D"c

                    arrTemplateField = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oTemplateField)

                    If arrTemplateField Is Nothing OrElse arrTemplateField.Length = 0 Then
                        oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                        With oTemplateField
                            .C_Num = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Num = "Cant. Desto."
                            .DefValue = 0
                            .Documentacion = sCmpDefinicion
                            ' CantDstoDet multiplies Cantidad (B), ValorUnitario (C) and
                            ' PorcDstoDet (Q), then divides by 100. Example: B = 3, C = 100, Q =
                            ' 10 gives 3 * 100 * 10 / 100 = 30. The letters in this string must
                            ' match the Letra values set in those three blocks. Changing a letter
                            ' there without changing it here breaks the formula.
                            .Formula = "B*C*Q/100"
                            .Idx_Tab = 60
                            .Letra = "R"
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Num = "0"
                            .Oculto = "Si"
                            ' The lowest OrdenCalculo among the formula rows. CantDstoDet reads
                            ' only B, C and Q, and none of those three rows carries a formula.
                            .OrdenCalculo = 1
                            .Plantilla = TemplateId
                            .SoloLectura = "Si"
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            ' Totalizable is True only for the computed amounts CantDstoDet,
                            ' CantIVADet and Importe. Percentages, inputs and spare fields are
                            ' left False.
                            .Totalizable = True
                            .Valida = ""
                            .Width = 112
                            .Insert()
                        End With
                    End If


                    'PORCENTAJE IVA
                    sFieldNameCP = "IVA"
                    ' IVA stores the rate; the amount goes to CantIVADet. Letter P is read only by
                    ' CantIVADet's formula, and Importe's formula does not name it.
                    sFieldDefinition = "[" & sFieldNameCP & "] float"
                    sCmpDefinicion = ""

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If
                    oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                    oTemplateField.Nombre = sFieldNameCP
                    oTemplateField.Cve_Doc = TemplateId
                    oTemplateField.Tipo_Sec = "D"
                    arrTemplateField = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oTemplateField)

                    If arrTemplateField Is Nothing OrElse arrTemplateField.Length = 0 Then
                        oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                        With oTemplateField
                            .C_Num = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Num = sFieldNameCP
                            .DefValue = 0
                            .Documentacion = sCmpDefinicion
                            .Formula = ""
                            .Idx_Tab = 60
                            ' IVA holds letter P, the percentage that CantIVADet divides by 100,
                            ' so an entry of 16 means 16 percent, not 0.16. With DefValue 0 and no
                            ' rate entered, the IVA amount formula yields 0.
                            .Letra = "P"
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Num = "0"
                            .Oculto = "Si"
                            .OrdenCalculo = 0
                            .Plantilla = TemplateId
                            .SoloLectura = "Si"
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Totalizable = False
                            .Valida = ""
                            .Width = 112
                            .Insert()
                        End With
                    End If


                    'Cantidad calculada de IVA en detalle.
                    sFieldNameCP = "CantIVADet"
                    ' CantIVADet has to keep letter S, because Importe reads S in its formula.
                    sFieldDefinition = "[" & sFieldNameCP & "] float"
                    sCmpDefinicion = "Cantidad calculada de IVA en detalle."

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If
                    oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                    oTemplateField.Nombre = sFieldNameCP
                    oTemplateField.Cve_Doc = TemplateId
                    oTemplateField.Tipo_Sec = "D"c

                    arrTemplateField = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oTemplateField)

                    If arrTemplateField Is Nothing OrElse arrTemplateField.Length = 0 Then
                        oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                        With oTemplateField
                            .C_Num = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Num = "Cant. IVA."
                            .DefValue = 0
                            .Documentacion = sCmpDefinicion
                            ' CantIVADet applies the IVA percentage to the amount after discount.
                            ' Example: B = 3, C = 100, R = 30, P = 16 gives (300 - 30) * 16 / 100
                            ' = 43.2. It reads R, the letter of CantDstoDet, and its OrdenCalculo
                            ' of 2 is higher than the 1 given to that field.
                            .Formula = "((B*C)-(R))*P/100"
                            .Idx_Tab = 64
                            .Letra = "S"
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Num = "0"
                            .Oculto = "Si"
                            .OrdenCalculo = 2
                            .Plantilla = TemplateId
                            .SoloLectura = "Si"
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Totalizable = True
                            .Valida = ""
                            .Width = 112
                            .Insert()
                        End With
                    End If

                    'Porcentaje de IEPS en detalle.
                    sFieldNameCP = "IepsPorcentajeDET"
                    sFieldDefinition = "[" & sFieldNameCP & "] float"
                    sCmpDefinicion = "Campo para almacenar el porcentaje de impuesto IEPS."

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If
                    oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                    oTemplateField.Nombre = sFieldNameCP
                    oTemplateField.Cve_Doc = TemplateId
                    oTemplateField.Tipo_Sec = "D"c

                    arrTemplateField = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oTemplateField)

                    ' An existing IEPS row is kept as it is. Its stored letter is not compared
                    ' against AM or AN, so a row that already exists keeps whatever letter it had.
                    If arrTemplateField Is Nothing OrElse arrTemplateField.Length = 0 Then
                        oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                        With oTemplateField
                            .C_Num = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Num = "Ieps Porcentaje"
                            ' The two IEPS fields are plain stored values with no formula. They
                            ' are editable (SoloLectura "No"), and no formula shown here reads AM
                            ' or AN.
                            .DefValue = "0"
                            .Documentacion = sCmpDefinicion
                            .Formula = ""
                            .Idx_Tab = 535
                            ' IepsPorcentajeDET and IepsImporteDET use the fixed letters AM and
                            ' AN.
                            .Letra = "AM"
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Num = "0"
                            .Oculto = "Si"
                            .OrdenCalculo = 0
                            .Plantilla = TemplateId
                            .SoloLectura = "No"
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Totalizable = False
                            .Valida = ""
                            .Width = 112
                            .Insert()
                        End With
                    End If

                    'Importe de IEPS en detalle.
                    sFieldNameCP = "IepsImporteDET"
                    sFieldDefinition = "[" & sFieldNameCP & "] float"
                    sCmpDefinicion = "Campo para almacenar el importe de impuesto IEPS."

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If
                    oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                    oTemplateField.Nombre = sFieldNameCP
                    oTemplateField.Cve_Doc = TemplateId
                    oTemplateField.Tipo_Sec = "D"c

                    arrTemplateField = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oTemplateField)

                    If arrTemplateField Is Nothing OrElse arrTemplateField.Length = 0 Then
                        oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                        With oTemplateField
                            .C_Num = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Num = "Ieps Importe"
                            .DefValue = "0"
                            .Documentacion = sCmpDefinicion
                            .Formula = ""
                            .Idx_Tab = 540
                            .Letra = "AN"
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Num = "0"
                            .Oculto = "Si"
                            .OrdenCalculo = 0
                            .Plantilla = TemplateId
                            .SoloLectura = "No"
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Totalizable = False
                            .Valida = ""
                            .Width = 112
                            .Insert()
                        End With
                    End If

                    'IMPORTE TOTAL
                    sFieldNameCP = "Importe"
                    ' The Importe column is a float like every other amount here. Its value in the
                    ' template comes from the formula on letter D.
                    sFieldDefinition = "[" & sFieldNameCP & "] float"
                    sCmpDefinicion = ""

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If
                    oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                    oTemplateField.Nombre = sFieldNameCP
                    oTemplateField.Cve_Doc = TemplateId
                    oTemplateField.Tipo_Sec = "D"
                    arrTemplateField = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oTemplateField)

                    If arrTemplateField Is Nothing OrElse arrTemplateField.Length = 0 Then
                        oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                        With oTemplateField
                            .C_Num = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Num = sFieldNameCP
                            .Documentacion = sCmpDefinicion
                            ' Importe is the gross amount, minus the discount amount (R), plus the
                            ' IVA amount (S). With B = 3, C = 100, R = 30 and S = 43.2 it gives
                            ' 300 - 30 + 43.2 = 313.2. The IEPS fields (AM, AN) are not part of
                            ' this formula.
                            .Formula = "(B*C)-R+S"
                            .Idx_Tab = 68
                            ' Importe takes letter D. It is visible (Oculto "No") and read-only,
                            ' so its value comes from the formula rather than from input.
                            .Letra = "D"
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Num = "1"
                            .Oculto = "No"
                            ' OrdenCalculo 3 makes Importe the last step of the chain. Example: B
                            ' = 2, C = 50, Q = 0 and P = 16. CantDstoDet gives 2 * 50 * 0 / 100 =
                            ' 0. CantIVADet gives (100 - 0) * 16 / 100 = 16. Importe gives 100 - 0
                            ' + 16 = 116.
                            .OrdenCalculo = 3
                            .Plantilla = TemplateId
                            .SoloLectura = "Si"
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Totalizable = True
                            .Valida = ""
                            .Width = 112
                            .Insert()
                        End With
                    End If


                    'OBSERVACIONES
                    sFieldNameCP = "ObservacionesDET"
                    ' ObservacionesDET is the first of the hidden free-text detail fields. Each is
                    ' a varchar or nvarchar column with no catalog binding.
                    sFieldDefinition = "[" & sFieldNameCP & "] varchar(1000)"
                    ' Free text up to varchar(1000), the same size as Descripcion. Unlike
                    ' ObservacionesDET2 to ObservacionesDET10, this row is registered 400 wide.
                    sCmpDefinicion = ""

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                    oTemplateFieldGRL.Nombre = sFieldNameCP
                    oTemplateFieldGRL.Cve_Doc = TemplateId
                    oTemplateFieldGRL.Tipo_Sec = "D"c
                    arrTemplateFieldGRL = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTemplateFieldGRL)

                    If arrTemplateFieldGRL Is Nothing OrElse arrTemplateFieldGRL.Length = 0 Then
                        oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                        With oTemplateFieldGRL
                            .C_Dato = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Gen = "Observaciones"
                            .Documentacion = sCmpDefinicion
                            ' From ObservacionesDET onward, Idx_Tab rises in steps of 5 or 10 in
                            ' the order the fields appear here, from 450 up to the 585 of
                            ' CuentaPredial.
                            .Idx_Tab = 450
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Dato = "0"
                            .Oculto = "Si"
                            .Plantilla = TemplateId
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Width = 400
                            .Insert()
                        End With
                    End If


                    'EXCLUIR DEL CFD
                    sFieldNameCP = "ExcluirDelCFD"
                    ' ExcluirDelCFD is a flag stored in a float column, with DefValue "0" and
                    ' letter AA. Its documentation text says it marks whether the line takes part
                    ' in generating the CFD.
                    sFieldDefinition = "[" & sFieldNameCP & "] float"
                    sCmpDefinicion = "Indica si el concepto debe incluirse en la generación del CFD."

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                    oTemplateField.Nombre = sFieldNameCP
                    oTemplateField.Cve_Doc = TemplateId
                    oTemplateField.Tipo_Sec = "D"c
                    arrTemplateField = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oTemplateField)

                    If arrTemplateField Is Nothing OrElse arrTemplateField.Length = 0 Then
                        oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                        With oTemplateField
                            .C_Num = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Num = sFieldNameCP
                            .DefValue = "0"
                            .Documentacion = sCmpDefinicion
                            .Formula = ""
                            .Idx_Tab = 460
                            ' AA and AB are fixed letters. They are kept apart from the letters B
                            ' to S used by the formulas and from AH to AN used by the spare and
                            ' IEPS fields.
                            .Letra = "AA"
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Num = "0"
                            .Oculto = "Si"
                            .OrdenCalculo = 0
                            .Plantilla = TemplateId
                            ' Both exclusion flags are editable (SoloLectura "No") but hidden,
                            ' with OrdenCalculo 0 and no formula.
                            .SoloLectura = "No"
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Totalizable = False
                            .Valida = ""
                            .Width = 112
                            .Insert()
                        End With
                    End If


                    'EXCLUIR DE LA IMPRESION
                    sFieldNameCP = "ExcluirDeImpresion"
                    ' ExcluirDeImpresion follows the same pattern with letter AB. Its
                    ' documentation refers to the printed invoice rather than the CFD.
                    sFieldDefinition = "[" & sFieldNameCP & "] float"
                    sCmpDefinicion = "Indica si el concepto debe considerarse en el formato impreso de la factura."

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                    oTemplateField.Nombre = sFieldNameCP
                    oTemplateField.Cve_Doc = TemplateId
                    oTemplateField.Tipo_Sec = "D"c
                    arrTemplateField = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oTemplateField)

                    If arrTemplateField Is Nothing OrElse arrTemplateField.Length = 0 Then
                        oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                        With oTemplateField
                            .C_Num = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Num = sFieldNameCP
                            .DefValue = "0"
                            .Documentacion = sCmpDefinicion
                            .Formula = ""
                            .Idx_Tab = 465
                            .Letra = "AB"
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Num = "0"
                            .Oculto = "Si"
                            .OrdenCalculo = 0
                            .Plantilla = TemplateId
                            .SoloLectura = "No"
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Totalizable = False
                            .Valida = ""
                            .Width = 112
                            .Insert()
                        End With
                    End If

                    'PEDIMENTO
                    sFieldNameCP = "Pedimento"
                    ' Pedimento, FhaPedimento and Aduana use the same version switch as Codigo.
                    ' FhaPedimento is therefore stored as text, not as a date column.
                    If bSQLIsLowerThan2005 Then
                        ' The same choice between text and nvarchar(MAX) as for Codigo, written by
                        ' concatenation instead of String.Format. On newer servers both forms
                        ' produce "[Pedimento] nvarchar(MAX)".
                        sFieldDefinition = String.Format("[{0}] text", sFieldNameCP)
                    Else
                        sFieldDefinition = "[" & sFieldNameCP & "] nvarchar(MAX)"
                    End If
                    sCmpDefinicion = ""

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    ' Pedimento, FhaPedimento and Aduana are registered the same way apart from
                    ' name, label and Idx_Tab (470, 475, 480). All three are hidden, 400 wide and
                    ' unbound.
                    oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                    oTemplateFieldGRL.Nombre = sFieldNameCP
                    oTemplateFieldGRL.Cve_Doc = TemplateId
                    oTemplateFieldGRL.Tipo_Sec = "D"c
                    arrTemplateFieldGRL = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTemplateFieldGRL)

                    If arrTemplateFieldGRL Is Nothing OrElse arrTemplateFieldGRL.Length = 0 Then
                        oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                        With oTemplateFieldGRL
                            .C_Dato = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Gen = "Pedimento"
                            .Documentacion = sCmpDefinicion
                            .Idx_Tab = 470
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Dato = "0"
                            .Oculto = "Si"
                            .Plantilla = TemplateId
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Width = 400
                            .Insert()
                        End With
                    End If

                    'Fecha PEDIMENTO
                    sFieldNameCP = "FhaPedimento"
                    If bSQLIsLowerThan2005 Then
                        sFieldDefinition = String.Format("[{0}] text", sFieldNameCP)
                    Else
                        sFieldDefinition = "[" & sFieldNameCP & "] nvarchar(MAX)"
                    End If
                    sCmpDefinicion = ""

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                    oTemplateFieldGRL.Nombre = sFieldNameCP
                    oTemplateFieldGRL.Cve_Doc = TemplateId
                    oTemplateFieldGRL.Tipo_Sec = "D"c
                    arrTemplateFieldGRL = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTemplateFieldGRL)

                    If arrTemplateFieldGRL Is Nothing OrElse arrTemplateFieldGRL.Length = 0 Then
                        oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                        With oTemplateFieldGRL
                            .C_Dato = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            ' Dato_Gen keeps the column name FhaPedimento as it is, unlike the
                            ' spaced labels stored on most other rows.
                            .Dato_Gen = "FhaPedimento"
                            .Documentacion = sCmpDefinicion
                            .Idx_Tab = 475
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Dato = "0"
                            .Oculto = "Si"
                            .Plantilla = TemplateId
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Width = 400
                            .Insert()
                        End With
                    End If

                    'ADUANA
                    sFieldNameCP = "Aduana"
                    If bSQLIsLowerThan2005 Then
                        sFieldDefinition = String.Format("[{0}] text", sFieldNameCP)
                    Else
                        sFieldDefinition = "[" & sFieldNameCP & "] nvarchar(MAX)"
                    End If
                    sCmpDefinicion = ""

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                    oTemplateFieldGRL.Nombre = sFieldNameCP
                    oTemplateFieldGRL.Cve_Doc = TemplateId
                    oTemplateFieldGRL.Tipo_Sec = "D"c
                    arrTemplateFieldGRL = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTemplateFieldGRL)

                    If arrTemplateFieldGRL Is Nothing OrElse arrTemplateFieldGRL.Length = 0 Then
                        oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                        With oTemplateFieldGRL
                            .C_Dato = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Gen = "Aduana"
                            .Documentacion = sCmpDefinicion
                            .Idx_Tab = 480
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Dato = "0"
                            .Oculto = "Si"
                            .Plantilla = TemplateId
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Width = 400
                            .Insert()
                        End With
                    End If

                    'DESCRIPCION LARGA
                    sFieldNameCP = "DescripcionLarga"
                    ' DescripcionLarga stays at nvarchar(4000), the largest fixed nvarchar length
                    ' SQL Server accepts, so it needs no version switch.
                    sFieldDefinition = "[" & sFieldNameCP & "] nvarchar(4000)"
                    sCmpDefinicion = ""

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                    oTemplateFieldGRL.Nombre = sFieldNameCP
                    oTemplateFieldGRL.Cve_Doc = TemplateId
                    oTemplateFieldGRL.Tipo_Sec = "D"c
                    arrTemplateFieldGRL = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTemplateFieldGRL)

                    If arrTemplateFieldGRL Is Nothing OrElse arrTemplateFieldGRL.Length = 0 Then
                        oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                        With oTemplateFieldGRL
                            .C_Dato = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Gen = "Descripció Larga"
                            .Documentacion = sCmpDefinicion
                            .Idx_Tab = 485
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Dato = "0"
                            .Oculto = "Si"
                            .Plantilla = TemplateId
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Width = 400
                            .Insert()
                        End With
                    End If

                    ' Campo adicional para almacenar valores del detalle de la comprobacion.
                    sFieldNameCP = "ObservacionesDET2"
                    ' ObservacionesDET2 to ObservacionesDET10 are hidden nvarchar(500) columns
                    ' with empty documentation. DET6 to DET10 also record Longitud 500 on their
                    ' template rows.
                    sFieldDefinition = "[" & sFieldNameCP & "] nvarchar(500)"
                    sCmpDefinicion = ""

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                    oTemplateFieldGRL.Nombre = sFieldNameCP
                    oTemplateFieldGRL.Cve_Doc = TemplateId
                    oTemplateFieldGRL.Tipo_Sec = "D"c
                    arrTemplateFieldGRL = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTemplateFieldGRL)

                    If arrTemplateFieldGRL Is Nothing OrElse arrTemplateFieldGRL.Length = 0 Then
                        oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                        With oTemplateFieldGRL
                            .C_Dato = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Gen = "Observaciones 2"
                            .Documentacion = sCmpDefinicion
                            .Idx_Tab = 490
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Dato = "0"
                            .Oculto = "Si"
                            .Plantilla = TemplateId
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            ' ObservacionesDET2 to ObservacionesDET10 are registered 112 wide,
                            ' narrower than the 400 of ObservacionesDET, although their columns
                            ' are nvarchar(500).
                            .Width = 112
                            .Insert()
                        End With
                    End If


                    ' Campo adicional para almacenar valores del detalle de la comprobacion.
                    sFieldNameCP = "ObservacionesDET3"
                    sFieldDefinition = "[" & sFieldNameCP & "] nvarchar(500)"
                    sCmpDefinicion = ""

                    ' Each numbered Observaciones block is checked on its own. A database that
                    ' already has ObservacionesDET2 and ObservacionesDET3 gets only
                    ' ObservacionesDET4 and ObservacionesDET5 queued.
                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                    oTemplateFieldGRL.Nombre = sFieldNameCP
                    oTemplateFieldGRL.Cve_Doc = TemplateId
                    oTemplateFieldGRL.Tipo_Sec = "D"c
                    arrTemplateFieldGRL = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTemplateFieldGRL)

                    If arrTemplateFieldGRL Is Nothing OrElse arrTemplateFieldGRL.Length = 0 Then
                        oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                        With oTemplateFieldGRL
                            .C_Dato = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Gen = "Observaciones 3"
                            .Documentacion = sCmpDefinicion
                            .Idx_Tab = 495
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Dato = "0"
                            .Oculto = "Si"
                            .Plantilla = TemplateId
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Width = 112
                            .Insert()
                        End With
                    End If


                    ' Campo adicional para almacenar valores del detalle de la comprobacion.
                    sFieldNameCP = "ObservacionesDET4"
                    sFieldDefinition = "[" & sFieldNameCP & "] nvarchar(500)"
                    sCmpDefinicion = ""

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                    oTemplateFieldGRL.Nombre = sFieldNameCP
                    oTemplateFieldGRL.Cve_Doc = TemplateId
                    oTemplateFieldGRL.Tipo_Sec = "D"c
                    arrTemplateFieldGRL = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTemplateFieldGRL)

                    If arrTemplateFieldGRL Is Nothing OrElse arrTemplateFieldGRL.Length = 0 Then
                        oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                        With oTemplateFieldGRL
                            .C_Dato = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Gen = "Observaciones 4"
                            .Documentacion = sCmpDefinicion
                            .Idx_Tab = 500
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Dato = "0"
                            .Oculto = "Si"
                            .Plantilla = TemplateId
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Width = 112
                            .Insert()
                        End With
                    End If


                    ' Campo adicional para almacenar valores del detalle de la comprobacion.
                    sFieldNameCP = "ObservacionesDET5"
                    sFieldDefinition = "[" & sFieldNameCP & "] nvarchar(500)"
                    sCmpDefinicion = ""

                    ' ObservacionesDET5 closes the first group of numbered text fields.
                    ' ObservacionesDET6 to ObservacionesDET10 come after ExtraNumericoDET1 to
                    ' ExtraNumericoDET5, both in the queued column order and in Idx_Tab (505, then
                    ' 510 to 530, then 535).
                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                    oTemplateFieldGRL.Nombre = sFieldNameCP
                    oTemplateFieldGRL.Cve_Doc = TemplateId
                    oTemplateFieldGRL.Tipo_Sec = "D"c
                    arrTemplateFieldGRL = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTemplateFieldGRL)

                    If arrTemplateFieldGRL Is Nothing OrElse arrTemplateFieldGRL.Length = 0 Then
                        oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                        With oTemplateFieldGRL
                            .C_Dato = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Gen = "Observaciones 5"
                            .Documentacion = sCmpDefinicion
                            .Idx_Tab = 505
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Dato = "0"
                            .Oculto = "Si"
                            .Plantilla = TemplateId
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Width = 112
                            .Insert()
                        End With
                    End If


                    ' Campo adicional para almacenar valores del detalle de la comprobacion.
                    sFieldNameCP = "ExtraNumericoDET1"
                    ' ExtraNumericoDET1 to ExtraNumericoDET5 take the fixed letters AH to AL.
                    ' ExtraNumericoDET6 to ExtraNumericoDET10 instead draw their letters from
                    ' sLetter.
                    sFieldDefinition = "[" & sFieldNameCP & "] float"
                    ' The same description text is stored as Documentacion on all ten
                    ' ExtraNumericoDET rows.
                    sCmpDefinicion = "Campo adicional para almacenar valores numéricos."

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                    oTemplateField.Nombre = sFieldNameCP
                    oTemplateField.Cve_Doc = TemplateId
                    oTemplateField.Tipo_Sec = "D"c
                    arrTemplateField = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oTemplateField)

                    If arrTemplateField Is Nothing OrElse arrTemplateField.Length = 0 Then
                        oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                        With oTemplateField
                            .C_Num = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            ' Dato_Num leaves DET out of the name, storing ExtraNumerico1 while
                            ' Nombre is ExtraNumericoDET1. Only Nombre is used by the lookup.
                            .Dato_Num = "ExtraNumerico1"
                            .DefValue = "0"
                            .Documentacion = sCmpDefinicion
                            .Formula = ""
                            .Idx_Tab = 510
                            .Letra = "AH"
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Num = "0"
                            .Oculto = "Si"
                            .OrdenCalculo = 0
                            .Plantilla = TemplateId
                            ' The spare numeric rows are editable and hidden, with no formula,
                            ' OrdenCalculo 0 and Totalizable False. None of the formulas written
                            ' here names their letters.
                            .SoloLectura = "No"
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Totalizable = False
                            .Valida = ""
                            .Width = 112
                            .Insert()
                        End With
                    End If


                    ' Campo adicional para almacenar valores del detalle de la comprobacion.
                    sFieldNameCP = "ExtraNumericoDET2"
                    sFieldDefinition = "[" & sFieldNameCP & "] float"
                    sCmpDefinicion = "Campo adicional para almacenar valores numéricos."

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                    oTemplateField.Nombre = sFieldNameCP
                    oTemplateField.Cve_Doc = TemplateId
                    oTemplateField.Tipo_Sec = "D"c
                    arrTemplateField = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oTemplateField)

                    If arrTemplateField Is Nothing OrElse arrTemplateField.Length = 0 Then
                        oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                        With oTemplateField
                            .C_Num = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Num = "ExtraNumerico2"
                            .DefValue = "0"
                            .Documentacion = sCmpDefinicion
                            .Formula = ""
                            .Idx_Tab = 515
                            .Letra = "AI"
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Num = "0"
                            .Oculto = "Si"
                            .OrdenCalculo = 0
                            .Plantilla = TemplateId
                            .SoloLectura = "No"
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Totalizable = False
                            .Valida = ""
                            .Width = 112
                            .Insert()
                        End With
                    End If


                    ' Campo adicional para almacenar valores del detalle de la comprobacion.
                    sFieldNameCP = "ExtraNumericoDET3"
                    sFieldDefinition = "[" & sFieldNameCP & "] float"
                    sCmpDefinicion = "Campo adicional para almacenar valores numéricos."

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                    oTemplateField.Nombre = sFieldNameCP
                    oTemplateField.Cve_Doc = TemplateId
                    oTemplateField.Tipo_Sec = "D"c
                    arrTemplateField = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oTemplateField)

                    ' As with every other field, this row is only inserted when it is missing. An
                    ' existing ExtraNumericoDET3 row keeps its stored letter even if that letter
                    ' is not AJ.
                    If arrTemplateField Is Nothing OrElse arrTemplateField.Length = 0 Then
                        oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                        With oTemplateField
                            .C_Num = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Num = "ExtraNumerico3"
                            .DefValue = "0"
                            .Documentacion = sCmpDefinicion
                            .Formula = ""
                            .Idx_Tab = 520
                            .Letra = "AJ"
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Num = "0"
                            .Oculto = "Si"
                            .OrdenCalculo = 0
                            .Plantilla = TemplateId
                            .SoloLectura = "No"
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Totalizable = False
                            .Valida = ""
                            .Width = 112
                            .Insert()
                        End With
                    End If


                    ' Campo adicional para almacenar valores del detalle de la comprobacion.
                    sFieldNameCP = "ExtraNumericoDET4"
                    sFieldDefinition = "[" & sFieldNameCP & "] float"
                    sCmpDefinicion = "Campo adicional para almacenar valores numéricos."

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                    oTemplateField.Nombre = sFieldNameCP
                    oTemplateField.Cve_Doc = TemplateId
                    oTemplateField.Tipo_Sec = "D"c
                    arrTemplateField = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oTemplateField)

                    If arrTemplateField Is Nothing OrElse arrTemplateField.Length = 0 Then
                        oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                        With oTemplateField
                            .C_Num = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Num = "ExtraNumerico4"
                            .DefValue = "0"
                            .Documentacion = sCmpDefinicion
                            .Formula = ""
                            .Idx_Tab = 525
                            .Letra = "AK"
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Num = "0"
                            .Oculto = "Si"
                            .OrdenCalculo = 0
                            .Plantilla = TemplateId
                            .SoloLectura = "No"
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Totalizable = False
                            .Valida = ""
                            .Width = 112
                            .Insert()
                        End With
                    End If


                    ' Campo adicional para almacenar valores del detalle de la comprobacion.
                    sFieldNameCP = "ExtraNumericoDET5"
                    sFieldDefinition = "[" & sFieldNameCP & "] float"
                    sCmpDefinicion = "Campo adicional para almacenar valores numéricos."

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                    oTemplateField.Nombre = sFieldNameCP
                    oTemplateField.Cve_Doc = TemplateId
                    oTemplateField.Tipo_Sec = "D"c
                    arrTemplateField = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oTemplateField)

                    If arrTemplateField Is Nothing OrElse arrTemplateField.Length = 0 Then
                        oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                        With oTemplateField
                            .C_Num = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Num = "ExtraNumerico5"
                            .DefValue = "0"
                            .Documentacion = sCmpDefinicion
                            .Formula = ""
                            .Idx_Tab = 530
                            .Letra = "AL"
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Num = "0"
                            .Oculto = "Si"
                            .OrdenCalculo = 0
                            .Plantilla = TemplateId
                            .SoloLectura = "No"
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Totalizable = False
                            .Valida = ""
                            .Width = 112
                            .Insert()
                        End With
                    End If


                    ' Campo adicional para almacenar valores del detalle de la comprobacion.
                    sFieldNameCP = "ObservacionesDET6"
                    sFieldDefinition = "[" & sFieldNameCP & "] nvarchar(500)"
                    sCmpDefinicion = ""

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                    oTemplateFieldGRL.Nombre = sFieldNameCP
                    oTemplateFieldGRL.Cve_Doc = TemplateId
                    oTemplateFieldGRL.Tipo_Sec = "D"c
                    arrTemplateFieldGRL = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTemplateFieldGRL)

                    If arrTemplateFieldGRL Is Nothing OrElse arrTemplateFieldGRL.Length = 0 Then
                        oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                        With oTemplateFieldGRL
                            .C_Dato = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Gen = "Observaciones 6"
                            .Documentacion = sCmpDefinicion
                            .Idx_Tab = 535
                            .Longitud = 500
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Dato = "0"
                            .Oculto = "Si"
                            .Plantilla = TemplateId
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Width = 112
                            .Insert()
                        End With
                    End If


                    ' Campo adicional para almacenar valores del detalle de la comprobacion.
                    sFieldNameCP = "ObservacionesDET7"
                    sFieldDefinition = "[" & sFieldNameCP & "] nvarchar(500)"
                    sCmpDefinicion = ""

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                    oTemplateFieldGRL.Nombre = sFieldNameCP
                    oTemplateFieldGRL.Cve_Doc = TemplateId
                    oTemplateFieldGRL.Tipo_Sec = "D"c
                    arrTemplateFieldGRL = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTemplateFieldGRL)

                    If arrTemplateFieldGRL Is Nothing OrElse arrTemplateFieldGRL.Length = 0 Then
                        oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                        With oTemplateFieldGRL
                            .C_Dato = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Gen = "Observaciones 7"
                            .Documentacion = sCmpDefinicion
                            .Idx_Tab = 540
                            .Longitud = 500
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Dato = "0"
                            .Oculto = "Si"
                            .Plantilla = TemplateId
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Width = 112
                            .Insert()
                        End With
                    End If


                    ' Campo adicional para almacenar valores del detalle de la comprobacion.
                    sFieldNameCP = "ObservacionesDET8"
                    sFieldDefinition = "[" & sFieldNameCP & "] nvarchar(500)"
                    sCmpDefinicion = ""

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                    oTemplateFieldGRL.Nombre = sFieldNameCP
                    oTemplateFieldGRL.Cve_Doc = TemplateId
                    oTemplateFieldGRL.Tipo_Sec = "D"c
                    arrTemplateFieldGRL = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTemplateFieldGRL)

                    If arrTemplateFieldGRL Is Nothing OrElse arrTemplateFieldGRL.Length = 0 Then
                        oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                        With oTemplateFieldGRL
                            .C_Dato = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Gen = "Observaciones 8"
                            .Documentacion = sCmpDefinicion
                            .Idx_Tab = 545
                            .Longitud = 500
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Dato = "0"
                            .Oculto = "Si"
                            .Plantilla = TemplateId
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Width = 112
                            .Insert()
                        End With
                    End If


                    ' Campo adicional para almacenar valores del detalle de la comprobacion.
                    sFieldNameCP = "ObservacionesDET9"
                    sFieldDefinition = "[" & sFieldNameCP & "] nvarchar(500)"
                    sCmpDefinicion = ""

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                    oTemplateFieldGRL.Nombre = sFieldNameCP
                    oTemplateFieldGRL.Cve_Doc = TemplateId
                    oTemplateFieldGRL.Tipo_Sec = "D"c
                    arrTemplateFieldGRL = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTemplateFieldGRL)

                    If arrTemplateFieldGRL Is Nothing OrElse arrTemplateFieldGRL.Length = 0 Then
                        oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                        With oTemplateFieldGRL
                            .C_Dato = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Gen = "Observaciones 9"
                            .Documentacion = sCmpDefinicion
                            .Idx_Tab = 550
                            .Longitud = 500
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Dato = "0"
                            .Oculto = "Si"
                            .Plantilla = TemplateId
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Width = 112
                            .Insert()
                        End With
                    End If


                    ' Campo adicional para almacenar valores del detalle de la comprobacion.
                    sFieldNameCP = "ObservacionesDET10"
                    sFieldDefinition = "[" & sFieldNameCP & "] nvarchar(500)"
                    sCmpDefinicion = ""

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                    oTemplateFieldGRL.Nombre = sFieldNameCP
                    oTemplateFieldGRL.Cve_Doc = TemplateId
                    oTemplateFieldGRL.Tipo_Sec = "D"c
                    arrTemplateFieldGRL = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTemplateFieldGRL)

                    If arrTemplateFieldGRL Is Nothing OrElse arrTemplateFieldGRL.Length = 0 Then
                        oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                        With oTemplateFieldGRL
                            .C_Dato = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Gen = "Observaciones 10"
                            .Documentacion = sCmpDefinicion
                            .Idx_Tab = 555
                            .Longitud = 500
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Dato = "0"
                            .Oculto = "Si"
                            .Plantilla = TemplateId
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Width = 112
                            .Insert()
                        End With
                    End If


                    ' Campo adicional para almacenar valores del detalle de la comprobacion.
                    sFieldNameCP = "ExtraNumericoDET6"
                    ' ExtraNumericoDET6 opens the group whose letters depend on the template. Its
                    ' column is still a plain float, queued exactly like the others.
                    sFieldDefinition = "[" & sFieldNameCP & "] float"
                    sCmpDefinicion = "Campo adicional para almacenar valores numéricos."

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                    oTemplateField.Nombre = sFieldNameCP
                    oTemplateField.Cve_Doc = TemplateId
                    oTemplateField.Tipo_Sec = "D"c
                    arrTemplateField = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oTemplateField)

                    If arrTemplateField Is Nothing OrElse arrTemplateField.Length = 0 Then
                        oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                        With oTemplateField
                            .C_Num = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Num = "ExtraNumerico6"
                            .DefValue = "0"
                            .Documentacion = sCmpDefinicion
                            .Formula = ""
                            .Idx_Tab = 560
                            ' This is the first of the five extra numeric fields whose letter is
                            ' taken from sLetter rather than written as a constant.
                            .Letra = sLetter
                            ' The advance happens after the assignment and inside the insert
                            ' branch. So ExtraNumericoDET6 gets the value exactly as GetLastLetter
                            ' returned it. Each inserted extra field gets a different value, and a
                            ' field that already exists leaves sLetter unchanged for the next one.
                            sLetter = LORVAVEX.PROCNASA.BusinessLayer.CLS_AlphaNumericCodes.GetNextLetter(sLetter)
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Num = "0"
                            .Oculto = "Si"
                            .OrdenCalculo = 0
                            .Plantilla = TemplateId
                            .SoloLectura = "No"
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Totalizable = False
                            .Valida = ""
                            .Width = 112
                            .Insert()
                        End With
                    End If

                    ' Campo adicional para almacenar valores del detalle de la comprobacion.
                    sFieldNameCP = "ExtraNumericoDET7"
                    sFieldDefinition = "[" & sFieldNameCP & "] float"
                    sCmpDefinicion = "Campo adicional para almacenar valores numéricos."

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                    oTemplateField.Nombre = sFieldNameCP
                    oTemplateField.Cve_Doc = TemplateId
                    oTemplateField.Tipo_Sec = "D"c
                    arrTemplateField = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oTemplateField)

                    If arrTemplateField Is Nothing OrElse arrTemplateField.Length = 0 Then
                        oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                        With oTemplateField
                            .C_Num = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Num = "ExtraNumerico7"
                            .DefValue = "0"
                            .Documentacion = sCmpDefinicion
                            .Formula = ""
                            .Idx_Tab = 565
                            ' ExtraNumericoDET7 gets whatever value ExtraNumericoDET6 left in
                            ' sLetter. If DET6 was already registered, this is the value
                            ' GetLastLetter returned, not its successor.
                            .Letra = sLetter
                            ' Example, with X standing for whatever GetLastLetter returned: if
                            ' ExtraNumericoDET6 and ExtraNumericoDET7 are both inserted in this
                            ' run, DET6 gets X, DET7 gets GetNextLetter(X), and sLetter then holds
                            ' the next value after that for ExtraNumericoDET8.
                            sLetter = LORVAVEX.PROCNASA.BusinessLayer.CLS_AlphaNumericCodes.GetNextLetter(sLetter)
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Num = "0"
                            .Oculto = "Si"
                            .OrdenCalculo = 0
                            .Plantilla = TemplateId
                            .SoloLectura = "No"
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Totalizable = False
                            .Valida = ""
                            .Width = 112
                            .Insert()
                        End With
                    End If

                    ' Campo adicional para almacenar valores del detalle de la comprobacion.
                    sFieldNameCP = "ExtraNumericoDET8"
                    sFieldDefinition = "[" & sFieldNameCP & "] float"
                    sCmpDefinicion = "Campo adicional para almacenar valores numéricos."

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                    oTemplateField.Nombre = sFieldNameCP
                    oTemplateField.Cve_Doc = TemplateId
                    oTemplateField.Tipo_Sec = "D"c
                    arrTemplateField = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oTemplateField)

                    If arrTemplateField Is Nothing OrElse arrTemplateField.Length = 0 Then
                        oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                        With oTemplateField
                            .C_Num = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Num = "ExtraNumerico8"
                            .DefValue = "0"
                            .Documentacion = sCmpDefinicion
                            .Formula = ""
                            .Idx_Tab = 570
                            ' ExtraNumericoDET8 takes the current sLetter only when its row is
                            ' missing. When DET6, DET7 and DET8 all exist already, none of them
                            ' advances sLetter.
                            .Letra = sLetter
                            sLetter = LORVAVEX.PROCNASA.BusinessLayer.CLS_AlphaNumericCodes.GetNextLetter(sLetter)
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Num = "0"
                            .Oculto = "Si"
                            .OrdenCalculo = 0
                            .Plantilla = TemplateId
                            .SoloLectura = "No"
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Totalizable = False
                            .Valida = ""
                            .Width = 112
                            .Insert()
                        End With
                    End If

                    ' Campo adicional para almacenar valores del detalle de la comprobacion.
                    sFieldNameCP = "ExtraNumericoDET9"
                    sFieldDefinition = "[" & sFieldNameCP & "] float"
                    sCmpDefinicion = "Campo adicional para almacenar valores numéricos."

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                    oTemplateField.Nombre = sFieldNameCP
                    oTemplateField.Cve_Doc = TemplateId
                    oTemplateField.Tipo_Sec = "D"c
                    arrTemplateField = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oTemplateField)

                    If arrTemplateField Is Nothing OrElse arrTemplateField.Length = 0 Then
                        oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                        With oTemplateField
                            .C_Num = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Num = "ExtraNumerico9"
                            .DefValue = "0"
                            .Documentacion = sCmpDefinicion
                            .Formula = ""
                            .Idx_Tab = 575
                            ' If only ExtraNumericoDET9 and ExtraNumericoDET10 are missing, DET9
                            ' receives the very value GetLastLetter returned, because the three
                            ' skipped blocks above left sLetter untouched. DET10 then receives the
                            ' letter after it.
                            .Letra = sLetter
                            sLetter = LORVAVEX.PROCNASA.BusinessLayer.CLS_AlphaNumericCodes.GetNextLetter(sLetter)
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Num = "0"
                            .Oculto = "Si"
                            .OrdenCalculo = 0
                            .Plantilla = TemplateId
                            .SoloLectura = "No"
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Totalizable = False
                            .Valida = ""
                            .Width = 112
                            .Insert()
                        End With
                    End If

                    ' Campo adicional para almacenar valores del detalle de la comprobacion.
                    sFieldNameCP = "ExtraNumericoDET10"
                    sFieldDefinition = "[" & sFieldNameCP & "] float"
                    sCmpDefinicion = "Campo adicional para almacenar valores numéricos."

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                    oTemplateField.Nombre = sFieldNameCP
                    oTemplateField.Cve_Doc = TemplateId
                    oTemplateField.Tipo_Sec = "D"c
                    arrTemplateField = CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03.SimpleHelp_FindBy(oTemplateField)

                    If arrTemplateField Is Nothing OrElse arrTemplateField.Length = 0 Then
                        oTemplateField = New CoreFoundation.eBOOK.DataLayer.CLS_Doc_Num03
                        With oTemplateField
                            .C_Num = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Num = "ExtraNumerico10"
                            .DefValue = "0"
                            .Documentacion = sCmpDefinicion
                            .Formula = ""
                            .Idx_Tab = 580
                            ' At most five letters are consumed in all, one for each
                            ' ExtraNumericoDET6 to ExtraNumericoDET10 row inserted now. All of
                            ' them derive from the single GetLastLetter call made at the start of
                            ' the method.
                            .Letra = sLetter
                            sLetter = LORVAVEX.PROCNASA.BusinessLayer.CLS_AlphaNumericCodes.GetNextLetter(sLetter)
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Num = "0"
                            .Oculto = "Si"
                            .OrdenCalculo = 0
                            .Plantilla = TemplateId
                            .SoloLectura = "No"
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Totalizable = False
                            .Valida = ""
                            .Width = 112
                            .Insert()
                        End With
                    End If

                    ' Cuenta Predial
                    sFieldNameCP = "CuentaPredial"
                    ' CuentaPredial is the last field queued. Any new field must be added above
                    ' the ALTER block below, or its column will never be created.
                    sFieldDefinition = "[" & sFieldNameCP & "] nvarchar(500)"
                    sCmpDefinicion = ""

                    If Not dtColumns.Columns.Contains(sFieldNameCP) Then
                        sFieldsdef &= IIf(sFieldsdef.Trim = "", sFieldDefinition, ", " & sFieldDefinition)
                    End If

                    oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                    oTemplateFieldGRL.Nombre = sFieldNameCP
                    oTemplateFieldGRL.Cve_Doc = TemplateId
                    oTemplateFieldGRL.Tipo_Sec = "D"c
                    arrTemplateFieldGRL = CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01.SimpleHelp_FindBy(oTemplateFieldGRL)

                    ' CuentaPredial is registered like the other spare text rows: hidden, unbound
                    ' and 112 wide, with Longitud 500 matching its nvarchar(500) column.
                    If arrTemplateFieldGRL Is Nothing OrElse arrTemplateFieldGRL.Length = 0 Then
                        oTemplateFieldGRL = New CoreFoundation.eBOOK.DataLayer.CLS_DOC_GRL01
                        With oTemplateFieldGRL
                            .C_Dato = 0
                            .Cmp_Binding = ""
                            .Coord_X = 0
                            .Coord_Y = 0
                            .Cve_Doc = TemplateId
                            .Dato_Gen = "Cuenta Predial"
                            .Documentacion = sCmpDefinicion
                            .Idx_Tab = 585
                            .Longitud = 500
                            .Llave = "No"
                            .Nombre = sFieldNameCP
                            .O_Dato = "0"
                            .Oculto = "Si"
                            .Plantilla = TemplateId
                            .Tab_Bng = 0
                            .Tipo_Sec = "D"c
                            .Width = 112
                            .Insert()
                        End With
                    End If

                    ' The ALTER runs only when at least one column was missing. This method does
                    ' not undo the template rows inserted above if the ALTER fails. A rerun still
                    ' works: it finds those rows and skips their insert, and it still retries the
                    ' columns, because the column check and the template check for each field are
                    ' independent of each other.
                    If sFieldsdef.Trim <> "" Then
                        ' The detail table name is resolved through CLS_MAESTRA from BookName,
                        ' using this object's ConnectionString. dtColumns was read through
                        ' MOD_Funciones.GetDetailsTableSchema instead.
                        Dim oBookDAO As New CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA
                        ' The connection string is assigned before GetDetailTableName is called.
                        ' The detail table name is therefore read over this object's
                        ' ConnectionString, not over the system connection string used for the
                        ' version probe.
                        oBookDAO.ConnectionString = ConnectionString

                        ' Example: with ObservacionesDET2 and CuentaPredial the only missing
                        ' columns, the statement reads alter table, then the detail table name,
                        ' then "add [ObservacionesDET2] nvarchar(500), [CuentaPredial]
                        ' nvarchar(500)".
                        Dim sAlterDef As String
                        ' All missing columns go into a single statement of the form "alter table
                        ' <detail table> add [Medida] varchar(50), [IVA] float". SQL Server runs
                        ' one ALTER TABLE as a unit, so either every listed column is added or
                        ' none is. If a name appeared twice in the list, the whole statement would
                        ' fail. That is why each field name in this method must be handled exactly
                        ' once.
                        sAlterDef = "alter table " & oBookDAO.GetDetailTableName(BookName) & " add " & sFieldsdef

                        ' An ALTER failure is rethrown as a new Exception instead of being
                        ' swallowed as the version probe was, so the caller sees schema errors.
                        ' Only the original message is carried over; the original exception is not
                        ' attached as InnerException.
                        Try
                            ' The ALTER runs through this object's own ExecuteNonQuery and
                            ' connection. The column types were chosen from the version read over
                            ' the system connection string, not over this one.
                            ExecuteNonQuery(sAlterDef, Nothing, Nothing)
                        Catch ex As Exception
                            ' The rethrown message contains the full ALTER script and the server's
                            ' message, so the exact column list that failed can be read from the
                            ' error.
                            Throw New System.Exception(String.Format("Error: Al intentar ejecutar el siguiente script: {0}{1}{2}", sAlterDef.ToString, vbNewLine, ex.Message))
                        End Try
                    End If
                End If
            End If
        End If

    End Function
#End Region
End Class
