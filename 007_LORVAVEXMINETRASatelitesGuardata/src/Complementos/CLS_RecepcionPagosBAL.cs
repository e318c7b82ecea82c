/*
 * Builds three book definitions for the payment-reception complement: tax totals, withholding and
 * transfer. Each public GetBookStructureN creates a CLS_BookInfo and a CLS_Template, fills the
 * template's fields from the matching private GetTemplateFieldCollectionN, and wraps both in a
 * CLS_BookStructure. The book name and version come from the class's _BookNameN and _Version
 * members. Each field list places its fields in one column at X 5, with Y rising by 20 from 20,
 * and ends with a hidden, read-only numeric OperacionID field. Errors in a field list surface
 * through its GetBookStructureN with that method's name prefixed.
 */
using Strings = Microsoft.VisualBasic.Strings;
using Constants = Microsoft.VisualBasic.Constants;
using System;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;
using LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects;
using LORVAVEX.MINETRA.Satelites.Guardata.Core.Complementos;
using LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer;

namespace LORVAVEX.MINETRA.Satelites.Guardata.Core.BusinessLayer.Complementos
{
    public partial class CLS_RecepcionPagosBAL
    {

        #region CFDI40ImpuestosRecepcionPagos
        /// <summary>
        /// Returns the tax-totals book structure. The AssemblyName parameter goes only to the
        /// CLS_BookStructure constructor, while the book's ModuleName comes from the resource
        /// value.
        /// </summary>
        public CLS_BookStructure GetBookStructure4(string AssemblyName)
        {
            CLS_BookStructure _response = null;
            try
            {


                CLS_BookInfo Libro = new CLS_BookInfo();
                // IsForModule is set to true and the Name comes from _BookName4, so the book can
                // be matched by that member's value.
                Libro = new CLS_BookInfo()
                {
                    Description = "Complemento RecepcionPagos Impuestos",
                    IsForModule = true,
                    Name = _BookName4,
                    ModuleName = Core.My.Resources.Resources.AssemblyName
                };

                CLS_Template Template = new CLS_Template();
                // The field collection is built at this point, so any error in
                // GetTemplateFieldCollection4 is caught by this method's handler.
                Template = new CLS_Template()
                {
                    Description = _BookName4,
                    Fields = GetTemplateFieldCollection4(),
                    Version = _Version
                };

                // The caption passed here is the same text as the book's Description.
                _response = new CLS_BookStructure(AssemblyName, Libro, "Complemento RecepcionPagos Impuestos", Template);
            }
            catch (Exception ex)
            {
                // The original exception is kept as the inner exception. An error from the field
                // list arrives as a message-only exception, so the result reads
                // "GetBookStructure4: <message>".
                string msg = string.Format("GetBookStructure4: {0}", ex.Message);
                throw new Exception(msg, ex);
            }
            return _response;
        }

