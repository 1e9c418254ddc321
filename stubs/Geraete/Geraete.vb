' Stand-in for the devices of jobs 3 to 9 (weighing controllers GCU73 and GCU 64/50, card reader
' KL60, indicator IND560, displays FAZ 5, FAZ 15 and FAZ Mettler), not the devices themselves:
' one listener per device on 127.0.0.1, on the ports that stubs/Parameter.sql gives them. Each
' answer is laid out as the parsers in src/ read it and computed from what was sent and from the
' state kept here. One line is printed per message received (<<) and per answer sent (>>).
' Start: mono Geraete.exe [card number, 4 digits]
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module Geraete
    Private ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)
    Private ReadOnly Zufall As New Random()
    Private ReadOnly STX As String = Chr(2)
    Private ReadOnly ETX As String = Chr(3)
    Private Karte As String = "4711"

    ''' <summary>
    ''' Takes the unprocessed text of a connection, answers through antworten and returns what is
    ''' left for the next read.
    ''' </summary>
    Delegate Function Verarbeiter(puffer As String, antworten As Action(Of String)) As String

    Sub Main(args As String())
        If args.Length > 0 Then Karte = args(0)
        Lauschen("GCU73", 10001, AddressOf GCU73)
        Lauschen("GCU 64/50", 10002, AddressOf GCU64)
        Lauschen("KL60", 10003, AddressOf KL60)
        Lauschen("IND560", 10004, AddressOf IND560)
        Lauschen("FAZ 5", 10005, AddressOf FAZ5)
        Lauschen("FAZ 15", 10006, AddressOf FAZ15)
        Lauschen("FAZ Mettler", 10007, AddressOf FAZMettler)
        Console.WriteLine("Geräte bereit auf 127.0.0.1:10001-10007, Karte " & Karte)
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Sub Lauschen(name As String, port As Integer, verarbeiten As Verarbeiter)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Dim annehmen As New Thread(
            Sub()
                Do
                    Dim client As TcpClient = listener.AcceptTcpClient()
                    Console.WriteLine(name & ": verbunden")
                    Dim verbindung As New Thread(Sub() Bedienen(name, client, verarbeiten)) With {.IsBackground = True}
                    verbindung.Start()
                Loop
            End Sub) With {.IsBackground = True}
        annehmen.Start()
    End Sub

    Sub Bedienen(name As String, client As TcpClient, verarbeiten As Verarbeiter)
        Dim stream As NetworkStream = client.GetStream()
        Dim antworten As Action(Of String) =
            Sub(text)
                Dim daten() As Byte = Latin1.GetBytes(text)
                SyncLock stream
                    stream.Write(daten, 0, daten.Length)
                End SyncLock
                Melden(name & " >> ", text)
            End Sub
        Dim puffer As String = ""
        Dim gelesen(1023) As Byte
        Try
            Do
                Dim anzahl As Integer = stream.Read(gelesen, 0, gelesen.Length)
                If anzahl = 0 Then Exit Do
                SyncLock Zufall
                    puffer = verarbeiten(puffer & Latin1.GetString(gelesen, 0, anzahl), antworten)
                End SyncLock
            Loop
        Catch ex As IOException
        End Try
        client.Close()
        Console.WriteLine(name & ": getrennt")
    End Sub

    ''' <summary>
    ''' Prints a message with its control characters as &lt;STX&gt;, &lt;ETX&gt; or &lt;hex&gt;.
    ''' </summary>
    Sub Melden(vorne As String, text As String)
        Dim zeile As New StringBuilder(vorne)
        For Each c As Char In text
            Select Case AscW(c)
                Case 2 : zeile.Append("<STX>")
                Case 3 : zeile.Append("<ETX>")
                Case < 32, > 126 : zeile.Append("<" & AscW(c).ToString("X2") & ">")
                Case Else : zeile.Append(c)
            End Select
        Next
        Console.WriteLine(zeile.ToString())
    End Sub

    ''' <summary>
    ''' Cuts the complete messages, each ending with one of the end characters, off the buffer.
    ''' </summary>
    Function Nachrichten(ByRef puffer As String, ParamArray ende() As Char) As List(Of String)
        Dim liste As New List(Of String)
        Dim pos As Integer = puffer.IndexOfAny(ende)
        While pos >= 0
            liste.Add(puffer.Substring(0, pos + 1))
            puffer = puffer.Substring(pos + 1)
            pos = puffer.IndexOfAny(ende)
        End While
        Return liste
    End Function

    Function Zahl(wert As Integer, stellen As Integer) As String
        Return Right(Math.Abs(wert).ToString(New String("0"c, stellen)), stellen)
    End Function

