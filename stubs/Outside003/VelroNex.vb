' Stand-in for VelroNex.clsGeneral (outside code of WELLETIX): only the service-type enum it reads.
Namespace VelroNex
    Public Class clsGeneral
        ''' <summary>
        ''' The engagement's ServiceTypeID values; TaxPer is 15, the type SourceDocImageViewerForVW
        ''' tests by number for the same template rule.
        ''' </summary>
        Public Enum enumServiceType
            TaxPer = 15
        End Enum
    End Class
End Namespace
