''' <summary>
''' Main window: one tab per device with its settings, the commands, the values and the output.
''' </summary>
Public Class frmStart

    Private Sub frmStart_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        form = Me
        Connectionstring_setzen()
        Geräte_auslesen()
        dgvGCU73.DataSource = GCU73BS
        dgvGCU.DataSource = GCUBS
        dgvKL.DataSource = KLBS
        dgvIND.DataSource = INDBS
        dgvFAZ5.DataSource = FAZ5BS
        dgvFAZ15.DataSource = FAZ15BS
        dgvFAZMettler.DataSource = FAZMettlerBS
        ' The combo boxes list the enum values themselves, so SelectedItem later yields an enum
        ' value, not its text, which is what Add_Abfrage and the serial constructors receive.
        cboProtGCU73.DataSource = [Enum].GetValues(GetType(cEnumGCU73.GCU73_Protokolle))
        cboProtGCU.DataSource = [Enum].GetValues(GetType(cEnum.GCU_Protokolle))
        cboParitätGCU73.DataSource = [Enum].GetValues(GetType(cEnumGCU73.Parität))
        cboParitätGCU.DataSource = [Enum].GetValues(GetType(cEnum.Parität))
    End Sub

    ''' <summary>
    ''' The cycle threads are foreground threads: every device object is closed, which also lets a
    ''' paused cycle go so that it can end.
    ''' </summary>
    Private Sub frmStart_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Timer1 stops first so that no tick queues a query on SerConn73 while or after it closes.
        ' Each ?. skips a device whose object was never created, so closing works with any mix of
        ' connected and unconnected devices.
        Timer1.Stop()
        GCU7_3?.Close()
        GCU64?.Close()
        KL?.Close()
        Ind_Device?.Close()
        FAZ5?.Close()
        FAZ15?.Close()
        FAZMettler?.Close()
        SerConn73?.Close()
        SerConn64?.Close()
    End Sub

    ''' <summary>
    ''' Appends text to a device's output: blue is what was sent, black what came back. Calls from
    ''' other threads are handed to the UI thread.
    ''' </summary>
    Public Sub updateTxtOut(gerät As cEnumGerät.Gerät, text As String, farbe As Color)
        ' BeginInvoke posts the call to the UI thread and returns at once, so a device thread is
        ' not held up waiting for the window; the posted call re-enters this method, where
        ' InvokeRequired is then False.
        If InvokeRequired Then
            BeginInvoke(New Action(Of cEnumGerät.Gerät, String, Color)(AddressOf updateTxtOut), gerät, text, farbe)
            Return
        End If
        ' Indexed by the enum value, so the order here must match cEnumGerät.Gerät: FAZMettler is
        ' 6 and picks the seventh box, rtbFAZMettler. A new device needs its box at the same
        ' position, or the lookup throws IndexOutOfRangeException.
        Dim ausgaben() As RichTextBox = {rtbGCU73, rtbGCU, rtbKL, rtbIND, rtbFAZ5, rtbFAZ15, rtbFAZMettler}
        Dim ausgabe As RichTextBox = ausgaben(gerät)
        ' With the caret at the end and nothing selected, SelectionColor sets the colour for text
        ' inserted there, so the appended line takes farbe while earlier lines keep theirs; each
        ' entry ends with a bare line feed.
        ausgabe.SelectionStart = ausgabe.TextLength
        ausgabe.SelectionColor = farbe
        ausgabe.AppendText(text & vbLf)
    End Sub

    ''' <summary>
    ''' Each tick repeats the last query of the serial GCU73 line.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Unlike the button handlers there is no ?. here, so the timer may only run while
        ' SerConn73 exists; btnSchließenGCU73 and FormClosing stop it before closing the line.
        SerConn73.Add_Abfrage(SerConn73.prot)
    End Sub

    ''' <summary>
    ''' Runs on the UI thread and reads values the device threads write; a device appears once its
    ''' object has been created, and after Trennen its last values stay on screen because the object
    ''' is kept. The three displays show only their status colour.
    ''' </summary>
    Private Sub tmrWerte_Tick(sender As Object, e As EventArgs) Handles tmrWerte.Tick
        ' Arguments after the colour alternate name and value: RN with WerteRN, RM with WerteRM,
        ' and Fehlermeldungen with its collection.
        If GCU7_3 IsNot Nothing Then Zeigen(lblStatusGCU73, lstWerteGCU73, GCU7_3.Farbe, "RN", GCU7_3.WerteRN, "RM", GCU7_3.WerteRM, "Fehlermeldungen", GCU7_3.Fehlermeldungen)
        If GCU64 IsNot Nothing Then Zeigen(lblStatusGCU, lstWerteGCU, GCU64.Farbe, "?", GCU64.WerteFrage, "V", GCU64.WerteV, "M", GCU64.WerteMgross, "m", GCU64.Wertemklein, "Y", GCU64.WerteY, "E", GCU64.WerteE, "Fehlermeldungen", GCU64.Fehlermeldungen)
        If KL IsNot Nothing Then Zeigen(lblStatusKL, lstWerteKL, KL.Farbe, "Cardnummer", KL.Cardnummer, "Eingänge", KL.ret, "OK", KL.OK, "Fehlermeldungen", KL.Fehlermeldungen)
        If Ind_Device IsNot Nothing Then Zeigen(lblStatusIND, lstWerteIND, Ind_Device.Farbe, "Rohdaten", Ind_Device.Rohdaten, "Fehlermeldungen", Ind_Device.Fehlermeldungen)
        If FAZ5 IsNot Nothing Then lblStatusFAZ5.BackColor = FAZ5.Farbe
        If FAZ15 IsNot Nothing Then lblStatusFAZ15.BackColor = FAZ15.Farbe
        If FAZMettler IsNot Nothing Then lblStatusFAZMettler.BackColor = FAZMettler.Farbe
    End Sub

    ''' <summary>
    ''' Shows the status colour and the values as "key = value" lines, given as pairs of name and
    ''' value: a dictionary gives a line per entry, a list one line with its items.
    ''' </summary>
    Private Sub Zeigen(status As Label, werte As ListBox, farbe As Color, ParamArray paare() As Object)
        ' The colour is set before the values are read, so it updates even on a tick whose values
        ' cannot be read.
        status.BackColor = farbe
        Dim zeilen As New List(Of String)
        Try
            ' paare must hold an even number of items; with an odd count the last name has no
            ' value, the index error lands in the Catch and the list never updates.
            For i As Integer = 0 To paare.Length - 1 Step 2
                ' A dictionary is copied with ToArray before the loop, so later changes by a
                ' device thread do not disturb the iteration; a name RN with the entry A = 1 gives
                ' the line RN A = 1.
                If TypeOf paare(i + 1) Is Dictionary(Of String, String) Then
                    For Each eintrag As KeyValuePair(Of String, String) In CType(paare(i + 1), Dictionary(Of String, String)).ToArray()
                        zeilen.Add(paare(i) & " " & eintrag.Key & " = " & eintrag.Value)
                    Next
                ElseIf TypeOf paare(i + 1) Is IList Then
                    ' A list becomes one line: the name Eingänge with items 1 and 0 gives Eingänge
                    ' = 1, 0, and an empty list gives Eingänge = with nothing after it.
                    zeilen.Add(paare(i) & " = " & String.Join(", ", CType(paare(i + 1), IList).Cast(Of Object)().ToArray()))
                Else
                    ' Anything else is concatenated as is; a value of Nothing matches neither
                    ' TypeOf test and so prints as the name, an equals sign and an empty value.
                    zeilen.Add(paare(i) & " = " & paare(i + 1))
                End If
            Next
        Catch ex As Exception
            ' A device thread changed the values meanwhile; the next tick shows them.
            Return
        End Try
        ' The lines are built completely before the ListBox is touched, so a failed read leaves
        ' the previous lines in place; BeginUpdate and EndUpdate turn the clear and refill into
        ' one redraw.
        werte.BeginUpdate()
        werte.Items.Clear()
        werte.Items.AddRange(zeilen.ToArray())
        werte.EndUpdate()
    End Sub