#Region "GCU73"
    Private gcu73Protokoll As Integer
    Private gcu73Brutto As Integer = 1000
    Private Const gcu73Tara As Integer = 120

    ''' <summary>
    ''' &lt;RNk&gt; and &lt;RMk&gt; read the weight, &lt;SZk&gt; sets it to zero; anything else gets no answer.
    ''' </summary>
    Function GCU73(puffer As String, antworten As Action(Of String)) As String
        For Each nachricht As String In Nachrichten(puffer, ">"c, ETX(0))
            Melden("GCU73 << ", nachricht)
            Dim anfang As Integer = nachricht.IndexOf("<")
            Select Case If(anfang < 0, "", nachricht.Substring(anfang + 1).PadRight(2).Substring(0, 2))
                Case "RN"
                    gcu73Brutto += Zufall.Next(1, 50)
                    gcu73Protokoll = gcu73Protokoll Mod 9999 + 1
                    antworten(GCU73Rahmen(gcu73Protokoll))
                Case "RM"
                    gcu73Brutto += Zufall.Next(1, 50)
                    antworten(GCU73Rahmen(0))
                Case "SZ"
                    gcu73Brutto = 0
                    antworten(GCU73Rahmen(0))
            End Select
        Next
        Return puffer
    End Function

    ''' <summary>
    ''' The 64-character frame: error, status, date, time, protocol, scale, gross, tare, net, unit,
    ''' tare code, range, terminal and check digits between '&lt;' and '&gt;'.
    ''' </summary>
    Function GCU73Rahmen(protokoll As Integer) As String
        Dim jetzt As Date = Now
        Dim inhalt As String = "00" & "00" & jetzt.ToString("dd.MM.yy", CultureInfo.InvariantCulture) &
            jetzt.ToString("HH:mm", CultureInfo.InvariantCulture) & protokoll.ToString("0000") & "1" &
            gcu73Brutto.ToString().PadLeft(8) & gcu73Tara.ToString().PadLeft(8) &
            (gcu73Brutto - gcu73Tara).ToString().PadLeft(8) & "kg" & "PT" & "1" & "001"
        Dim summe As Integer = 0
        For Each c As Char In inhalt
            summe += AscW(c)
        Next
        Return "<" & inhalt & summe.ToString("00000000") & ">"
    End Function
#End Region

#Region "GCU 64/50"
    Private gcuGewicht, gcuTara, gcuSollwert, gcuKorrektur, gcuProtokoll, gcuLeistung As Integer

    ''' <summary>
    ''' Orders are STX, the two-digit Kennung, the code and its data, ETX. ?, V, M, m, Y and E are
    ''' answered; N, Z, S, K, R and F change the state.
    ''' </summary>
    Function GCU64(puffer As String, antworten As Action(Of String)) As String
        For Each nachricht As String In Nachrichten(puffer, ETX(0))
            Melden("GCU 64/50 << ", nachricht)
            Dim inhalt As String = nachricht.Replace(STX, "").Replace(ETX, "")
            Dim kennung As String = ""
            While inhalt.Length > 0 AndAlso Char.IsDigit(inhalt(0))
                kennung &= inhalt(0)
                inhalt = inhalt.Substring(1)
            End While
            If inhalt = "" Then Continue For
            Dim daten As String = inhalt.Substring(1)
            Dim nachlauf As Integer = If(gcuSollwert > 0 AndAlso gcuGewicht > gcuSollwert, gcuGewicht - gcuSollwert, 0)
            Select Case inhalt(0)
                Case "?"c
                    Wiegen()
                    antworten(STX & If(gcuGewicht = 0, "0", "1") & Zahl(gcuLeistung, 4) & Zahl(gcuGewicht, 6) & ETX)
                Case "V"c
                    antworten(STX & If(gcuSollwert > 0 AndAlso gcuGewicht >= gcuSollwert, "A", "F") & ETX)
                Case "M"c
                    Wiegen()
                    antworten(STX & "M" & Zahl(nachlauf, 6) & Space(6) & Zahl(gcuGewicht, 6) & Zahl(gcuSollwert, 6) &
                              Space(3) & Zahl(gcuLeistung, 3) & Space(6) & ETX)
                Case "m"c
                    Wiegen()
                    antworten(STX & "m" & Zahl(nachlauf, 8) & Space(8) & Zahl(gcuGewicht, 8) & Zahl(gcuSollwert, 8) &
                              Space(3) & Zahl(gcuLeistung, 6) & Space(3) & ETX)
                Case "Y"c
                    gcuProtokoll += 1
                    antworten(STX & Zahl(CInt(Val(kennung)), 2) & "1" & If(gcuGewicht - gcuTara < 0, "-", "+") &
                              Zahl(gcuGewicht - gcuTara, 7) & Zahl(gcuProtokoll, 6) & Zahl(gcuTara, 7) & Space(2) &
                              "000" & Space(3) & ETX)
                Case "E"c
                    antworten(STX & Zahl(CInt(Val(kennung)), 2) & "E" & Zahl(gcuKorrektur, 5) & ETX)
                Case "N"c
                    gcuTara = gcuGewicht
                Case "Z"c
                    gcuGewicht = 0
                Case "S"c
                    gcuSollwert = CInt(Val(daten))
                Case "K"c
                    gcuKorrektur = CInt(Val(daten))
                Case "R"c
                    gcuProtokoll = 0
                Case "F"c
                    gcuGewicht = 0 : gcuTara = 0 : gcuSollwert = 0 : gcuKorrektur = 0 : gcuProtokoll = 0 : gcuLeistung = 0
            End Select
        Next
        Return puffer
    End Function

    ''' <summary>
    ''' The weight grows between queries, as while filling; Leistung is the last step.
    ''' </summary>
    Sub Wiegen()
        gcuLeistung = Zufall.Next(1, 100)
        gcuGewicht += gcuLeistung
    End Sub
