' Checks a second database reached through a caller-supplied connection string, and copies catalog
' keys from DataRows onto eEmployee rows in the system database. The two check methods only probe
' the dbCAT_GRUPOS table. The three Importa methods each build one UPDATE from a row, with every
' value passed through EscapaValorSql. They run it with SqlHelper.ExecuteDatatable on
' CONFIG.SystemConnectionString, ignore the result and return 0. They touch only employees whose
' EstatusMigracionEspirit is 0. ImportaClaveSucursal matches on CLAVE_EMPRESA, so
' ImportaClaveEmpresa has to run first for those rows to match.
Option Strict Off

Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.GLOBAL

Namespace Data

    Public Class CLS_ExportarEspirit_DAL

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Reachability works only by whether the query throws. The returned rows are never
        ''' examined, so any exception gives False, whether it comes from a bad connection string or
        ''' a missing table.
        ''' </summary>
        Public Function VerificaConexionEspirit(ByVal StringConexionEspirit As String) As Boolean
            Dim SQL As String
            Dim Datos As DataTable
            Try
                SQL = String.Format("SELECT * FROM dbCAT_GRUPOS;")
                Datos = SqlHelper.ExecuteDatatable(SQL, StringConexionEspirit)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' A missing or empty dbCAT_GRUPOS result gives True. Rows present with a CLAVE 'XML001'
        ''' row also give True. Rows present without one give False, and so does any exception.
        ''' </summary>
        Public Function CompruebaBaseVaciaEspirit(ByVal StringConexionEspirit As String) As Boolean
            Dim SQL As String
            Dim Datos As DataTable
            Try
                'Validando que sea una base de datos, es decir, validamos que exista al menos la tabla de geupos
                SQL = String.Format("SELECT * FROM dbCAT_GRUPOS;")
                Datos = SqlHelper.ExecuteDatatable(SQL, StringConexionEspirit)
                If Not Datos Is Nothing AndAlso Datos.Rows.Count > 0 Then
                    'Se verifica que exista ya alguna clave migratoria de Facturak
                    SQL = String.Format("SELECT * FROM dbCAT_GRUPOS WHERE (CLAVE = 'XML001');")
                    Datos = SqlHelper.ExecuteDatatable(SQL, StringConexionEspirit)
                    If Not Datos Is Nothing Then
                        If Datos.Rows.Count > 0 Then
                            Return True
                        Else
                            Return False
                        End If
                    End If
                Else
                    'La consulta fue nula o sin registros
                    Return True
                End If

            Catch ex As Exception
                Return False
            End Try
            ' Reached only when the XML001 query returns Nothing rather than a table.
            Return False
        End Function

        Public Function ImportaClaveEmpresa(ByVal Row As DataRow) As Integer
            Dim SQL As String
            Dim dtDatos As DataTable
            ' Rows are matched by RFCEmpresa alone. Quotes are doubled by EscapaValorSql, so a
            ' value like O'Neil is written as O''Neil inside the literal.
            SQL = String.Format("update eEmployee set CLAVE_EMPRESA = '{0}' where (RFCEmpresa = '{1}') and (EstatusMigracionEspirit = 0) ;", EscapaValorSql(Row("clave_empresa")), EscapaValorSql(Row("rfc")))
            dtDatos = SqlHelper.ExecuteDatatable(SQL, CONFIG.SystemConnectionString)
            Return 0
        End Function

        Public Function ImportaClaveSucursal(ByVal Row As DataRow) As Integer
            Dim SQL As String
            Dim dtDatos As DataTable
            ' The filter includes clave_empresa, which only matches once ImportaClaveEmpresa has
            ' stored the company key for these employees.
            SQL = String.Format("update eEmployee set CLAVE_SUCURSAL = '{0}' where (RazonSocial = '{1}') and (clave_empresa = '{2}') and (RFCEmpresa = '{3}') and (EstatusMigracionEspirit = 0) ;", EscapaValorSql(Row("clave_sucursal")), EscapaValorSql(Row("nombre")), EscapaValorSql(Row("clave_empresa")), EscapaValorSql(Row("rfc")))
            dtDatos = SqlHelper.ExecuteDatatable(SQL, CONFIG.SystemConnectionString)
            Return 0
        End Function

        Public Function ImportaClaveDeptoPuesto(ByVal Row As DataRow) As Integer
            Dim SQL As String
            Dim dtDatos As DataTable
            ' Only the table columns are upper-cased in the comparison. The nom_depto and nom_pue
            ' values from the row must already be upper case, or no employee matches.
            SQL = String.Format("update eEmployee set CLAVE_DEPARTAMENTO = '{0}', CLAVE_PUESTO = '{1}', CLAVE_CENTROC = '{2}' where (upper(departamento) = '{3}') and (upper(puesto) = '{4}') and (RFCEmpresa = '{5}') and (EstatusMigracionEspirit = 0) ;", EscapaValorSql(Row("clave_depto")), EscapaValorSql(Row("cve_pue")), EscapaValorSql(Row("clave_centroc")), EscapaValorSql(Row("nom_depto")), EscapaValorSql(Row("nom_pue")), EscapaValorSql(Row("rfc")))
            dtDatos = SqlHelper.ExecuteDatatable(SQL, CONFIG.SystemConnectionString)
            Return 0
        End Function

        ''' <summary>
        ''' Convert.ToString turns Nothing and DBNull into an empty string, so missing row values
        ''' become '' in the SQL rather than failing.
        ''' </summary>
        Private Function EscapaValorSql(ByVal Valor As Object) As String
            Return Convert.ToString(Valor).Replace("'", "''")
        End Function

    End Class

End Namespace
