Public Class cEnumGerät
    ''' <summary>
    ''' The devices, each with its own output in the main window.
    ''' </summary>
    Enum Gerät
        GCU73
        GCU
        KL
        IND
        FAZ5
        FAZ15
        FAZMettler
    End Enum
End Class