#End Region

#Region "KL60"
    Private ReadOnly Relais(4) As Boolean
    Private klEingänge As Integer = &HF

    ''' <summary>
    ''' Commands arrive as name,command without an end mark, so the buffer is cut at each name.
    ''' Inputs 1 and 2 follow relays 1 and 2 (0 while the relay is on); a change is an EVENT.
    ''' </summary>
    Function KL60(puffer As String, antworten As Action(Of String)) As String
        Dim name As String = puffer.Substring(0, Math.Max(puffer.IndexOf(","), 0))
        For Each befehl As String In puffer.Split({name & ","}, StringSplitOptions.RemoveEmptyEntries)
            Melden("KL60 << ", name & "," & befehl)
            Dim teile() As String = befehl.Split(";"c)
            If befehl = "INPUTS" Then
                antworten(name & ",INPUTS IO0=" & (klEingänge And 1) & ",IO1=" & (klEingänge >> 1 And 1) &
                          ",IO2=" & (klEingänge >> 2 And 1) & ",IO3=" & (klEingänge >> 3 And 1))
            ElseIf befehl Like "RELAY#=*" Then
                Dim nr As Integer = CInt(befehl.Substring(5, 1))
                Relais(nr) = befehl.EndsWith("=ON")
                Dim vorher As Integer = klEingänge
                klEingänge = &HF And Not ((If(Relais(1), 2, 0)) Or (If(Relais(2), 4, 0)))
                Console.WriteLine("KL60: Relais " & nr & If(Relais(nr), " ein", " aus"))
                If klEingänge <> vorher Then antworten(name & ",EVENT INP=" & klEingänge.ToString("X"))
            ElseIf teile(0) = "SET_AUT" Then
                antworten(name & ",BLOCK;4;0000000000" & Karte)
            ElseIf teile(0) = "LCDSET" AndAlso teile.Length >= 5 Then
                Console.WriteLine("KL60 zeigt bei x=" & teile(1) & ", y=" & teile(2) & " (Größe " & teile(3) & "): " & String.Join(";", teile, 4, teile.Length - 4))
            ElseIf teile(0) = "BUZZER" AndAlso teile.Length >= 3 Then
                Console.WriteLine("KL60 piept " & teile(2) & " mal " & teile(1) & " ms")
            ElseIf befehl = "LCDCLR" Then
                Console.WriteLine("KL60: Anzeige gelöscht")
            ElseIf befehl = "LCDLOCK" OrElse befehl = "LCDUNLOCK" Then
                Console.WriteLine("KL60: Anzeige " & If(befehl = "LCDLOCK", "gesperrt", "freigegeben"))
            End If
        Next
        Return ""
    End Function
