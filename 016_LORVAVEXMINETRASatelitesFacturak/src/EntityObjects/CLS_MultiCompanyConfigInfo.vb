Namespace EntityObjects

    ''' <summary>
    ''' Las empresas (proyectos) entre las que reparte su trabajo un proceso de varias empresas, por RFC, y los grupos de
    ''' ellas que se eligen por nombre. Se guarda en un archivo XML junto al programa.
    ''' </summary>
    Public Class CLS_MultiCompanyConfigInfo

        Public Const FileName As String = "MultiCompanyConfig.xml"

        ''' <summary>Una empresa: su código, su RFC y el proyecto de su base.</summary>
        Public Class ProjectConfigInfo
            Public Property Code As String = String.Empty
            Public Property RFC As String = String.Empty
            Public Property ProjectId As Integer
        End Class

        ''' <summary>Un grupo de empresas, por sus códigos.</summary>
        Public Class ProjectGroupInfo
            Public Property GroupName As String = String.Empty
            Public Property ProjectsCodeList As New List(Of String)
        End Class

        Public Property ProjectsConfigList As New List(Of ProjectConfigInfo)
        Public Property ProjectsGroupsList As New List(Of ProjectGroupInfo)

        ''' <summary>
        ''' La empresa del RFC dado entre las del grupo dado (entre todas si no se da grupo); una vacía, de proyecto 0,
        ''' cuando no la hay.
        ''' </summary>
        Public Function FindProyectConfig(ByVal RFC As String, ByVal GroupName As String) As ProjectConfigInfo
            Dim group As ProjectGroupInfo = Nothing
            If Not String.IsNullOrWhiteSpace(GroupName) Then
                group = Me.ProjectsGroupsList.Find(Function(g) g.GroupName = GroupName)
                If group Is Nothing Then Return New ProjectConfigInfo
            End If
            Dim found As ProjectConfigInfo = Me.ProjectsConfigList.Find(
                Function(p) String.Equals(p.RFC, If(RFC, String.Empty).Trim(), StringComparison.OrdinalIgnoreCase) AndAlso
                            (group Is Nothing OrElse group.ProjectsCodeList.Contains(p.Code)))
            Return If(found, New ProjectConfigInfo)
        End Function

        ''' <summary>Quita la empresa del código dado, de la lista y de los grupos.</summary>
        Public Sub DeleteProyectConfig(ByVal Code As String)
            Me.ProjectsConfigList.RemoveAll(Function(p) p.Code = Code)
            For Each group As ProjectGroupInfo In Me.ProjectsGroupsList
                group.ProjectsCodeList.Remove(Code)
            Next
        End Sub

        Private Shared ReadOnly Property FilePath As String
            Get
                Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, FileName)
            End Get
        End Property

        ''' <summary>La configuración guardada; una vacía si aún no se guarda.</summary>
        Public Shared Function LoadConfig() As CLS_MultiCompanyConfigInfo
            If Not IO.File.Exists(FilePath) Then Return New CLS_MultiCompanyConfigInfo
            Using reader As New IO.StreamReader(FilePath)
                Return CType(New Xml.Serialization.XmlSerializer(GetType(CLS_MultiCompanyConfigInfo)).Deserialize(reader), CLS_MultiCompanyConfigInfo)
            End Using
        End Function

        Public Shared Sub SaveConfig(ByVal Config As CLS_MultiCompanyConfigInfo)
            Using writer As New IO.StreamWriter(FilePath)
                Call New Xml.Serialization.XmlSerializer(GetType(CLS_MultiCompanyConfigInfo)).Serialize(writer, Config)
            End Using
        End Sub

    End Class

End Namespace

Namespace EntityObjects.Clientes.ValroNor

    ''' <summary>
    ''' La configuración de la carga de proveedores desde hojas de cálculo: carpeta de entrada, primera fila de datos,
    ''' columna del código que elige la empresa, grupo de empresas y qué columna de la hoja da cada campo. Se guarda en
    ''' un archivo XML junto al programa.
    ''' </summary>
    Public Class CLS_NHConfig_Info

        Public Const FileName As String = "NHConfig.xml"

        ''' <summary>Un campo del proveedor (FieldName) y la columna de la hoja que lo da (BindingFieldName).</summary>
        Public Class BindingField
            Public Property FieldName As String = String.Empty
            Public Property BindingFieldName As String = String.Empty
        End Class

        Public Class GeneralConfig
            Public Property InputDirectory As String = String.Empty
            Public Property FirstRow As Integer = 1
            Public Property CodeField As String = String.Empty
            Public Property MultiCompanyGroup As String = String.Empty
            Public Property BindingFieldsList As New List(Of BindingField)
        End Class

        Private Shared ReadOnly Property FilePath As String
            Get
                Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, FileName)
            End Get
        End Property

        ''' <summary>La configuración guardada; una vacía si aún no se guarda.</summary>
        Public Shared Function LoadConfig() As GeneralConfig
            If Not IO.File.Exists(FilePath) Then Return New GeneralConfig
            Using reader As New IO.StreamReader(FilePath)
                Return CType(New Xml.Serialization.XmlSerializer(GetType(GeneralConfig)).Deserialize(reader), GeneralConfig)
            End Using
        End Function

        Public Shared Sub SaveConfig(ByVal Config As GeneralConfig)
            Using writer As New IO.StreamWriter(FilePath)
                Call New Xml.Serialization.XmlSerializer(GetType(GeneralConfig)).Serialize(writer, Config)
            End Using
        End Sub

    End Class

End Namespace
