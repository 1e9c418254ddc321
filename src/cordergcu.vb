''' <summary>
''' Builds one GCU command telegram per instance. Each constructor normalises the station identifier
''' and wraps a command body between STX (0x02) and ETX (0x03) characters in Order, then records the
''' protocol in Telegramm. The constructors differ only in the body: a fixed letter, a letter plus a
''' zero-padded setpoint, or caller-supplied text. Any exception during construction is caught and
''' logged to Fehlermeldungen, leaving Order unset.
''' </summary>
Public Class cordergcu
    Inherits GCU

    Public Property Order As String
    Public Property Continuous As Boolean
    Public Property Telegramm As cEnum.GCU_Protokolle

    Public Sub New(ByVal Kennung As String, ByVal Protokoll As cEnum.GCU_Protokolle, Optional ByVal loccontinuous As Boolean = False)
        Try
            Dim lockennung As String
            Select Case Kennung
                Case ""
                    lockennung = ""
                Case Else
                    ' A non-empty Kennung must parse as an integer and is padded to two digits,
                    ' e.g. "3" gives "03"; non-numeric text throws into the Catch below.
                    lockennung = Format(CInt(Kennung), "00")
            End Select
            Select Case Protokoll
                Case cEnum.GCU_Protokolle.kleinm
                    Continuous = loccontinuous
                    Order = Chr(&H2) & lockennung & "m" & Chr(&H3)
                    Telegramm = Protokoll
                Case cEnum.GCU_Protokolle.Fragezeichen
                    Continuous = loccontinuous
                    Order = Chr(&H2) & lockennung & "?" & Chr(&H3)
                    Telegramm = Protokoll
                Case cEnum.GCU_Protokolle.F
                    Continuous = loccontinuous
                    Order = Chr(&H2) & lockennung & "F" & Chr(&H3)
                    Telegramm = Protokoll
                Case Else
                    ' For Y, the ProtokollOk entry in WerteY is set to "False" before the request
                    ' is built.
                    If Protokoll = cEnum.GCU_Protokolle.Y Then WerteY("ProtokollOk") = CStr(False)
                    Continuous = loccontinuous
                    ' Other members send their own enum name as the command, so Z for station 3
                    ' yields STX "03Z" ETX.
                    Order = Chr(&H2) & lockennung & Protokoll.ToString & Chr(&H3)
                    Telegramm = Protokoll
            End Select
        Catch ex As Exception
            Fehlermeldungen.Add("new order 1")
        End Try
    End Sub

    Public Sub New(ByVal Kennung As String, ByVal Protokoll As cEnum.GCU_Protokolle, ByVal Sollwert As Integer)
        Try
            Dim lockennung As String
            Select Case Kennung
                Case ""
                    lockennung = ""
                Case Else
                    lockennung = Format(CInt(Kennung), "00")
            End Select
            Select Case Protokoll
                Case cEnum.GCU_Protokolle.S
                    ' Example: station "03" with Sollwert 1234 gives STX "03S0000001234" ETX; a
                    ' protocol other than S or K leaves Order and Telegramm unset.
                    Order = Chr(&H2) & lockennung & "S" & "00" & Format(Sollwert, "00000000") & Chr(&H3)
                    Telegramm = Protokoll
                Case cEnum.GCU_Protokolle.K
                    Order = Chr(&H2) & lockennung & "K" & Format(Sollwert, "00000") & Chr(&H3)
                    Telegramm = Protokoll
            End Select
        Catch ex As Exception
            Fehlermeldungen.Add("new order 2")
        End Try
    End Sub

    Public Sub New(ByVal Kennung As String, ByVal Protokoll As cEnum.GCU_Protokolle, ByVal loctext As String, Optional ByVal loccontinuous As Boolean = False)
        Try
            Dim lockennung As String
            Select Case Kennung
                Case ""
                    lockennung = ""
                Case Else
                    lockennung = Format(CInt(Kennung), "00")
            End Select
            Continuous = loccontinuous
            Order = Chr(&H2) & lockennung & loctext & Chr(&H3)
            Telegramm = Protokoll
        Catch ex As Exception
            Fehlermeldungen.Add("new order 3")
        End Try
    End Sub

    ''' <summary>
    ''' Only suppresses finalization; nothing is released here.
    ''' </summary>
    Public Sub Dispose()
        GC.SuppressFinalize(Me)
    End Sub

End Class