#Region "GCU73"
    Private Sub btnVerbindenGCU73_Click(sender As Object, e As EventArgs) Handles btnVerbindenGCU73.Click
        ' The old object is closed before it is replaced, so its connection and cycle do not keep
        ' running unreferenced; the new one takes the settings current at the time of the click.
        GCU7_3?.Close()
        GCU7_3 = New GCU73(Kennung_GCU73, 2, IP_GCU73, Port_GCU73)
        GCU7_3.Connect()
    End Sub

    Private Sub btnTrennenGCU73_Click(sender As Object, e As EventArgs) Handles btnTrennenGCU73.Click
        GCU7_3?.Close()
    End Sub

    Private Sub btnAbfrageGCU73_Click(sender As Object, e As EventArgs) Handles btnAbfrageGCU73.Click
        GCU7_3?.Add_Abfrage(cboProtGCU73.SelectedItem, chkKontGCU73.Checked)
    End Sub

    Private Sub btnStartGCU73_Click(sender As Object, e As EventArgs) Handles btnStartGCU73.Click
        GCU7_3?.Start_Abfrage()
    End Sub

    Private Sub btnAnhaltenGCU73_Click(sender As Object, e As EventArgs) Handles btnAnhaltenGCU73.Click
        GCU7_3?.Thread_stoppen()
    End Sub

    Private Sub btnFortsetzenGCU73_Click(sender As Object, e As EventArgs) Handles btnFortsetzenGCU73.Click
        GCU7_3?.Thread_wiederstarten()
    End Sub

    Private Sub btnNullstellenGCU73_Click(sender As Object, e As EventArgs) Handles btnNullstellenGCU73.Click
        GCU7_3?.Nullstellen()
    End Sub

    Private Sub btnÖffnenGCU73_Click(sender As Object, e As EventArgs) Handles btnÖffnenGCU73.Click
        ' Each click builds a new line from the current COM number, baud text, parity enum value
        ' and bit count and assigns it to SerConn73, the object Timer1 queries on every tick.
        SerConn73 = New cSeriell73(numComGCU73.Value, cboBaudGCU73.Text, cboParitätGCU73.SelectedItem, numBitsGCU73.Value, Kennung_GCU73)
        SerConn73.Connect()
    End Sub

    Private Sub btnSendenGCU73_Click(sender As Object, e As EventArgs) Handles btnSendenGCU73.Click
        SerConn73?.Add_Abfrage(cboProtGCU73.SelectedItem)
    End Sub

    Private Sub btnSchließenGCU73_Click(sender As Object, e As EventArgs) Handles btnSchließenGCU73.Click
        ' Timer1 is stopped before the line is closed, for the same reason as in FormClosing.
        Timer1.Stop()
        SerConn73?.Close()
    End Sub
