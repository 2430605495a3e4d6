Namespace Cylaza.Sysatro.CAS.Domain

    ''' <summary>
    ''' One settings row of the diabetic passport, cardiology comparison or SOFA page, as the
    ''' settings page saves it.
    ''' </summary>
    Public Class DisbeticPassport
        Public Property DPN_SLNO As Integer
        Public Property PD_CODE As String
        Public Property DPC_VITALFIELD As String
        Public Property DPN_ORDER As Integer
        Public Property DPC_ResultType As String
        Public Property DPC_FIELDTYPE As String
        Public Property DPC_DROPDOWNDATA As String
        Public Property US_CODE As String
    End Class

End Namespace
