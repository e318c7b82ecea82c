''' <summary>
''' Conector ValidaNET-Albedor: the connector screen of xFEC820010 for Albedor; SourceDataFrom names the program whose
''' CFDs it hands on (the received CFDs of ValidaNET, or those of the monitor).
''' </summary>
Public Class xFEC820110
    Inherits xFEC820010

    Public Enum TypeSource
        ValidaNET
        MONI
    End Enum

    Public Property SourceDataFrom As TypeSource = TypeSource.ValidaNET

    Public Sub New()
        MyBase.New()
        Me.Name = "xFEC820110"
        Me.Text = "Conector ValidaNET-Albedor"
    End Sub

End Class