#End Region

#Region "GCU 64/50"
    Private Sub btnVerbindenGCU_Click(sender As Object, e As EventArgs) Handles btnVerbindenGCU.Click
        GCU64?.Close()
        ' Same close-then-replace pattern as GCU73, with the GCU 64/50 settings.
        GCU64 = New GCU(Kennung_GCU, 2, IP_GCU, Port_GCU)
        GCU64.Connect()
    End Sub

    Private Sub btnTrennenGCU_Click(sender As Object, e As EventArgs) Handles btnTrennenGCU.Click
        GCU64?.Close()
    End Sub

    Private Sub btnAbfrageGCU_Click(sender As Object, e As EventArgs) Handles btnAbfrageGCU.Click
        GCU64?.Add_Abfrage(cboProtGCU.SelectedItem, chkKontGCU.Checked)
    End Sub

    Private Sub btnVorhaltGCU_Click(sender As Object, e As EventArgs) Handles btnVorhaltGCU.Click
        ' Read_Vorhalt shares the check box chkKontGCU with btnAbfrageGCU.
        GCU64?.Read_Vorhalt(chkKontGCU.Checked)
    End Sub

    Private Sub btnStartGCU_Click(sender As Object, e As EventArgs) Handles btnStartGCU.Click
        GCU64?.Start_Abfrage()
    End Sub

    Private Sub btnAnhaltenGCU_Click(sender As Object, e As EventArgs) Handles btnAnhaltenGCU.Click
        GCU64?.Thread_stoppen()
    End Sub

    Private Sub btnFortsetzenGCU_Click(sender As Object, e As EventArgs) Handles btnFortsetzenGCU.Click
        GCU64?.Thread_wiederstarten()
    End Sub

    Private Sub btnTarierenGCU_Click(sender As Object, e As EventArgs) Handles btnTarierenGCU.Click
        GCU64?.Tarieren()
    End Sub

    Private Sub btnMesswertLöschenGCU_Click(sender As Object, e As EventArgs) Handles btnMesswertLöschenGCU.Click
        GCU64?.Messwert_Löschen()
    End Sub

    Private Sub btnResetGCU_Click(sender As Object, e As EventArgs) Handles btnResetGCU.Click
        GCU64?.Reset()
    End Sub

    Private Sub btnSpeicherLöschenGCU_Click(sender As Object, e As EventArgs) Handles btnSpeicherLöschenGCU.Click
        GCU64?.Speicher_Reset()
    End Sub

    Private Sub btnSollwertGCU_Click(sender As Object, e As EventArgs) Handles btnSollwertGCU.Click
        GCU64?.Send_Sollwert(numSollwertGCU.Value)
    End Sub

    Private Sub btnKorrekturfaktorGCU_Click(sender As Object, e As EventArgs) Handles btnKorrekturfaktorGCU.Click
        GCU64?.Send_Korrekturfaktor(numKorrekturfaktorGCU.Value)
    End Sub

    Private Sub btnÖffnenGCU_Click(sender As Object, e As EventArgs) Handles btnÖffnenGCU.Click
        SerConn64 = New cSeriell64(numComGCU.Value, cboBaudGCU.Text, cboParitätGCU.SelectedItem, numBitsGCU.Value, Kennung_GCU)
        SerConn64.Connect()
    End Sub

    Private Sub btnSendenGCU_Click(sender As Object, e As EventArgs) Handles btnSendenGCU.Click
        SerConn64?.Add_Abfrage(cboProtGCU.SelectedItem)
    End Sub

    Private Sub btnSchließenGCU_Click(sender As Object, e As EventArgs) Handles btnSchließenGCU.Click
        SerConn64?.Close()
    End Sub
