#region Referencias.

//Referencias de Satélite
using LORVAVEX.MINETRA.Satelites.AuditaNET.Core.DataLayer.SATProcess;

using static LORVAVEX.MINETRA.Satelites.AuditaNET.Core.DataLayer.SATProcess.CLS_SATProcess_DAL;
#endregion

namespace LORVAVEX.MINETRA.Satelites.AuditaNET.Core.BusinessLayer.SATProcess
{
    internal partial class CLS_ImportarCFDISAT
    {
        private sealed partial class FiltrosLibrosSAT
        {
            /// <summary>
            /// Tests whether a record belongs to the comprobante header book. The signature fits
            /// Func&lt;SATBooks, bool&gt; and Predicate&lt;SATBooks&gt;, so the method can be
            /// passed as a filter without writing a lambda.
            /// </summary>
            internal bool EsComprobanteEnc01(SATBooks x)
            {
                // String == is ordinal and case-sensitive, so "gcomprobantesatenc" gives false. A
                // null BookName gives false, but a null x throws NullReferenceException before the
                // comparison runs.
                return (x.BookName == "gComprobanteSATENC");
            }

            /// <summary>
            /// Same test as EsComprobanteEnc01. Each numbered variant has its own body, so editing
            /// one leaves the others unchanged.
            /// </summary>
            internal bool EsComprobanteEnc02(SATBooks x)
            {
                return (x.BookName == "gComprobanteSATENC");
            }

            internal bool EsComprobanteEnc03(SATBooks x)
            {
                return (x.BookName == "gComprobanteSATENC");
            }

            /// <summary>
            /// True only for the bitacora book name.
            /// </summary>
            internal bool EsBitacora01(SATBooks x)
            {
                // Example: a BookName of "gBitacoraSAT" gives true, while "gBitacoraSat" gives
                // false because the casing must match exactly.
                return (x.BookName == "gBitacoraSAT");
            }

            internal bool EsBitacora02(SATBooks x)
            {
                return (x.BookName == "gBitacoraSAT");
            }

            /// <summary>
            /// Matches the maestra book. Its literal ends in "Sat", unlike the other three book
            /// names, which end in "SAT".
            /// </summary>
            internal bool EsMaestra01(SATBooks x)
            {
                // An input of "gMaestraSAT" returns false here, so callers must supply the name
                // with this exact casing.
                return (x.BookName == "gMaestraSat");
            }

            internal bool EsMaestra02(SATBooks x)
            {
                return (x.BookName == "gMaestraSat");
            }

            internal bool EsComprobanteEnc04(SATBooks x)
            {
                return (x.BookName == "gComprobanteSATENC");
            }

            internal bool EsComprobanteEnc05(SATBooks x)
            {
                return (x.BookName == "gComprobanteSATENC");
            }

            /// <summary>
            /// Tests for the comprobante detail book. Its name differs from the header book's only
            /// in the last three letters, "DET" against "ENC".
            /// </summary>
            internal bool EsComprobanteDet01(SATBooks x)
            {
                // No trimming is done, so a name with a trailing space such as "gComprobanteSATDET
                // " returns false.
                return (x.BookName == "gComprobanteSATDET");
            }
            internal bool EsComprobanteDet02(SATBooks x)
            {
                return (x.BookName == "gComprobanteSATDET");
            }

            internal bool EsComprobanteDet03(SATBooks x)
            {
                return (x.BookName == "gComprobanteSATDET");
            }

            internal bool EsComprobanteDet04(SATBooks x)
            {
                return (x.BookName == "gComprobanteSATDET");
            }

            internal bool EsComprobanteDet05(SATBooks x)
            {
                return (x.BookName == "gComprobanteSATDET");
            }

            internal bool EsComprobanteDet06(SATBooks x)
            {
                return (x.BookName == "gComprobanteSATDET");
            }

            internal bool EsComprobanteDet07(SATBooks x)
            {
                return (x.BookName == "gComprobanteSATDET");
            }

