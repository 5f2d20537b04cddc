Public Module Constants
    ''' <summary>
    ''' The synchrophasor models; uPMU_Model holds one of them.
    ''' </summary>
    Public Enum EnumNorreLor
        PMU = 0
    End Enum
End Module
