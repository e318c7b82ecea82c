''' <summary>
''' The payment received from the invoices of the accounts receivable (xFEC570010): the payment complement of the
''' payment generated for them (xFEC1130012), opened with that payment, its operations and its branch.
''' </summary>
Public Class xFEC1130011
    Inherits xFEC1130012

End Class