            internal bool EsComprobanteDet08(SATBooks x)
            {
                return (x.BookName == "gComprobanteSATDET");
            }

            internal bool EsComprobanteDet09(SATBooks x)
            {
                return (x.BookName == "gComprobanteSATDET");
            }

            /// <summary>
            /// Last of the ten detail tests, Det01 through Det10, and all of them compare against
            /// the same literal.
            /// </summary>
            internal bool EsComprobanteDet10(SATBooks x)
            {
                return (x.BookName == "gComprobanteSATDET");
            }

            /// <summary>
            /// Header-book test again, identical to EsComprobanteEnc01 through EsComprobanteEnc05.
            /// </summary>
            internal bool EsComprobanteEnc06(SATBooks x)
            {
                return (x.BookName == "gComprobanteSATENC");
            }

            internal bool EsComprobanteEnc07(SATBooks x)
            {
                return (x.BookName == "gComprobanteSATENC");
            }

            internal bool EsComprobanteEnc08(SATBooks x)
            {
                return (x.BookName == "gComprobanteSATENC");
            }

            internal bool EsComprobanteEnc09(SATBooks x)
            {
                return (x.BookName == "gComprobanteSATENC");
            }

            /// <summary>
            /// Maestra test, identical to EsMaestra01 and EsMaestra02. The class has twelve such
            /// methods.
            /// </summary>
            internal bool EsMaestra03(SATBooks x)
            {
                return (x.BookName == "gMaestraSat");
            }

            internal bool EsMaestra04(SATBooks x)
            {
                return (x.BookName == "gMaestraSat");
            }

            internal bool EsMaestra05(SATBooks x)
            {
                return (x.BookName == "gMaestraSat");
            }

            internal bool EsMaestra06(SATBooks x)
            {
                return (x.BookName == "gMaestraSat");
            }

            internal bool EsMaestra07(SATBooks x)
            {
                return (x.BookName == "gMaestraSat");
            }

            internal bool EsMaestra08(SATBooks x)
            {
                return (x.BookName == "gMaestraSat");
            }

            internal bool EsMaestra09(SATBooks x)
            {
                return (x.BookName == "gMaestraSat");
            }

            internal bool EsMaestra10(SATBooks x)
            {
                return (x.BookName == "gMaestraSat");
            }

            internal bool EsMaestra11(SATBooks x)
            {
                return (x.BookName == "gMaestraSat");
            }

            internal bool EsMaestra12(SATBooks x)
            {
                return (x.BookName == "gMaestraSat");
            }

            /// <summary>
            /// Header-book test. The class has fourteen numbered header methods, and all of them
            /// compare against the same literal.
            /// </summary>
            internal bool EsComprobanteEnc10(SATBooks x)
            {
                return (x.BookName == "gComprobanteSATENC");
            }

            internal bool EsComprobanteEnc11(SATBooks x)
            {
                return (x.BookName == "gComprobanteSATENC");
            }

            internal bool EsComprobanteEnc12(SATBooks x)
            {
                return (x.BookName == "gComprobanteSATENC");
            }

            internal bool EsComprobanteEnc13(SATBooks x)
            {
                return (x.BookName == "gComprobanteSATENC");
            }

            internal bool EsComprobanteEnc14(SATBooks x)
            {
                return (x.BookName == "gComprobanteSATENC");
            }

            /// <summary>
            /// Bitacora test, identical to EsBitacora01 and EsBitacora02. The class holds no
            /// fields, so any instance gives the same result for the same record.
            /// </summary>
            internal bool EsBitacora03(SATBooks x)
            {
                return (x.BookName == "gBitacoraSAT");
            }

            /// <summary>
            /// Fourth bitacora test, with the same rules for casing, null and trailing spaces as
            /// the others.
            /// </summary>
            internal bool EsBitacora04(SATBooks x)
            {
                return (x.BookName == "gBitacoraSAT");
            }
        }
    }
}