        /// <summary>
        /// Produces three fields: two visible text totals at Y 20 and 40, and the hidden
        /// OperacionID at Y 60.
        /// </summary>
        private CLS_Template_Field_Collection GetTemplateFieldCollection4()
        {
            try
            {
                CLS_Template_Field_Collection TemplateCollection = new CLS_Template_Field_Collection();
                CLS_Template_Fields TemplateField = new CLS_Template_Fields();

                // The braces below are a plain statement block, not an object initializer; the
                // assignments apply to the instance created on this line.
                TemplateField = new CLS_Template_Fields();
                {
                    // Coord_Y steps by 20 per field. A field inserted in the middle needs the
                    // fields after it moved down to avoid overlapping.
                    TemplateField.Coord_X = 5;
                    TemplateField.Coord_Y = 20;
                    TemplateField.Description = "TotalImpuestosRetenidos";
                    TemplateField.FieldName = "TotalImpuestosRetenidos";
                    // Text type, with Length 50 and Width 112. Every visible field in the three
                    // lists uses these same values.
                    TemplateField.FieldType = "TEXTO";
                    TemplateField.Hide = false;
                    TemplateField.Length = 50;
                    TemplateField.isMandatory = false;
                    TemplateField.Letter = "";
                    TemplateField.Read_Only = false;
                    TemplateField.SectionType = 'E';
                    // Visible fields all use TabIndex 1 and the hidden OperacionID uses 29, so the
                    // order among visible fields is not set by this value.
                    TemplateField.TabIndex = 1;
                    TemplateField.Width = 112;
                    TemplateField.Documentation = "TotalImpuestosRetenidos";
                }
                // Creating a fresh instance for each field keeps every entry's settings separate
                // from the one already added.
                TemplateCollection.Add(TemplateField);

                TemplateField = new CLS_Template_Fields();
                {
                    TemplateField.Coord_X = 5;
                    TemplateField.Coord_Y = 40;
                    TemplateField.Description = "TotalImpuestosTrasladados";
                    TemplateField.FieldName = "TotalImpuestosTrasladados";
                    TemplateField.FieldType = "TEXTO";
                    TemplateField.Hide = false;
                    TemplateField.Length = 50;
                    TemplateField.isMandatory = false;
                    TemplateField.Letter = "";
                    TemplateField.Read_Only = false;
                    TemplateField.SectionType = 'E';
                    TemplateField.TabIndex = 1;
                    TemplateField.Width = 112;
                    TemplateField.Documentation = "TotalImpuestosTrasladados";
                }
                TemplateCollection.Add(TemplateField);

                // Links the complement data to its prefactura document number. It is hidden and
                // read-only, so it is set by code rather than typed by the user.
                TemplateField = new CLS_Template_Fields();
                {
                    TemplateField.Coord_X = 5;
                    TemplateField.Coord_Y = 60;
                    TemplateField.Description = "OperacionID";
                    TemplateField.Documentation = "Numero de documento de la prefactura con la cual se relaciona esta información del complemento.";
                    TemplateField.FieldName = "OperacionID";
                    // This is the only numeric field in the list. No Length is assigned, so it
                    // keeps the object's default.
                    TemplateField.FieldType = "NUMERO";
                    TemplateField.Hide = true;
                    TemplateField.isMandatory = false;
                    TemplateField.Letter = "";
                    TemplateField.Read_Only = true;
                    TemplateField.SectionType = 'E';
                    TemplateField.TabIndex = 29;
                    TemplateField.Width = 112;
                }
                TemplateCollection.Add(TemplateField);

                return TemplateCollection;
            }
            catch (Exception ex)
            {
                // Rethrows with the message alone. The calling GetBookStructure4 then adds its
                // prefix and wraps this exception.
                throw new Exception(ex.Message);
            }

        }
        #endregion

        #region RecepcionPagosRetencion
        /// <summary>
        /// Returns the withholding book. It follows the same steps as GetBookStructure4, using
        /// _BookName5 and GetTemplateFieldCollection5.
        /// </summary>
        public CLS_BookStructure GetBookStructure5(string AssemblyName)
        {
            CLS_BookStructure _response = null;
            try
            {


                CLS_BookInfo Libro = new CLS_BookInfo();
                Libro = new CLS_BookInfo()
                {
                    Description = "Complemento RecepcionPagos Retencion",
                    IsForModule = true,
                    Name = _BookName5,
                    ModuleName = Core.My.Resources.Resources.AssemblyName
                };

                CLS_Template Template = new CLS_Template();
                // The template's Description is the book name, and its Version is the shared
                // _Version, the same value the other two books use.
                Template = new CLS_Template()
                {
                    Description = _BookName5,
                    Fields = GetTemplateFieldCollection5(),
                    Version = _Version
                };

                // The caption matches the book's Description. The AssemblyName parameter is used
                // only in this call.
                _response = new CLS_BookStructure(AssemblyName, Libro, "Complemento RecepcionPagos Retencion", Template);
            }
            catch (Exception ex)
            {
                // Any error from building the book or its fields is wrapped with this method's
                // name, keeping the cause as the inner exception.
                string msg = string.Format("GetBookStructure5: {0}", ex.Message);
                throw new Exception(msg, ex);
            }
            return _response;
        }