#End Region

#Region "Kartenleser"
    Private Sub btnVerbindenKL_Click(sender As Object, e As EventArgs) Handles btnVerbindenKL.Click
        KL?.Close()
        ' Note the argument order: the number comes first and Kennung second, whereas the GCU
        ' constructors take Kennung first.
        KL = New WoehwaMinovatech(1, Kennung_KL, IP_KL, Port_KL)
        KL.Connect()
    End Sub

    Private Sub btnTrennenKL_Click(sender As Object, e As EventArgs) Handles btnTrennenKL.Click
        KL?.Close()
    End Sub

    Private Sub btnStartKL_Click(sender As Object, e As EventArgs) Handles btnStartKL.Click
        KL?.Start_Abfrage()
    End Sub

    Private Sub btnEingängeKL_Click(sender As Object, e As EventArgs) Handles btnEingängeKL.Click
        KL?.Read_Inputs()
    End Sub

    Private Sub btnLCDLöschenKL_Click(sender As Object, e As EventArgs) Handles btnLCDLöschenKL.Click
        KL?.LCD_Clr()
    End Sub

    Private Sub chkLCDSperrenKL_CheckedChanged(sender As Object, e As EventArgs) Handles chkLCDSperrenKL.CheckedChanged
        ' Passes the new ticked state on every toggle; a toggle made while KL is Nothing is lost,
        ' and btnVerbindenKL does not resend the box's state after connecting.
        KL?.LCD_Lock(chkLCDSperrenKL.Checked)
    End Sub

    Private Sub btnSchlüsselKL_Click(sender As Object, e As EventArgs) Handles btnSchlüsselKL.Click
        KL?.Loadkey(txtSchlüsselKL.Text)
    End Sub

    Private Sub btnBuzzerKL_Click(sender As Object, e As EventArgs) Handles btnBuzzerKL.Click
        KL?.Buzzer(numBuzzerDauerKL.Value, numBuzzerAnzahlKL.Value)
    End Sub

    Private Sub btnRelaisKL_Click(sender As Object, e As EventArgs) Handles btnRelaisKL.Click
        KL?.Set_Relay(numRelaisNrKL.Value, chkRelaisEinKL.Checked, numRelaisDauerKL.Value)
    End Sub

    Private Sub btnLCDTextKL_Click(sender As Object, e As EventArgs) Handles btnLCDTextKL.Click
        KL?.Set_Text(numLCDXKL.Value, numLCDYKL.Value, numLCDGrößeKL.Value, txtLCDKL.Text)
    End Sub

    Private Sub btnKarteVorhaltenKL_Click(sender As Object, e As EventArgs) Handles btnKarteVorhaltenKL.Click
        KL?.Karte_vorhalten()
    End Sub

    Private Sub btnStörungKL_Click(sender As Object, e As EventArgs) Handles btnStörungKL.Click
        KL?.Störung()
    End Sub

    Private Sub btnKarteErkanntKL_Click(sender As Object, e As EventArgs) Handles btnKarteErkanntKL.Click
        KL?.Karte_erkannt()
    End Sub

    Private Sub btnKarteUngültigKL_Click(sender As Object, e As EventArgs) Handles btnKarteUngültigKL.Click
        KL?.Karte_ungültig()
    End Sub

    Private Sub btnNachstartKL_Click(sender As Object, e As EventArgs) Handles btnNachstartKL.Click
        KL?.Nachstart()
    End Sub

    Private Sub btnLeineZiehenKL_Click(sender As Object, e As EventArgs) Handles btnLeineZiehenKL.Click
        KL?.Leine_ziehen()
    End Sub

    Private Sub btnDosierungLäuftKL_Click(sender As Object, e As EventArgs) Handles btnDosierungLäuftKL.Click
        KL?.Dosierung_läuft()
    End Sub
