Imports System.Drawing
Imports Geräte_Testprogramm
Imports Xunit

''' <summary>
''' The rules the device jobs rest on: frame decoding, error codes, split replies, the error count,
''' orders and display addresses.
''' </summary>
Public Class RegelTests
    Private Shared ReadOnly STX As String = Gegenstelle.STX
    Private Shared ReadOnly ETX As String = Gegenstelle.ETX

    ''' <summary>
    ''' Receive_GCU is called without Connect, so decoding depends only on the string. Which value
    ''' table gets filled depends on each frame's length and content.
    ''' </summary>
    <Fact>
    Sub GCU64_erkennt_Rahmen_an_ihrer_Länge()
        Using gerät As New Gegenstelle()
            Dim gcu As New GCU("5", 2, "127.0.0.1", gerät.Port)
            Dim ereignis As Dictionary(Of String, String) = Nothing
            AddHandler gcu.Protokollnummer, Sub(werte) ereignis = werte
            ' A frame of a single character fills WerteV.
            gcu.Receive_GCU(STX & "A" & ETX)
            ' Eleven characters between STX and ETX fill WerteFrage, just as on the wire.
            gcu.Receive_GCU(STX & "1" & "0123" & "004560" & ETX)
            gcu.Receive_GCU(STX & "051+0000318000006000306500000000" & ETX)
            gcu.Receive_GCU(STX & "M002416" & "      " & "003481" & "001000" & "   " & "050" & "      " & ETX)
            ' Two frames in one read.
            gcu.Receive_GCU(STX & "m00002481" & "        " & "00003526" & "00001000" & "   " & "000125" & "   " & ETX & STX & "05E00105" & ETX)
            Assert.Equal("A", gcu.WerteV("Vorhalt"))
            Assert.Equal("004560", gcu.WerteFrage("Gewicht"))
            Assert.Equal("000006", gcu.WerteY("Protokollnummer"))
            Assert.Equal("0003065", gcu.WerteY("Tara"))
            ' The Protokollnummer event hands over the WerteY dictionary itself, not a copy.
            Assert.Same(gcu.WerteY, ereignis)
            Assert.Equal("003481", gcu.WerteMgross("Gewicht"))
            ' Leistung is derived rather than copied: "180" does not appear in the M frame, nor
            ' "450" in the m frame.
            Assert.Equal("180", gcu.WerteMgross("Leistung"))
            Assert.Equal("00003526", gcu.Wertemklein("Gewicht"))
            Assert.Equal("450", gcu.Wertemklein("Leistung"))
            Assert.Equal("00105", gcu.WerteE("Korrekturfaktor"))
        End Using
    End Sub

    <Fact>
    Sub GCU73_unbekannter_Fehlercode_speichert_nichts_vom_Rahmen()
        Using gerät As New Gegenstelle()
            Dim gcu As New GCU73("1", 2, "127.0.0.1", gerät.Port)
            ' Error code 99 is not known, so no field of the frame is stored and the message
            ' mentions "auswerten".
            gcu.Receive_GCU(Gegenstelle.GCU73Rahmen("99", "0042", "    1234"))
            Assert.All(gcu.WerteRN.Values, Sub(wert) Assert.Null(wert))
            Assert.Contains("auswerten", gcu.Fehlermeldungen)
        End Using
    End Sub

    <Fact>
    Sub GCU73_zwei_Rahmen_in_einem_Lesevorgang()
        Using gerät As New Gegenstelle()
            Dim gcu As New GCU73("1", 2, "127.0.0.1", gerät.Port)
            ' Both frames come in one string, and each is sorted by its error code: 00 into
            ' WerteRM, 13 into WerteRN.
            gcu.Receive_GCU(Gegenstelle.GCU73Rahmen("00", "0000", "    1300") & Gegenstelle.GCU73Rahmen("13", "0042", "    1234"))
            Assert.Equal("    1300", gcu.WerteRM("Brutto"))
            Assert.Equal("    1234", gcu.WerteRN("Brutto"))
        End Using
    End Sub

    <Fact>
    Sub Serielle_Antwort_in_zwei_Teilen_ergibt_das_Gewicht()
        Using gerät As New Gegenstelle()
            Dim rahmen As String = Gegenstelle.GCU73Rahmen("00", "0042", "    1234")
            Dim seriell73 As New cSeriell73(4, 9600, cEnumGCU73.Parität.None, 8, 1)
            Dim seriell64 As New cSeriell64(3, 9600, cEnum.Parität.None, 8, 5)
            Dim gewicht As Integer = 0
            AddHandler seriell73.Empfangen, Sub(g, roh) gewicht = g
            ' The frame is split after 30 characters. Both serial classes must buffer the first
            ' part until the frame is complete.
            For Each teil As String In {rahmen.Substring(0, 30), rahmen.Substring(30)}
                seriell73.Receive_GCU(teil)
                seriell64.Receive_GCU(teil)
            Next
            Assert.Equal(1234, gewicht)
            Assert.Equal(rahmen, seriell73.RawData)
            Assert.Equal(1234, seriell64.Gewicht)
            ' Once the frame is decoded, cSeriell64 keeps nothing in its receive buffer.
            Assert.Equal("", seriell64.Buffer_Receive)
        End Using
    End Sub

    <Fact>
    Sub Antwort_in_zwei_Lesevorgängen_wird_zusammengesetzt()
        Dim gerät As Gegenstelle = Nothing
        Dim erste As Boolean = True
        gerät = New Gegenstelle(Function(t)
                                    ' Only the first read is answered, so exactly one reply
                                    ' arrives, spread over two reads.
                                    If Not erste Then Return Nothing
                                    erste = False
                                    gerät.Senden(STX & "10123")
                                    Threading.Thread.Sleep(200)
                                    Return "004560" & ETX
                                End Function)
        Using gerät
            Dim gcu As New GCU("5", 2, "127.0.0.1", gerät.Port)
            Try
                gcu.Connect()
                gcu.Add_Abfrage(cEnum.GCU_Protokolle.Fragezeichen, True)
                gcu.Start_Abfrage()
                ' 3000 ms covers the 200 ms gap between the two parts.
                Assert.True(Gegenstelle.Warten(Function() gcu.WerteFrage("Gewicht") IsNot Nothing, 3000))
            Finally
                gcu.Close()
            End Try
            Assert.Equal("004560", gcu.WerteFrage("Gewicht"))
        End Using
    End Sub

    <Fact>
    Sub GCU73_nach_vier_Fehlantworten_rot_und_Werte_gelöscht()
        ' One good frame comes first, then four "<18>" replies that are not valid frames.
        Dim antworten As New Queue(Of String)({Gegenstelle.GCU73Rahmen("00", "0042", "    1234"), "<18>", "<18>", "<18>", "<18>"})
        Using gerät As New Gegenstelle(Function(t) If(antworten.Count > 0, antworten.Dequeue(), Nothing))
            Dim gcu As New GCU73("1", 2, "127.0.0.1", gerät.Port)
            Try
                gcu.Connect()
                gcu.Add_Abfrage(cEnumGCU73.GCU73_Protokolle.RN, True)
                gcu.Start_Abfrage()
                Assert.True(Gegenstelle.Warten(Function() gcu.WerteRN("Brutto") IsNot Nothing))
                ' Brutto is cleared only after the failed replies, so this second wait covers the
                ' error count.
                Assert.True(Gegenstelle.Warten(Function() gcu.WerteRN("Brutto") Is Nothing))
            Finally
                gcu.Close()
            End Try
            Assert.Equal(Color.Red, gcu.Farbe)
            Assert.True(gcu.Fehler)
        End Using
    End Sub

    <Fact>
    Sub Kennung_die_keine_Zahl_ist_ergibt_keinen_Befehl()
        ' "x" is not a number, so no command can be built and Order stays Nothing. An empty
        ' identifier with p likewise gives no Order.
        Dim rn As New corderGCU73("x", cEnumGCU73.GCU73_Protokolle.RN)
        Dim p As New corderGCU73("", cEnumGCU73.GCU73_Protokolle.p)
        Dim frage As New cordergcu("x", cEnum.GCU_Protokolle.Fragezeichen)
        Assert.Null(rn.Order)
        Assert.Null(p.Order)
        Assert.Null(frage.Order)
        Assert.Contains("new order 1", rn.Fehlermeldungen)
        Assert.Contains("new order 1", frage.Fehlermeldungen)
        rn.Dispose()
        frage.Dispose()
    End Sub

    <Fact>
    Sub LCD_Adresse_außer_0_bis_3_sendet_nichts()
        Using gerät As New Gegenstelle()
            Dim lcd As New LCD("127.0.0.1", gerät.Port)
            Try
                lcd.Connect()
                ' Address "4" is outside 0 to 3 and sends nothing.
                lcd.Write("4", "nichts")
                lcd.Write("0", "Zeile null")
                Assert.True(Gegenstelle.Warten(Function() gerät.Text.EndsWith(ETX)))
            Finally
                lcd.Close()
            End Try
            ' The first four characters come from the write to address "0" (Chr(12)), which shows
            ' that nothing was sent for address "4" before it.
            Assert.Equal(STX & ">" & Chr(12) & "@", gerät.Text.Substring(0, 4))
        End Using
    End Sub
End Class
