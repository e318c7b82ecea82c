Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Namespace LORVAVEX.MINETRA.WinForms

    ''' <summary>Entities kept outside the database.</summary>
    Public Class CLS_EntityObject

        ''' <summary>
        ''' An object kept in the XML file "FileName.xml" (in Folder, or the current directory when Folder is Nothing):
        ''' the document element RootName holds the object, serialized under the element RulesName.
        ''' </summary>
        Public Class EntityXml

            Private ReadOnly _Path As String
            Private ReadOnly _RootName As String
            Private ReadOnly _RulesName As String

            Public Sub New(ByVal FileName As String, ByVal Folder As String, ByVal RootName As String, ByVal RulesName As String)
                _Path = System.IO.Path.Combine(If(Folder, Environment.CurrentDirectory), FileName & ".xml")
                _RootName = RootName
                _RulesName = RulesName
            End Sub

            ''' <summary>Reads the stored object into Entity, whose type gives the type read.</summary>
            Public Sub Load(ByRef Entity As Object)
                Dim Document As New XmlDocument
                Document.Load(_Path)
                Dim Node As XmlNode = Document.DocumentElement.SelectSingleNode(_RulesName)
                If Node Is Nothing Then Throw New InvalidDataException(String.Format("{0} no contiene {1}.", _Path, _RulesName))
                Using Reader As New XmlNodeReader(Node)
                    Entity = New XmlSerializer(Entity.GetType(), New XmlRootAttribute(_RulesName)).Deserialize(Reader)
                End Using
            End Sub

            ''' <summary>Writes Entity to the file, replacing what was stored.</summary>
            Public Sub Save(ByVal Entity As Object)
                Dim Document As New XmlDocument
                Dim Root As XmlElement = Document.CreateElement(_RootName)
                Document.AppendChild(Root)
                Dim Text As New System.Text.StringBuilder
                Using Writer As XmlWriter = XmlWriter.Create(Text, New XmlWriterSettings With {.OmitXmlDeclaration = True})
                    Dim Names As New XmlSerializerNamespaces
                    Names.Add(String.Empty, String.Empty)
                    Call New XmlSerializer(Entity.GetType(), New XmlRootAttribute(_RulesName)).Serialize(Writer, Entity, Names)
                End Using
                Root.InnerXml = Text.ToString()
                Document.Save(_Path)
            End Sub

        End Class

    End Class

End Namespace
