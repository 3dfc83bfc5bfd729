Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' One admission requisition to close, as the page fills it for each ticked row.
    ''' </summary>
    Public Class AdmissionRequisitionDto
        Public Property VRC_CLOSE As String
        Public Property VRC_CLOSEDUSCODE As String
        Public Property CLOSEDDATE As DateTime
        Public Property VRQ_SLNO As Integer
    End Class

End Namespace
