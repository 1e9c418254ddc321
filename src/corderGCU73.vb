''' <summary>
''' Only the constructor builds Order. Setting Telegramm or Continuous later does not rebuild it.
''' </summary>
Public Class corderGCU73 : Inherits GCU73
    ''' <summary>
    ''' Neues Kommando.
    ''' Gesendeter Befehlstext
    ''' </summary>
    Public Property Order() As String

    ''' <summary>
    ''' Neues Kommando.
    ''' Kontinuierlich
    ''' </summary>
    Public Property Continuous() As Boolean

    ''' <summary>
    ''' Neues Kommando.
    ''' Verwendeter Befehl
    ''' </summary>
    Public Property Telegramm() As cEnumGCU73.GCU73_Protokolle

    ''' <summary>
    ''' Neues Kommando.
    ''' Erzeugt ein neues, einmaliges Kommando oder erzeugt einen Kommandopuffer welcher Kommandos fortlaufend versendet.
    ''' Als Übergabeparameter wird die Kennung übergeben. Beim RM/RN Befehl bis 99, Bei p/SZ Befehl bis 255.
    ''' dient als Funktion rein zum erzeugen eines gültigen Befehls, eines einmaligen Befehls oder zum erzeugen eines Puffers
    ''' </summary>
    Public Sub New(ByVal Kennung As String, ByVal Protokoll As cEnumGCU73.GCU73_Protokolle, Optional loccontinuous As Boolean = False)
        Try

            Dim locKennung As String
            Select Case Kennung
                Case ""
                    locKennung = ""
                Case Else
                    ' Leading zeros are dropped, so "07" gives "<RN7>". Text that is not an
                    ' integer throws and ends in the catch.
                    locKennung = Format(CInt(Kennung), "0")
            End Select

            Select Case Protokoll
                Case cEnumGCU73.GCU73_Protokolle.RM
                    Me.Continuous = loccontinuous
                    Me.Order = "<RM" & locKennung & ">"
                    Me.Telegramm = Protokoll

                Case cEnumGCU73.GCU73_Protokolle.RN
                    Me.Continuous = loccontinuous
                    Me.Order = "<RN" & locKennung & ">"
                    Me.Telegramm = Protokoll

                Case cEnumGCU73.GCU73_Protokolle.SZ
                    Me.Continuous = loccontinuous
                    Me.Order = "<SZ" & locKennung & ">"
                    Me.Telegramm = Protokoll

                Case cEnumGCU73.GCU73_Protokolle.p
                    Me.Continuous = loccontinuous
                    ' Only p pads to two digits between STX and ETX, e.g. 7 gives STX "07p" ETX.
                    ' An empty identifier throws here.
                    Me.Order = ChrW(2) & (CInt(locKennung)).ToString("00") & "p" & ChrW(3)
                    Me.Telegramm = Protokoll
            End Select

        Catch ex As Exception
            ' After a failure Order stays Nothing.
            Fehlermeldungen.Add("new order 1")
        End Try

    End Sub

    ''' <summary>
    ''' Speicher Freigeben
    ''' </summary>
    Public Sub Dispose()
        GC.SuppressFinalize(Me)
    End Sub
End Class