        /// <summary>
        /// Produces Impuesto and Importe as visible text fields at Y 20 and 40, followed by the
        /// hidden OperacionID at Y 60.
        /// </summary>
        private CLS_Template_Field_Collection GetTemplateFieldCollection5()
        {
            try
            {
                CLS_Template_Field_Collection TemplateCollection = new CLS_Template_Field_Collection();
                CLS_Template_Fields TemplateField = new CLS_Template_Fields();

                // Names and descriptions are identical strings, so the labels show the raw field
                // names.
                TemplateField = new CLS_Template_Fields();
                {
                    TemplateField.Coord_X = 5;
                    TemplateField.Coord_Y = 20;
                    TemplateField.Description = "Impuesto";
                    TemplateField.FieldName = "Impuesto";
                    TemplateField.FieldType = "TEXTO";
                    TemplateField.Hide = false;
                    TemplateField.Length = 50;
                    TemplateField.isMandatory = false;
                    TemplateField.Letter = "";
                    TemplateField.Read_Only = false;
                    TemplateField.SectionType = 'E';
                    TemplateField.TabIndex = 1;
                    TemplateField.Width = 112;
                    TemplateField.Documentation = "Impuesto";
                }
                TemplateCollection.Add(TemplateField);

                // Importe is typed as text like the other visible fields, so no numeric type is
                // enforced by this definition.
                TemplateField = new CLS_Template_Fields();
                {
                    TemplateField.Coord_X = 5;
                    TemplateField.Coord_Y = 40;
                    TemplateField.Description = "Importe";
                    TemplateField.FieldName = "Importe";
                    TemplateField.FieldType = "TEXTO";
                    TemplateField.Hide = false;
                    TemplateField.Length = 50;
                    TemplateField.isMandatory = false;
                    TemplateField.Letter = "";
                    TemplateField.Read_Only = false;
                    TemplateField.SectionType = 'E';
                    TemplateField.TabIndex = 1;
                    TemplateField.Width = 112;
                    TemplateField.Documentation = "Importe";
                }
                TemplateCollection.Add(TemplateField);

                // This is the same hidden link field as in the other two lists, so every
                // complement book carries the prefactura number.
                TemplateField = new CLS_Template_Fields();
                {
                    TemplateField.Coord_X = 5;
                    TemplateField.Coord_Y = 60;
                    TemplateField.Description = "OperacionID";
                    TemplateField.Documentation = "Numero de documento de la prefactura con la cual se relaciona esta información del complemento.";
                    TemplateField.FieldName = "OperacionID";
                    TemplateField.FieldType = "NUMERO";
                    TemplateField.Hide = true;
                    TemplateField.isMandatory = false;
                    TemplateField.Letter = "";
                    TemplateField.Read_Only = true;
                    TemplateField.SectionType = 'E';
                    TemplateField.TabIndex = 29;
                    TemplateField.Width = 112;
                }
                TemplateCollection.Add(TemplateField);

                return TemplateCollection;
            }
            catch (Exception ex)
            {
                // Only the message is kept here. GetBookStructure5 adds its own prefix and
                // attaches this exception as the inner one.
                throw new Exception(ex.Message);
            }

        }
        #endregion

        #region RecepcionPagosTraslado
        /// <summary>
        /// Returns the transfer book, built in the same way as the other two with _BookName6 and
        /// GetTemplateFieldCollection6.
        /// </summary>
        public CLS_BookStructure GetBookStructure6(string AssemblyName)
        {
            CLS_BookStructure _response = null;
            try
            {


                CLS_BookInfo Libro = new CLS_BookInfo();
                Libro = new CLS_BookInfo()
                {
                    Description = "Complemento RecepcionPagos Traslado",
                    IsForModule = true,
                    Name = _BookName6,
                    ModuleName = Core.My.Resources.Resources.AssemblyName
                };

                CLS_Template Template = new CLS_Template();
                // Fields come from GetTemplateFieldCollection6, so a failure there is reported
                // under this method's name.
                Template = new CLS_Template()
                {
                    Description = _BookName6,
                    Fields = GetTemplateFieldCollection6(),
                    Version = _Version
                };

                // The caption here and the book's Description must match for this book, as they do
                // for the other two.
                _response = new CLS_BookStructure(AssemblyName, Libro, "Complemento RecepcionPagos Traslado", Template);
            }
            catch (Exception ex)
            {
                // Any error is prefixed with this method's name, and the original is kept as the
                // inner exception.
                string msg = string.Format("GetBookStructure6: {0}", ex.Message);
                throw new Exception(msg, ex);
            }
            return _response;
        }


