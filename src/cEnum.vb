''' <summary>
''' Enumerations shared by the GCU code; cordergcu uses GCU_Protokolle to choose the command letter
''' of each telegram it builds.
''' </summary>
Public Class cEnum
    Public Enum GCU_Vorhalt
        Unbekannt
        A
        F
    End Enum

    Public Enum GCU_Protokolle
        Z
        S
        F
        N
        V
        M
        K
        E
        Fragezeichen
        Plus
        Frei
        kleinm
        R
        Y
    End Enum

    Public Enum Parität
        Odd
        Even
        None
    End Enum

    Public Enum RW
        Read
        Write
    End Enum
End Class