#End Region

#Region "IND560 und Anzeigen"
    Private indGewicht As Double = 12.5

    ''' <summary>
    ''' Each P asks for one data record with the current weight.
    ''' </summary>
    Function IND560(puffer As String, antworten As Action(Of String)) As String
        For Each c As Char In puffer
            Melden("IND560 << ", c)
            If c = "P"c Then
                indGewicht += Zufall.Next(1, 100) / 100
                antworten("G " & indGewicht.ToString("0.00", CultureInfo.InvariantCulture).PadLeft(9) & " kg" & vbCrLf)
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Four bytes a number: the high nibble is the position (4 to 1, left to right), the low
    ''' nibble the digit; the comma stands between positions 3 and 2.
    ''' </summary>
    Function FAZ5(puffer As String, antworten As Action(Of String)) As String
        While puffer.Length >= 4
            Melden("FAZ 5 << ", puffer.Substring(0, 4))
            Dim ziffern(4) As Integer
            For Each c As Char In puffer.Substring(0, 4)
                ziffern((AscW(c) >> 4) And 7) = AscW(c) And &HF
            Next
            Console.WriteLine("FAZ 5 zeigt " & ziffern(4) & ziffern(3) & "," & ziffern(2) & ziffern(1))
            puffer = puffer.Substring(4)
        End While
        Return puffer
    End Function

    ''' <summary>
    ''' STX, "&gt;", the line address Chr(12) to Chr(15), "@", the text, ETX.
    ''' </summary>
    Function FAZ15(puffer As String, antworten As Action(Of String)) As String
        For Each nachricht As String In Nachrichten(puffer, ETX(0))
            Melden("FAZ 15 << ", nachricht)
            Dim pos As Integer = nachricht.IndexOf(">")
            If pos > 0 AndAlso nachricht.Length > pos + 3 AndAlso nachricht(pos + 2) = "@"c Then
                Console.WriteLine("FAZ 15 Zeile " & (AscW(nachricht(pos + 1)) - 12) & ": " & nachricht.Substring(pos + 3).TrimEnd(ETX(0), " "c))
            End If
        Next
        Return puffer
    End Function

    ''' <summary>
    ''' STX, the address (one character), the text, ETX.
    ''' </summary>
    Function FAZMettler(puffer As String, antworten As Action(Of String)) As String
        For Each nachricht As String In Nachrichten(puffer, ETX(0))
            Melden("FAZ Mettler << ", nachricht)
            Dim inhalt As String = nachricht.Replace(STX, "").Replace(ETX, "")
            If inhalt.Length > 0 Then Console.WriteLine("FAZ Mettler Adresse " & inhalt(0) & " zeigt: " & inhalt.Substring(1))
        Next
        Return puffer
    End Function
#End Region
End Module