        /// <summary>
        /// The longest list: Impuesto, TipoFactor, TasaOCuota and Importe at Y 20, 40, 60 and 80,
        /// followed by OperacionID.
        /// </summary>
        private CLS_Template_Field_Collection GetTemplateFieldCollection6()
        {
            try
            {
                CLS_Template_Field_Collection TemplateCollection = new CLS_Template_Field_Collection();
                CLS_Template_Fields TemplateField = new CLS_Template_Fields();

                // Impuesto appears in both the withholding and transfer lists with identical
                // settings, and only this list adds the factor and rate fields after it.
                TemplateField = new CLS_Template_Fields();
                {
                    TemplateField.Coord_X = 5;
                    TemplateField.Coord_Y = 20;
                    TemplateField.Description = "Impuesto";
                    TemplateField.FieldName = "Impuesto";
                    TemplateField.FieldType = "TEXTO";
                    TemplateField.Hide = false;
                    TemplateField.Length = 50;
                    TemplateField.isMandatory = false;
                    TemplateField.Letter = "";
                    TemplateField.Read_Only = false;
                    TemplateField.SectionType = 'E';
                    TemplateField.TabIndex = 1;
                    TemplateField.Width = 112;
                    TemplateField.Documentation = "Impuesto";
                }
                TemplateCollection.Add(TemplateField);

                // TipoFactor is free text of Length 50, so this definition places no limit on the
                // values it accepts.
                TemplateField = new CLS_Template_Fields();
                {
                    TemplateField.Coord_X = 5;
                    TemplateField.Coord_Y = 40;
                    TemplateField.Description = "TipoFactor";
                    TemplateField.FieldName = "TipoFactor";
                    TemplateField.FieldType = "TEXTO";
                    TemplateField.Hide = false;
                    TemplateField.Length = 50;
                    TemplateField.isMandatory = false;
                    TemplateField.Letter = "";
                    TemplateField.Read_Only = false;
                    TemplateField.SectionType = 'E';
                    TemplateField.TabIndex = 1;
                    TemplateField.Width = 112;
                    TemplateField.Documentation = "TipoFactor";
                }
                TemplateCollection.Add(TemplateField);

                // TasaOCuota is stored as text, not as a number, like the rest of the visible
                // fields.
                TemplateField = new CLS_Template_Fields();
                {
                    TemplateField.Coord_X = 5;
                    TemplateField.Coord_Y = 60;
                    TemplateField.Description = "TasaOCuota";
                    TemplateField.FieldName = "TasaOCuota";
                    TemplateField.FieldType = "TEXTO";
                    TemplateField.Hide = false;
                    TemplateField.Length = 50;
                    TemplateField.isMandatory = false;
                    TemplateField.Letter = "";
                    TemplateField.Read_Only = false;
                    TemplateField.SectionType = 'E';
                    TemplateField.TabIndex = 1;
                    TemplateField.Width = 112;
                    TemplateField.Documentation = "TasaOCuota";
                }
                TemplateCollection.Add(TemplateField);

                // Importe sits at Y 80, which is the fourth step of 20 in this column.
                TemplateField = new CLS_Template_Fields();
                {
                    TemplateField.Coord_X = 5;
                    TemplateField.Coord_Y = 80;
                    TemplateField.Description = "Importe";
                    TemplateField.FieldName = "Importe";
                    TemplateField.FieldType = "TEXTO";
                    TemplateField.Hide = false;
                    TemplateField.Length = 50;
                    TemplateField.isMandatory = false;
                    TemplateField.Letter = "";
                    TemplateField.Read_Only = false;
                    TemplateField.SectionType = 'E';
                    TemplateField.TabIndex = 1;
                    TemplateField.Width = 112;
                    TemplateField.Documentation = "Importe";
                }
                TemplateCollection.Add(TemplateField);



                // The link field moves down to Y 100 because four visible fields come before it,
                // not two as in the other lists.
                TemplateField = new CLS_Template_Fields();
                {
                    TemplateField.Coord_X = 5;
                    TemplateField.Coord_Y = 100;
                    TemplateField.Description = "OperacionID";
                    TemplateField.Documentation = "Numero de documento de la prefactura con la cual se relaciona esta información del complemento.";
                    TemplateField.FieldName = "OperacionID";
                    TemplateField.FieldType = "NUMERO";
                    TemplateField.Hide = true;
                    TemplateField.isMandatory = false;
                    TemplateField.Letter = "";
                    TemplateField.Read_Only = true;
                    TemplateField.SectionType = 'E';
                    TemplateField.TabIndex = 29;
                    TemplateField.Width = 112;
                }
                // OperacionID is added last in each list, after all the visible fields.
                TemplateCollection.Add(TemplateField);

                // The collection returned holds five fields in the order they were added.
                return TemplateCollection;
            }
            catch (Exception ex)
            {
                // Only the message is rethrown. GetBookStructure6 prefixes it and wraps this
                // exception.
                throw new Exception(ex.Message);
            }

        }
        #endregion

    }

}
