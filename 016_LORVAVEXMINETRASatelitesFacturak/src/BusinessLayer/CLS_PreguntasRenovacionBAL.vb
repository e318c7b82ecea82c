Imports LORVAVEX.MINETRA.Satelites.Facturak.DataAccessLayer

Namespace BusinessLayer

    ''' <summary>
    ''' La encuesta de renovación de las facturas fijas: sus preguntas por operación, la respuesta elegida de cada una y
    ''' la dirección (LinkResponse, ajuste LinkRespuestasRenovacion del .config) a la que responde el cliente.
    ''' </summary>
    Public Class CLS_PreguntasRenovacionBAL

        Private ReadOnly m_DAL As New CLS_PreguntasRenovacionDAL

        Public ReadOnly Property LinkResponse As String
            Get
                Return If(Configuration.ConfigurationManager.AppSettings("LinkRespuestasRenovacion"), String.Empty)
            End Get
        End Property

        Public Function GetPreguntas(ByVal OperationId As Integer) As List(Of CLS_PreguntasRenovacionDAL.CLS_PreguntasRenovacionInfo)
            Return m_DAL.GetPreguntas(OperationId)
        End Function

        ''' <summary>La respuesta elegida de la pregunta (su PreguntaRespuestaId, como texto).</summary>
        Public Function GetRespuestaPregunta(ByVal PreguntaId As Integer) As String
            Return m_DAL.GetRespuestaPregunta(PreguntaId)
        End Function

        ''' <summary>Borra las respuestas de la encuesta de la operación, que vuelve a quedar por responder.</summary>
        Public Sub DeleteEncuestaResp(ByVal NumDocto As Object)
            m_DAL.DeleteEncuestaResp(CInt(NumDocto))
        End Sub

    End Class

End Namespace
