''' <summary>
''' Members take default numbers from zero in declaration order, so Parität is Odd 0, Even 1, None 2
''' and the protocols run from RN 0 to p 3. Reordering changes these values.
''' </summary>
Public Class cEnumGCU73
    ''' <summary>
    ''' Unterstützte Protokolle eines GCU73
    ''' </summary>
    Enum GCU73_Protokolle
        ''' <summary>
        ''' Abfrage Real Number Variable (Fließkommazahl)
        ''' </summary>
        RN
        ''' <summary>
        ''' Abfrage Real Memory (Textvariable)
        ''' </summary>
        RM
        ''' <summary>
        ''' Abfrage Steuerzeichen (IO Byte)
        ''' </summary>
        SZ
        ''' <summary>
        ''' Abfrage + Überschreiben Usertext (Textvariable begrenzt auf 6 Zeichen)
        ''' </summary>
        p
    End Enum

    ''' <summary>
    ''' Read/Write Status einer Abfrage
    ''' </summary>
    Enum RW
        ''' <summary>
        ''' RW Read = 0
        ''' </summary>
        Read
        ''' <summary>
        ''' RW Write = 1
        ''' </summary>
        Write
    End Enum

    ''' <summary>
    ''' Partätsüberprüfung
    ''' </summary>
    Enum Parität
        ''' <summary>
        ''' ungerade
        ''' </summary>
        Odd
        ''' <summary>
        ''' gerade
        ''' </summary>
        Even
        ''' <summary>
        ''' keine
        ''' </summary>
        None
    End Enum

End Class
