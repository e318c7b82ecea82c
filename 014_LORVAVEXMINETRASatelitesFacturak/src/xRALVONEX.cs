// LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Forms.xRALVONEX
using CFDiLib;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;
using LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects;
using LORVAVEX.MINETRA.CoreFoundation.eBook.Procnasa;
using LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer;
using LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks;
using LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks;
using LORVAVEX.MINETRA.Presentation;
using LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Common;
using LORVAVEX.MINETRA.WinForms;
using LORVAVEX.MINETRA.WinForms.Common;
using System;
using System.Collections.Generic;
using System.Windows.Forms;

using LORVAVEX.MINETRA.CoreFoundation.Patterns.DataAccess.Factories;
using LORVAVEX.MINETRA.CoreFoundation.Common.Filters;
using DevExpress.XtraGrid.Columns;

using DevExpress.XtraEditors;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Views;
using DevExpress.XtraBars;
using DevExpress.Data.Filtering;
using DevExpress.XtraGrid.Views.Grid;
using LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms;
using LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects;

namespace LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.Forms;

public partial class xRALVONEX : eBookGeneralRibbonForm
{
	/// <summary>
	/// Brings the customer data on selected fixed invoices in line with the customer catalog. For
	/// each row ticked in the check-mark grid selection, it finds one customer, compares that
	/// customer's fiscal fields with the header of the stored document, and rewrites the header and
	/// the per-line tax object when they differ. A customer is found by IDCliente when that is
	/// positive, otherwise by RFC. Rows that resolve to no customer, or to more than one, are
	/// gathered by document number for manual follow-up. Progress is shown in XtraProgressControl1
	/// and the status message, while bEnableEvents blocks re-entry until the finally block hides
	/// the bar, clears the selection and re-enables events.
	/// </summary>
	private void UpdateCustomerDataBarButtonItem_ItemClick(object sender, ItemClickEventArgs e)
	{
		// Application.DoEvents inside the loop lets further clicks be processed, so a click that
		// arrives while the flag is cleared returns at once.
		if (!bEnableEvents)
		{
			return;
		}
		bEnableEvents = false;
		Cursor = Cursors.WaitCursor;
		try
		{
			if (CheckMarkGridSelection.SelectedCount > 0)
			{
				CLS_Book cLS_Book = new CLS_Book();
				// The book definition is loaded once and reused for every document opened in the
				// loop.
				CLS_BookInfo book = cLS_Book.GetBook("eFact_FacturasFijas");
				XtraProgressControl1.Visible = true;
				XtraProgressControl1.BringToFront();
				XtraProgressControl1.Reset();
				XtraProgressControl1.MaxValue = CheckMarkGridSelection.SelectedCount;
				Application.DoEvents();
				// num counts documents actually rewritten, num2 counts rows needing manual update,
				// and list holds those rows' document numbers.
				int num = 0;
				List<string> list = new List<string>();
				int num2 = 0;
				int num3 = CheckMarkGridSelection.SelectedCount - 1;
				for (int i = 0; i <= num3; i++)
				{
					// It stays null when the row has neither a usable IDCliente nor a usable RFC.
					List<CLS_ClientInfo> list2 = null;

					// DBNull is checked before Convert.ToInt64, which would throw on it; a zero or
					// negative ID falls through to the RFC lookup.
					if (!object.Equals(NewLateBinding.LateIndexGet(CheckMarkGridSelection.GetSelectedRow(i), new object[] { "IDCliente" }, null), DBNull.Value) && Convert.ToInt64(NewLateBinding.LateIndexGet(CheckMarkGridSelection.GetSelectedRow(i), new object[] { "IDCliente" }, null)) > 0L)
					{
						list2 = new List<CLS_ClientInfo>();
						list2.Add(new Client().GetClient(Convert.ToInt64(NewLateBinding.LateIndexGet(CheckMarkGridSelection.GetSelectedRow(i), new object[] { "IDCliente" }, null))));
					}
					else if (!object.Equals(NewLateBinding.LateIndexGet(CheckMarkGridSelection.GetSelectedRow(i), new object[] { "RFC" }, null), DBNull.Value) && !string.IsNullOrWhiteSpace(Conversions.ToString(NewLateBinding.LateIndexGet(CheckMarkGridSelection.GetSelectedRow(i), new object[] { "RFC" }, null))))
					{
						// The RFC lookup returns a list, so it can yield several matches.
						list2 = new CLS_ClienteBAL().GetClient(Conversions.ToString(NewLateBinding.LateIndexGet(CheckMarkGridSelection.GetSelectedRow(i), new object[] { "RFC" }, null)));
					}

					SetProgramMessage($"Actualizando datos del cliente en la factura {i + 1} de {CheckMarkGridSelection.SelectedCount}...");
					// Zero matches, several matches, or no usable key all send the row to the
					// manual list; only exactly one customer is applied.
					if (list2 == null || list2.Count != 1)
					{
						list.Add(Conversions.ToString(NewLateBinding.LateIndexGet(CheckMarkGridSelection.GetSelectedRow(i), new object[] { "NUM_DOC" }, null)));
						num2++;
					}
					else
					{
						CLS_Book_Document cLS_Book_Document = new CLS_Book_Document(book);
						cLS_Book_Document.SetNumDocto(Conversions.ToInteger(NewLateBinding.LateIndexGet(CheckMarkGridSelection.GetSelectedRow(i), new object[] { "num_doc" }, null)));
						string text;
						// A field counts as changed only when the customer value is non-blank, not
						// ".", and differs case-sensitively from the header column. For example,
						// customer RFC "ABC" against header "abc" sets the flag, while a blank or
						// "." customer value never does on its own.
						bool flag = (!string.IsNullOrWhiteSpace(list2[0].RFC) && Operators.CompareString(list2[0].RFC, ".", TextCompare: false) != 0 && Conversions.ToBoolean(Operators.CompareObjectNotEqual(list2[0].RFC, cLS_Book_Document.dtEnc.Rows[0]["RFC"], TextCompare: false)))
							|| (!string.IsNullOrWhiteSpace(list2[0].NombreComercial) && Operators.CompareString(list2[0].NombreComercial, ".", TextCompare: false) != 0 && Conversions.ToBoolean(Operators.CompareObjectNotEqual(list2[0].NombreComercial, cLS_Book_Document.dtEnc.Rows[0]["NombreComercial"], TextCompare: false)))
							|| (!string.IsNullOrWhiteSpace(list2[0].RazonSocial) && Operators.CompareString(list2[0].RazonSocial, ".", TextCompare: false) != 0 && Conversions.ToBoolean(Operators.CompareObjectNotEqual(list2[0].RazonSocial, cLS_Book_Document.dtEnc.Rows[0]["RazonSocial"], TextCompare: false)))
							|| (!string.IsNullOrWhiteSpace(list2[0].RegimenFiscalReceptor) && Operators.CompareString(list2[0].RegimenFiscalReceptor, ".", TextCompare: false) != 0 && Operators.CompareString(list2[0].RegimenFiscalReceptor, cLS_Book_Document.dtEnc.Rows[0]["RegimenFiscalReceptor"].ToString(), TextCompare: false) != 0)
							|| (!string.IsNullOrWhiteSpace(list2[0].CodigoPostal) && Operators.CompareString(list2[0].CodigoPostal, ".", TextCompare: false) != 0 && Conversions.ToBoolean(Operators.CompareObjectNotEqual(list2[0].CodigoPostal, cLS_Book_Document.dtEnc.Rows[0]["CodigoPostal"], TextCompare: false)));
						if (flag)
						{
							// Once any field differs, all five fields are copied, including blank
							// or "." values that did not trigger the update themselves.
							cLS_Book_Document.dtEnc.Rows[0]["RFC"] = list2[0].RFC;
							cLS_Book_Document.dtEnc.Rows[0]["NombreComercial"] = list2[0].NombreComercial;
							cLS_Book_Document.dtEnc.Rows[0]["RazonSocial"] = list2[0].RazonSocial;
							cLS_Book_Document.dtEnc.Rows[0]["RegimenFiscalReceptor"] = list2[0].RegimenFiscalReceptor;
							cLS_Book_Document.dtEnc.Rows[0]["CodigoPostal"] = list2[0].CodigoPostal;
							cLS_Book_Document.dtEnc.Rows[0]["ExportacionSAT"] = "01";
							int num4 = cLS_Book_Document.dtDet.Rows.Count - 1;
							for (int j = 0; j <= num4; j++)
							{
								// Each detail line's product key is looked up so its
								// ObjetoImpuesto matches the product catalog; lines with a blank
								// key or no product found keep their current value.
								text = cLS_Book_Document.dtDet.Rows[j]["ClaveProducto"].ToString();
								CLS_ProductInfo cLS_ProductInfo = null;
								if (!string.IsNullOrWhiteSpace(text))
								{
									cLS_ProductInfo = new CLS_ProductoBAL().GetProductoByClaveIdentificacion(text);
								}
								if (cLS_ProductInfo != null && !string.IsNullOrWhiteSpace(cLS_ProductInfo.ObjetoImpuesto) && Operators.CompareString(cLS_ProductInfo.ObjetoImpuesto, cLS_Book_Document.dtDet.Rows[j]["ObjetoImpuesto"].ToString(), TextCompare: false) != 0)
								{
									cLS_Book_Document.dtDet.Rows[j]["ObjetoImpuesto"] = cLS_ProductInfo.ObjetoImpuesto;
								}
							}
							// Header and detail changes are saved together, and num counts only
							// documents written here.
							cLS_Book_Document.Update();
							num++;
						}
						// Advancing the bar and pumping messages keeps the window repainting
						// between documents.
						XtraProgressControl1.PerformStep();
						Application.DoEvents();
					}
				}
				if (num2 > 0)
				{
					MessageBox.Show($"{num2} facturas fijas requieren ser actualizadas manualmente por no tener asignado un IDCliente o por existir más de un registro en eClient, se listan a continuación los Ids: {string.Join(",", list)}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
				}
				// Reloads the grid so the rewritten data is visible before the summary appears.
				LoadData();
				// The unchanged count is whatever remains after updated and manual rows. For
				// example, 10 selected, 4 updated and 2 manual leaves 4 unchanged.
				int num6 = CheckMarkGridSelection.SelectedCount - (num + num2);
				MessageBox.Show($"Proceso terminado correctamente. {Environment.NewLine}{num} de {CheckMarkGridSelection.SelectedCount} actualizados correctamente. {Environment.NewLine}{num2} de {CheckMarkGridSelection.SelectedCount} requieren actualización manual. {Environment.NewLine}{num6} de {CheckMarkGridSelection.SelectedCount} no requirió actualización.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
			}
		}
		catch (Exception ex)
		{
			// Documents saved before the exception stay saved; only the method name and message
			// are shown.
			ProjectData.SetProjectError(ex);
			Exception ex2 = ex;
			MessageBox.Show($"UpdateCustomerDataBarButtonItem_ItemClick: {ex2.Message}");
			ProjectData.ClearProjectError();
		}
		finally
		{
			XtraProgressControl1.Visible = false;
			// Clearing the selection makes the next run start from an empty selection.
			CheckMarkGridSelection.ClearSelection();
			SetProgramMessage("");
			Cursor = Cursors.Default;
			// Events are re-enabled last, so no new click can start a run before cleanup is
			// finished.
			bEnableEvents = true;
		}
	}
}
