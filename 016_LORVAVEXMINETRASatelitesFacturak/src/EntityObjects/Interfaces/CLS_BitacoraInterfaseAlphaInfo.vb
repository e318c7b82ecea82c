Namespace EntityObjects.Interfaces

    ''' <summary>Evento de la bitácora de la interfaz Alpha (libro BitacoraInterfaseAlpha).</summary>
    Public Class CLS_BitacoraInterfaseAlphaInfo
        Implements CLS_BitacoraInterfaseAlphaInfo.FieldNames

        ''' <summary>Nombres de las columnas del libro de cada dato del evento.</summary>
        Public Interface FieldNames
            ''' <summary>
            ''' Each member gives the book's column name for the data property of the same name. The
            ''' class implements these members privately, so a caller reaches them only through a
            ''' FieldNames reference, as in CType(info, FieldNames).Id. Meanwhile info.Id stays the
            ''' Integer key.
            ''' </summary>
            ReadOnly Property Id As String
            ReadOnly Property FechaDeEvento As String
            ReadOnly Property Origen As String
            ReadOnly Property Evento As String
            ReadOnly Property Descripcion As String
            ReadOnly Property UsuarioEvento As String
            ''' <summary>
            ''' This member is spelled Messsage here. MessageField implements it and answers with
            ''' the column name Message.
            ''' </summary>
            ReadOnly Property Messsage As String
        End Interface

        ''' <summary>
        ''' Holds the document number of the event, the value stored in the column that IdField
        ''' names, NUM_DOC.
        ''' </summary>
        Public Property Id As Integer
        Public Property FechaDeEvento As Date
        Public Property Origen As String
        Public Property Evento As String
        Public Property Descripcion As String
        Public Property UsuarioEvento As String
        Public Property Message As String

        ''' <summary>
        ''' Being private, this does not clash with the public Id property of the same interface
        ''' member name. Each of these getters returns a fixed string, the same for every instance.
        ''' </summary>
        Private ReadOnly Property IdField As String Implements FieldNames.Id
            Get
                Return "NUM_DOC"
            End Get
        End Property
        Private ReadOnly Property FechaDeEventoField As String Implements FieldNames.FechaDeEvento
            Get
                Return "FechaDeEvento"
            End Get
        End Property
        Private ReadOnly Property OrigenField As String Implements FieldNames.Origen
            Get
                Return "Origen"
            End Get
        End Property
        Private ReadOnly Property EventoField As String Implements FieldNames.Evento
            Get
                Return "Evento"
            End Get
        End Property
        Private ReadOnly Property DescripcionField As String Implements FieldNames.Descripcion
            Get
                Return "Descripcion"
            End Get
        End Property
        Private ReadOnly Property UsuarioEventoField As String Implements FieldNames.UsuarioEvento
            Get
                Return "UsuarioEvento"
            End Get
        End Property
        Private ReadOnly Property MessageField As String Implements FieldNames.Messsage
            Get
                Return "Message"
            End Get
        End Property

    End Class

    ''' <summary>Configuración de la interfaz de hotel (libro de configuración de la conexión y sus catálogos).</summary>
    Public Class CLS_GalbedexOnQInfo

        ''' <summary>
        ''' TipoInterfaz stores one of these values as a plain Integer. Compare it through a cast,
        ''' and note that a number outside 0 to 2 is kept without error.
        ''' </summary>
        Public Enum eTipoInterfaz
            PmsActual = 0
            PmsTampico = 1
            PmsHilton = 2
        End Enum

        ''' <summary>
        ''' ImprimirFactura stores these values as a plain Integer, so it is compared against CInt
        ''' of a member. A stored 0 reads back as Si and a stored 2 as No.
        ''' </summary>
        Public Enum eImprimirFactura
            Si = 0
            Avisar = 1
            Opcional = 1
            No = 2
        End Enum

        ''' <summary>La tasa de IVA y la carpeta de salida de la última configuración leída (las usan las pantallas sin leerla otra vez).</summary>
        Public Shared Property IVA As Decimal
        ''' <summary>
        ''' Shared like IVA, it holds one value for the whole process. An assignment made through
        ''' any instance or screen replaces it for all of them.
        ''' </summary>
        Public Shared Property DirectorioDeSalida As String

        Public Property Id As Integer
        Public Property TipoInterfaz As Integer
        Public Property DirectorioDeEntrada As String
        Public Property FacturaMasDeUnaRazonSocial As Boolean
        Public Property SerieBoletos As String
        Public Property PreFactPorUser As Boolean
        Public Property ImprimirFactura As Integer
        Public Property Serie As String
        Public Property SerieCXC As String
        Public Property SeriePublicoGral As String
        Public Property RFCPublicoGral As String
        Public Property ISH As Decimal
        Public Property TipoCuenta As String
        Public Property TipoBusqueda As Integer
        Public Property AgruparDetalle As Integer
        Public Property EditarDetalle As Integer

    End Class

    ''' <summary>Configuración de la interfaz de documentos XML de Navision.</summary>
    Public Class CLS_XMLNavisionInfo
        Public Property Id As Integer
        Public Property DirectorioEntrada As String
        Public Property DirectorioSalida As String
        Public Property FormaPago As String
        Public Property CondicionesPago As String
        Public Property MetodoPago As String
        Public Property Sucursal As Integer
        Public Property Serie As String
    End Class

End Namespace