#End Region

#Region "IND560 und Anzeigen"
    Private Sub btnVerbindenIND_Click(sender As Object, e As EventArgs) Handles btnVerbindenIND.Click
        Ind_Device?.Close()
        ' The indicator takes no Kennung, only IP and port.
        Ind_Device = New Ind(IP_IND, Port_IND)
        Ind_Device.Connect()
    End Sub

    Private Sub btnTrennenIND_Click(sender As Object, e As EventArgs) Handles btnTrennenIND.Click
        Ind_Device?.Close()
    End Sub

    Private Sub btnProtokollIND_Click(sender As Object, e As EventArgs) Handles btnProtokollIND.Click
        Ind_Device?.Send_Protokoll()
    End Sub

    Private Sub btnVerbindenFAZ5_Click(sender As Object, e As EventArgs) Handles btnVerbindenFAZ5.Click
        FAZ5?.Close()
        FAZ5 = New LCD(IP_FAZ5, Port_FAZ5)
        FAZ5.Connect()
    End Sub

    Private Sub btnTrennenFAZ5_Click(sender As Object, e As EventArgs) Handles btnTrennenFAZ5.Click
        FAZ5?.Close()
    End Sub

    Private Sub btnSchreibenFAZ5_Click(sender As Object, e As EventArgs) Handles btnSchreibenFAZ5.Click
        ' CDbl turns the Decimal into a Double, which selects the numeric Write overload; FAZ 15
        ' below passes a line and a text instead.
        FAZ5?.Write(CDbl(numFAZ5.Value))
    End Sub

    Private Sub btnVerbindenFAZ15_Click(sender As Object, e As EventArgs) Handles btnVerbindenFAZ15.Click
        FAZ15?.Close()
        FAZ15 = New LCD(IP_FAZ15, Port_FAZ15)
        FAZ15.Connect()
    End Sub

    Private Sub btnTrennenFAZ15_Click(sender As Object, e As EventArgs) Handles btnTrennenFAZ15.Click
        FAZ15?.Close()
    End Sub

    Private Sub btnSchreibenFAZ15_Click(sender As Object, e As EventArgs) Handles btnSchreibenFAZ15.Click
        FAZ15?.Write(cboZeileFAZ15.Text, txtFAZ15.Text)
    End Sub

    Private Sub btnVerbindenFAZMettler_Click(sender As Object, e As EventArgs) Handles btnVerbindenFAZMettler.Click
        FAZMettler?.Close()
        ' Adresse_FAZMettler becomes the address LCDMettler puts between STX and the text of every
        ' frame.
        FAZMettler = New LCDMettler(IP_FAZMettler, Port_FAZMettler, Adresse_FAZMettler)
        FAZMettler.Connect()
    End Sub

    Private Sub btnTrennenFAZMettler_Click(sender As Object, e As EventArgs) Handles btnTrennenFAZMettler.Click
        FAZMettler?.Close()
    End Sub

    Private Sub btnSchreibenFAZMettler_Click(sender As Object, e As EventArgs) Handles btnSchreibenFAZMettler.Click
        FAZMettler?.Write(txtFAZMettler.Text)
    End Sub
#End Region

End Class
