Imports System.Drawing
Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports Geräte_Testprogramm
Imports Xunit

''' <summary>
''' One test a device job, through the device class as the main window's Verbinden makes it,
''' against a loopback device.
''' </summary>
Public Class GeräteTests
    Private Shared ReadOnly STX As String = Gegenstelle.STX
    Private Shared ReadOnly ETX As String = Gegenstelle.ETX

    <Fact>
    Sub GCU73_RN_Abfrage_im_Zyklus_füllt_WerteRN_und_WerteRM()
        ' The first reply carries error code 13 and the second carries 00. The test expects the 13
        ' frame in WerteRN and the 00 frame in WerteRM.
        Dim antworten As New Queue(Of String)({Gegenstelle.GCU73Rahmen("13", "0042", "    1234"), Gegenstelle.GCU73Rahmen("00", "0000", "    1300")})
        ' The answer function runs on the device's thread. Each read takes one queued frame, and
        ' once the queue is empty the device stays silent.
        Using gerät As New Gegenstelle(Function(t) If(antworten.Count > 0, antworten.Dequeue(), Nothing))
            Dim gcu As New GCU73("1", 2, "127.0.0.1", gerät.Port)
            Try
                gcu.Connect()
                gcu.Add_Abfrage(cEnumGCU73.GCU73_Protokolle.RN, True)
                gcu.Start_Abfrage()
                ' Brutto in WerteRM comes only from the second reply, so this wait also means two
                ' RN queries went out.
                Assert.True(Gegenstelle.Warten(Function() gcu.WerteRM("Brutto") IsNot Nothing))
            Finally
                gcu.Close()
            End Try
            ' StartsWith, because the cycle may keep sending RN queries after the queue is empty.
            Assert.StartsWith("<RN1><RN1>", gerät.Text)
            Assert.Equal("Waage in Bewegung", gcu.WerteRN("Fehlercode"))
            Assert.Equal("0042", gcu.WerteRN("Protokoll"))
            Assert.Equal("    1234", gcu.WerteRN("Brutto"))
            Assert.Equal("iO", gcu.WerteRM("Fehlercode"))
            Assert.Equal("    1300", gcu.WerteRM("Brutto"))
        End Using
    End Sub

    <Fact>
    Sub GCU64_Fragezeichen_kontinuierlich_und_Befehle()
        ' Only the exact "05?" frame is answered: STX, "1", power "0123", weight "004560", ETX.
        ' The S, K and N commands get no reply.
        Using gerät As New Gegenstelle(Function(t) If(t = STX & "05?" & ETX, STX & "1" & "0123" & "004560" & ETX, Nothing))
            Dim gcu As New GCU("5", 2, "127.0.0.1", gerät.Port)
            Try
                gcu.Connect()
                gcu.Add_Abfrage(cEnum.GCU_Protokolle.Fragezeichen, True)
                gcu.Start_Abfrage()
                ' 1234 is padded to ten digits ("05S0000001234") and 105 to five ("05K00105"), as
                ' the final assertion shows.
                gcu.Send_Sollwert(1234)
                gcu.Send_Korrekturfaktor(105)
                gcu.Tarieren()
                Assert.True(Gegenstelle.Warten(Function() gerät.Text.Contains("05N")))
                ' Paused: the round of N ends after its 2.3 s wait for a reply, then the cycle waits.
                gcu.Thread_stoppen()
                ' 3000 ms is longer than the reply wait of the N round, so that round is over
                ' before Close.
                Thread.Sleep(3000)
            Finally
                gcu.Close()
            End Try
            ' Trennen lets the paused cycle go, so that it ends.
            Dim zyklus As Thread = GetType(GCU).GetField("Zyklus", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(gcu)
            ' The private Zyklus thread is read by reflection. Join with a 10 s limit fails the
            ' test if the cycle never ends.
            Assert.True(zyklus.Join(10000))
            ' Exact equality also proves the paused cycle sent no further "05?" after the
            ' commands.
            Assert.Equal(STX & "05?" & ETX & STX & "05S0000001234" & ETX & STX & "05K00105" & ETX & STX & "05N" & ETX, gerät.Text)
            Assert.Equal("004560", gcu.WerteFrage("Gewicht"))
            Assert.Equal("0123", gcu.WerteFrage("Leistung"))
        End Using
    End Sub

    <Fact>
    Sub Kartenleser_Eingänge_Karte_und_Relais()
        ' The variable is declared before the lambda so that the answer function can send an extra
        ' part through the same device.
        Dim gerät As Gegenstelle = Nothing
        Dim antwort As Func(Of String, String) =
            Function(t)
                ' Reads without "SET_AUT;2" get either the input states or the first card.
                ' "SET_AUT;2" gets a card split over two sends.
                If Not t.Contains("SET_AUT;2") Then Return If(t.Contains("INPUTS"), "KL1,INPUTS IO0=1,IO1=0,IO2=1,IO3=0", If(t.Contains("SET_AUT"), "KL1,BLOCK;4;00000000004711", Nothing))
                ' The second card comes in two reads.
                gerät.Senden("KL1,BLOCK;4;0000")
                ' The pause makes the two parts arrive as separate reads, so the reader has to
                ' join them.
                Thread.Sleep(200)
                Return "0000000815"
            End Function
        gerät = New Gegenstelle(antwort)
        Using gerät
            Dim kl As New WoehwaMinovatech(1, "KL1", "127.0.0.1", gerät.Port)
            Try
                kl.Connect()
                ' After Connect the reader is sent its lock and clear commands back to back, with
                ' no separator.
                Assert.True(Gegenstelle.Warten(Function() gerät.Text = "KL1,LCDLOCKKL1,LCDCLR"))
                kl.Read_Inputs()
                ' Inputs IO0 and IO2 are on, and ret holds 1 and 3: the set inputs counted from
                ' one.
                Assert.True(Gegenstelle.Warten(Function() kl.ret.SequenceEqual({1, 3})))
                gerät.Senden("KL1,EVENT INP=B")
                Assert.True(Gegenstelle.Warten(Function() kl.ret.SequenceEqual({2})))
                kl.Loadkey("1")
                Assert.True(Gegenstelle.Warten(Function() kl.Cardnummer = "4711"))
                kl.Loadkey("2")
                ' Both cards yield the last four digits of their 14-digit block, even when the
                ' block arrives in two reads.
                Assert.True(Gegenstelle.Warten(Function() kl.Cardnummer = "0815"))
                kl.Set_Relay(1, True, 100)
                Assert.True(Gegenstelle.Warten(Function() gerät.Text.EndsWith("KL1,RELAY1=OFF")))
                ' The reader closes the link: its read of 0 bytes is evaluated once and not re-armed.
                gerät.Dispose()
                Assert.True(Gegenstelle.Warten(Function() kl.Rohdaten = ""))
                ' A marker that survives the 500 ms pause shows that no further read overwrites
                ' Rohdaten.
                kl.Rohdaten = "zuletzt"
                Thread.Sleep(500)
                Assert.Equal("zuletzt", kl.Rohdaten)
            Finally
                kl.Close()
            End Try
            ' The second Loadkey sends SET_AUT with key number 2, and Set_Relay then sends ON
            ' followed by OFF.
            Assert.EndsWith("KL1,SET_AUT;2;FFFFFFFFFFFF;4KL1,RELAY1=ONKL1,RELAY1=OFF", gerät.Text)
        End Using
    End Sub

    <Fact>
    Sub IND560_Protokoll_anfordern()
        Dim antworten As New Queue(Of String)({"G     12.50 kg" & vbCrLf, "G     14.17 kg" & vbCrLf})
        ' Each lone "P" gets the next weight line, ended by CR LF.
        Using gerät As New Gegenstelle(Function(t) If(t = "P", antworten.Dequeue(), Nothing))
            Dim ind As New Ind("127.0.0.1", gerät.Port)
            Try
                ind.Connect()
                ind.Send_Protokoll()
                Assert.True(Gegenstelle.Warten(Function() ind.Rohdaten IsNot Nothing))
                Assert.Equal("G     12.50 kg" & vbCrLf, ind.Rohdaten)
                ind.Send_Protokoll()
                Assert.True(Gegenstelle.Warten(Function() ind.Rohdaten.EndsWith("14.17 kg" & vbCrLf)))
                ' Each Send_Protokoll sends a single "P" with no terminator.
                Assert.Equal("PP", gerät.Text)
                ' Rohdaten holds only the latest reply; the earlier one is not kept in front of
                ' it.
                Assert.Equal("G     14.17 kg" & vbCrLf, ind.Rohdaten)
                ' The indicator closes the link: its read of 0 bytes is evaluated once and not re-armed.
                gerät.Dispose()
                Assert.True(Gegenstelle.Warten(Function() ind.Rohdaten = ""))
                ind.Rohdaten = "zuletzt"
                Thread.Sleep(500)
                Assert.Equal("zuletzt", ind.Rohdaten)
                ' A refused reconnect shows the link as down.
                ind.Connect()
                ' The device is disposed, so the connection is refused, IsConnected turns False
                ' and Farbe turns red.
                Assert.True(Gegenstelle.Warten(Function() Not ind.IsConnected))
                Assert.Equal(Color.Red, ind.Farbe)
            Finally
                ind.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Sub FAZ5_zeigt_eine_Zahl()
        ' The culture is saved here and restored in Finally, so later tests on this thread keep
        ' theirs.
        Dim kultur As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using gerät As New Gegenstelle()
            Dim lcd As New LCD("127.0.0.1", gerät.Port)
            Try
                ' Write(1.5) runs under de-DE so that its bytes do not depend on the machine's
                ' culture.
                Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
                lcd.Connect()
                lcd.Write(1.5)
                ' The wait only needs at least four bytes. The exact bytes are compared after
                ' Close.
                Assert.True(Gegenstelle.Warten(Function() gerät.Text.Length >= 4))
            Finally
                Thread.CurrentThread.CurrentCulture = kultur
                lcd.Close()
            End Try
            Assert.Equal(Chr(&H40) & Chr(&H31) & Chr(&H25) & Chr(&H10), gerät.Text)
        End Using
    End Sub

    <Fact>
    Sub FAZ15_zeigt_Text_in_Zeile_2()
        Using gerät As New Gegenstelle()
            Dim lcd As New LCD("127.0.0.1", gerät.Port)
            Try
                lcd.Connect()
                lcd.Write("2", "Zeile zwei")
                Assert.True(Gegenstelle.Warten(Function() gerät.Text.EndsWith(ETX)))
            Finally
                lcd.Close()
            End Try
            ' "Zeile zwei" is 10 characters padded with 5 spaces to 15, and one more space comes
            ' before ETX. Address "2" gives Chr(14) here.
            Assert.Equal(STX & ">" & Chr(14) & "@" & "Zeile zwei     " & " " & ETX, gerät.Text)
        End Using
    End Sub

    <Fact>
    Sub FAZMettler_zeigt_Text_an_seiner_Adresse()
        Using gerät As New Gegenstelle()
            Dim lcd As New LCDMettler("127.0.0.1", gerät.Port, "A")
            Try
                lcd.Connect()
                lcd.Write("12,5 kg")
                Assert.True(Gegenstelle.Warten(Function() gerät.Text.EndsWith(ETX)))
            Finally
                lcd.Close()
            End Try
            ' The frame is STX, the address given to the constructor, the text unchanged, then
            ' ETX.
            Assert.Equal(STX & "A12,5 kg" & ETX, gerät.Text)
        End Using
    End Sub
End Class
