Imports System.Xml.Serialization
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.ProductsService

Namespace Global.LORVAVEX.MINETRA.WinForms.Chk_Net.Classes

    ''' <summary>
    ''' The files that each installed satellite brought (ProductsDLL.xml in the main path): an update backs up a
    ''' satellite's own files and copies those that another satellite shares.
    ''' </summary>
    Public Class CLS_ProductsDLL

        Public Class SateliteInfo
            Public Property NameSatelite As String
            Public Property VersionSatelite As String
            Public Property NameDll As String
            Public Property VersionDll As String
        End Class

        Private Shared ReadOnly Property FileName As String
            Get
                Return IO.Path.Combine(If(String.IsNullOrEmpty(CLS_Process.PathFiles.MainPath), Application.StartupPath, CLS_Process.PathFiles.MainPath), "ProductsDLL.xml")
            End Get
        End Property

        ''' <summary>The files recorded, Nothing when nothing has been installed.</summary>
        Public Shared Function LoadXML() As List(Of SateliteInfo)
            If Not IO.File.Exists(FileName) Then Return Nothing
            Using Reader As New IO.StreamReader(FileName)
                Return CType(New XmlSerializer(GetType(List(Of SateliteInfo))).Deserialize(Reader), List(Of SateliteInfo))
            End Using
        End Function

        Public Shared Sub SaveXML(ByVal Products As List(Of SateliteInfo))
            Using Writer As New IO.StreamWriter(FileName)
                Call New XmlSerializer(GetType(List(Of SateliteInfo))).Serialize(Writer, Products)
            End Using
        End Sub

        ''' <summary>Records the files of a satellite just installed in place of those it had.</summary>
        Public Shared Sub AddFiles(ByVal SatelliteName As String, ByVal SatelliteVersion As String, ByVal Files As CLS_ArchivoInfo())
            Dim Products As List(Of SateliteInfo) = If(LoadXML(), New List(Of SateliteInfo))
            Products.RemoveAll(Function(x) x.NameSatelite = SatelliteName)
            For Each File As CLS_ArchivoInfo In If(Files, New CLS_ArchivoInfo() {})
                Products.Add(New SateliteInfo With {.NameSatelite = SatelliteName, .VersionSatelite = SatelliteVersion, .NameDll = File.Nombre, .VersionDll = File.Version})
            Next
            SaveXML(Products)
        End Sub

    End Class

End Namespace
