Namespace DataAccessLayer

    ''' <summary>Las preguntas de la encuesta de renovación (PreguntasRenovacion) y sus respuestas (PreguntasRenovacionRespuestas).</summary>
    Public Class CLS_PreguntasRenovacionDAL

        ''' <summary>
        ''' Filled by GetPreguntas from one PreguntasRenovacion row. The row's PreguntaRenovacionId
        ''' and its saved PreguntaRespuestaId are not copied here; GetRespuestaPregunta reads the
        ''' saved answer separately.
        ''' </summary>
        Public Class CLS_PreguntasRenovacionInfo
            Public Property FolioTicket As String
            Public Property FolioPregunta As String
            Public Property Pregunta As String
            ''' <summary>Las respuestas posibles: RespuestaId, PreguntaRespuestaId, Titulo y LinkUrl.</summary>
            Public Property Respuestas As DataTable
        End Class

        ''' <summary>
        ''' Read from the global configuration on every access instead of being stored in the
        ''' instance.
        ''' </summary>
        Private ReadOnly Property ConnectionString As String
            Get
                Return Procnasa.GLOBAL.CONFIG.SystemConnectionString
            End Get
        End Property

        ''' <summary>
        ''' Runs one query for the document's questions and then one more per question for its
        ''' answers, so three questions make four queries. Questions are ordered by
        ''' PreguntaRenovacionId and answers by RespuestaId. A document with no questions gives an
        ''' empty list.
        ''' </summary>
        Public Function GetPreguntas(ByVal OperationId As Integer) As List(Of CLS_PreguntasRenovacionInfo)
            Dim result As New List(Of CLS_PreguntasRenovacionInfo)
            For Each row As DataRow In DataLayer.QueryTable(ConnectionString, "select PreguntaRenovacionId, FolioTicket, FolioPregunta, Pregunta from PreguntasRenovacion where NumDocto = @p0 order by PreguntaRenovacionId", OperationId).Rows
                result.Add(New CLS_PreguntasRenovacionInfo With {.FolioTicket = row("FolioTicket").ToString(), .FolioPregunta = row("FolioPregunta").ToString(), .Pregunta = row("Pregunta").ToString(),
                    .Respuestas = DataLayer.QueryTable(ConnectionString, "select RespuestaId, PreguntaRespuestaId, Titulo, LinkUrl from PreguntasRenovacionRespuestas where PreguntaRenovacionId = @p0 order by RespuestaId", row("PreguntaRenovacionId"))})
            Next
            Return result
        End Function

        ''' <summary>
        ''' A missing question (Nothing) and a NULL answer both come back as an empty string.
        ''' </summary>
        Public Function GetRespuestaPregunta(ByVal PreguntaId As Integer) As String
            Dim value As Object = DataLayer.Scalar(ConnectionString, "select PreguntaRespuestaId from PreguntasRenovacion where PreguntaRenovacionId = @p0", PreguntaId)
            Return If(value Is Nothing OrElse IsDBNull(value), String.Empty, value.ToString())
        End Function

        ''' <summary>
        ''' Rows are kept. Only their chosen answer is cleared, after which GetRespuestaPregunta
        ''' returns an empty string for each question of the document.
        ''' </summary>
        Public Sub DeleteEncuestaResp(ByVal NumDocto As Integer)
            DataLayer.Execute(ConnectionString, "update PreguntasRenovacion set PreguntaRespuestaId = null where NumDocto = @p0", NumDocto)
        End Sub

    End Class

End Namespace
