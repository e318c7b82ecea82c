''' <summary>
''' Sending of the CFDIs to their customers (ValidaNET PerformSendCFD2Customer): the list of the documents pending
''' delivery of xFEC510010, with its sending.
''' </summary>
Public Class xFEP110010
    Inherits xFEC510010

End Class
