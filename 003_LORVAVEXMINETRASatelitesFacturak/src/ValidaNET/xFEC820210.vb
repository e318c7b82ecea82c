''' <summary>
''' Conector ValidaNET-Dorvovik: the connector screen of xFEC820010 for Dorvovik; SourceDataFrom names the program whose
''' CFDs it hands on (the received CFDs of ValidaNET, or those of the monitor).
''' </summary>
Public Class xFEC820210
    Inherits xFEC820010

    Public Enum TypeSource
        ValidaNET
        MONI
    End Enum

    Public Property SourceDataFrom As TypeSource = TypeSource.ValidaNET

    Public Sub New()
        MyBase.New()
        Me.Name = "xFEC820210"
        Me.Text = "Conector ValidaNET-Dorvovik"
    End Sub

End Class
