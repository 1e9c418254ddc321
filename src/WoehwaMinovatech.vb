' Drives a networked card reader over TCP: Connect opens the link asynchronously, and
' ConnectCallback starts a chain of reads that appends incoming bytes to Socket_Receive and hands
' the text to Auswerten. Auswerten looks for the keywords ALIVE, BLOCK, EVENT and INPUTS and
' raises Card or Input. Every command is ASCII text prefixed by the device name and a comma. The
' caller creates the object, calls Connect and then Start_Abfrage, whose thread requests INPUTS
' every 2 s until Close sets Terminate. Timers switch relays off after a set duration and restore
' the display; caught exceptions are recorded as short labels in Fehlermeldungen rather than
' rethrown.
Imports System
Imports System.Threading
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Net
Public Class WoehwaMinovatech

#Region "Socket"
    ''' <summary>
    ''' Device name with a trailing comma, set in New and put in front of every command sent.
    ''' </summary>
    Dim name As String
    Dim mysocket As Socket
    Dim RemoteEP As IPEndPoint
    ''' <summary>
    ''' Set by ConnectCallback once EndConnect succeeds; Connect waits on it for at most 1000 ms.
    ''' </summary>
    Dim connectDone As New AutoResetEvent(False)
    ''' <summary>
    ''' Set by SendCallback; Send waits on it for at most 500 ms before returning.
    ''' </summary>
    Dim sendDone As New AutoResetEvent(False)
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 1025 bytes; Receive asks for buffer.Length - 1
    ''' = 1024 per read.
    ''' </summary>
    Dim buffer(1024) As Byte
    ''' <summary>
    ''' Passed as the async state to BeginReceive, so ReceiveCallback uses the mysocket field rather
    ''' than ar.AsyncState.
    ''' </summary>
    Dim state As Object
    Dim AsyncCB As New AsyncCallback(AddressOf ReceiveCallback)
    Dim AsyncCBSend As New AsyncCallback(AddressOf SendCallback)
    Dim Wait As New AutoResetEvent(True)
    Dim receiveDone As New AutoResetEvent(False)

    Public Property Cardnummer As String
    ''' <summary>
    ''' Accumulates received characters across reads until Auswerten recognizes a keyword and clears
    ''' it, so a reply split over several reads is parsed once complete.
    ''' </summary>
    Public Property Socket_Receive As String
    Public Property Buffer_Receive As String

#End Region

#Region "Variablen für Anzeige"
    Dim Zyklus As Thread
    Dim halt As New ManualResetEvent(True)
    Public Property IsConnected As Boolean
    Public Fehlermeldungen As New List(Of String)
    Public Property Rohdaten As String
    ''' <summary>
    ''' The same list instance is cleared and refilled for every Input event, so a subscriber that
    ''' keeps the reference sees later changes.
    ''' </summary>
    Public ret As New List(Of Integer)
    Dim Relaynummer As Integer
    Public Property Terminate As Boolean

    Private WithEvents RelaisTimer1 As Timers.Timer
    Private WithEvents RelaisTimer2 As Timers.Timer
    Private WithEvents TextTimer As Timers.Timer
    Private WithEvents TextTimer2 As Timers.Timer
    Private WithEvents okTimer As Timers.Timer
    Private WithEvents ResetTimer As Timers.Timer

    ''' <summary>
    ''' True after a successful connect or any recognized reply; false after a failed connect.
    ''' </summary>
    Public Property OK As Boolean
    Public Property Nummer As Integer
#End Region

#Region "Dictionarys"
    Public Property WerteFrage As New Dictionary(Of String, String)
    Public Property WerteY As New Dictionary(Of String, String)
    Public Property Wertemklein As New Dictionary(Of String, String)
    Public Property WerteMgross As New Dictionary(Of String, String)
    Public Property WerteV As New Dictionary(Of String, String)
    Public Property WerteE As New Dictionary(Of String, String)
    Public Property WerteAllg As New Dictionary(Of String, String)
#End Region

#Region "EventHandler"
    Enum RW
        Read = 0
        Write = 1
    End Enum

    Public Event Card(ByVal nr As String)
    Public Event Input(ByVal nr As List(Of Integer))
#End Region

#Region "Eigenschaft für Farbanimation"
    Property Farbe As Color
#End Region

#Region "Sub_New"
    ''' <summary>
    ''' index chooses the polling loop; any value outside 1 to 4 leaves Zyklus as Nothing, and
    ''' Start_Abfrage then logs "start abfrage". If IPAddress.Parse throws on a bad address, the
    ''' timers below are never created.
    ''' </summary>
    Sub New(ByVal index As Integer, ByVal _Name As String, ByVal _IP As String, ByVal _Port As Integer)
        Try
            Nummer = index
            name = _Name + ","
            RemoteEP = New IPEndPoint(IPAddress.Parse(_IP), _Port)

            Select Case index
                Case 1
                    Zyklus = New Thread(AddressOf Zyklus_KL1)
                Case 2
                    Zyklus = New Thread(AddressOf Zyklus_KL2)
                Case 3
                    Zyklus = New Thread(AddressOf Zyklus_KL3)
                Case 4
                    Zyklus = New Thread(AddressOf Zyklus_KL4)
            End Select

            RelaisTimer1 = New Timers.Timer
            RelaisTimer2 = New Timers.Timer
            TextTimer = New Timers.Timer
            TextTimer2 = New Timers.Timer
            okTimer = New Timers.Timer
            ResetTimer = New Timers.Timer

            okTimer.Interval = 15000
            okTimer.Start()


            ' Once the first card read starts this timer, it clears Cardnummer every 5000 ms and
            ' is never stopped. Each later read starts the count again.
            ResetTimer.Interval = 5000

        Catch ex As Exception
            Fehlermeldungen.Add("New")
        End Try
    End Sub

    ''' <summary>
    ''' Leaves every field at its default: no endpoint, polling thread or timers.
    ''' </summary>
    Sub New()

    End Sub
#End Region

#Region "Close"
    ''' <summary>
    ''' Terminate is set first so the polling loop ends after its current sleep. Shutdown runs only
    ''' on a connected socket, but Finally closes the socket in every case; IsConnected is cleared
    ''' only on the connected path.
    ''' </summary>
    Public Sub Close()
        Terminate = True

        Try
            If IsNothing(mysocket) = False Then
                If mysocket.Connected = True Then
                    mysocket.Shutdown(SocketShutdown.Both)
                    mysocket.Close()
                    IsConnected = False
                End If
            End If

        Catch ex As Exception
            Fehlermeldungen.Add("close")
        Finally
            mysocket?.Close()
        End Try
    End Sub
#End Region

#Region "Zyklus"
    ''' <summary>
    ''' Zyklus_KL1 to Zyklus_KL4 have identical bodies: each sends an INPUTS request every 2000 ms,
    ''' and the replies come back through ReceiveCallback, not here.
    ''' </summary>
    Public Sub Zyklus_KL1()
        While Terminate = False
            Read_Inputs()
            Thread.Sleep(2000)
        End While
    End Sub

    Public Sub Zyklus_KL2()
        While Terminate = False
            Read_Inputs()
            Thread.Sleep(2000)
        End While
    End Sub

    Public Sub Zyklus_KL3()
        While Terminate = False
            Read_Inputs()
            Thread.Sleep(2000)
        End While
    End Sub

    Public Sub Zyklus_KL4()
        While Terminate = False
            Read_Inputs()
            Thread.Sleep(2000)
        End While
    End Sub

    ''' <summary>
    ''' Starting a thread a second time throws ThreadStateException, which ends up here as a logged
    ''' message.
    ''' </summary>
    Public Sub Start_Abfrage()
        Try
            Zyklus.Start()
        Catch ex As Exception
            Fehlermeldungen.Add("start abfrage")
        End Try
    End Sub
#End Region

#Region "Connect zum Kartenleser"
    ''' <summary>
    ''' Each branch discards any existing socket, connected or not, and begins a fresh connect. The
    ''' method returns after at most about 1 s even if the connect is still pending, so the result
    ''' must be read from IsConnected or OK.
    ''' </summary>
    Public Sub Connect()
        Try

            If IsNothing(mysocket) = True Then
                mysocket = Nothing
                mysocket = New Socket(AddressFamily.InterNetwork, _
                                                 SocketType.Stream, _
                                                 ProtocolType.Tcp)

                mysocket.BeginConnect(RemoteEP, _
                                  New AsyncCallback(AddressOf Me.ConnectCallback), _
                                  mysocket)

                connectDone.WaitOne(1000)

            Else
                If mysocket.Connected = False Then
                    mysocket.Close()
                    mysocket = Nothing
                    mysocket = New Socket(AddressFamily.InterNetwork, _
                                                     SocketType.Stream, _
                                                     ProtocolType.Tcp)

                    mysocket.BeginConnect(RemoteEP, _
                                      New AsyncCallback(AddressOf Me.ConnectCallback), _
                                      mysocket)

                    connectDone.WaitOne(1000)

                Else
                    mysocket.Close()
                    mysocket = Nothing
                    mysocket = New Socket(AddressFamily.InterNetwork, _
                                          SocketType.Stream, _
                                          ProtocolType.Tcp)

                    mysocket.BeginConnect(RemoteEP, _
                                      New AsyncCallback(AddressOf Me.ConnectCallback), _
                                      mysocket)

                    connectDone.WaitOne(1000)
                End If

            End If


        Catch ex As Exception
            Fehlermeldungen.Add("Connect :  " + ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread. EndConnect throws on failure, which skips everything after it.
    ''' The read is armed before the first commands are sent, so their replies are not lost.
    ''' </summary>
    Public Sub ConnectCallback(ByVal ar As IAsyncResult)
        Try
            Dim tempSocket As Socket = CType(ar.AsyncState, Socket)
            tempSocket.EndConnect(ar)
            IsConnected = True
            connectDone.Set()

            Receive()

            Farbe = Color.Lime
            OK = True

            Send(name & "LCDLOCK")
            LCD_Clr()
        Catch ex As Exception
            ' The connect failed: the link is shown as down and the reason logged.
            IsConnected = False
            Farbe = Color.Red
            OK = False
            Fehlermeldungen.Add("Connect :  " + ex.Message)
        End Try
    End Sub
#End Region

#Region "Senden an Kartenleser"
    ''' <summary>
    ''' The text is logged to the form in blue, then sent as ASCII, so characters outside ASCII go
    ''' out as '?'. A disconnected socket is only flagged; BeginSend is still tried, and any
    ''' exception, including a Nothing socket, is swallowed.
    ''' </summary>
    Public Sub Send(ByVal data As String)

        Try

            form.updateTxtOut(cEnumGerät.Gerät.KL, data, Color.Blue)

            Dim byteData As Byte() = System.Text.Encoding.ASCII.GetBytes(data)

            If mysocket.Connected = False Then
                IsConnected = False
                Farbe = Color.Red
            End If

            mysocket.BeginSend(byteData, 0, byteData.Length, SocketFlags.None, AsyncCBSend, mysocket)
            ' Holding the caller until SendCallback signals, or 500 ms pass, paces back-to-back
            ' commands such as LCDLOCK followed by LCDSET.
            sendDone.WaitOne(500)
            Wait.Set()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' If EndSend throws, sendDone is never set and Send waits out the full 500 ms.
    ''' </summary>
    Private Sub SendCallback(ByVal ar As IAsyncResult)
        Try
            Dim tempSocket As Socket = CType(ar.AsyncState, Socket)

            Dim byteCount As Integer
            byteCount = tempSocket.EndSend(ar)
            sendDone.Set()
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Empfangen"
    ''' <summary>
    ''' Only one read is in flight at a time because all reads share buffer; ReceiveCallback re-arms
    ''' it after copying the bytes out.
    ''' </summary>
    Public Sub Receive()
        Try
            mysocket.BeginReceive(buffer, _
                                   0, _
                                   buffer.Length - 1, _
                                   SocketFlags.None, _
                                   AsyncCB, _
                                   state)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub ReceiveCallback(ByVal ar As IAsyncResult)

        Try
            Dim i As Integer
            Dim read As Integer = mysocket.EndReceive(ar)

            ' The next read can complete while this one is still parsed, so appending and parsing
            ' are done by one callback at a time.
            SyncLock Me
                For i = 0 To read - 1
                    ' Each byte becomes one character through Chr, so the bytes are treated as
                    ' single-byte text.
                    Socket_Receive = Socket_Receive & Chr(buffer(i))
                Next

                ' The next read is armed before parsing. If Auswerten throws on a malformed reply,
                ' reception still continues. A read of 0 bytes means the reader closed the link,
                ' so it is not re-armed.
                If read > 0 Then Receive()
                Auswerten(Socket_Receive)
            End SyncLock

        Catch ex As Exception
            Fehlermeldungen.Add("Receive Callback")
        End Try
    End Sub
#End Region

#Region "Lese Taste"
    Public Sub Loadkey(ByVal val As String)
        Send(name & "SET_AUT;" & val & ";FFFFFFFFFFFF;4")
    End Sub
#End Region

#Region "Auswerten der gelesenen Werte"
    ''' <summary>
    ''' The four keyword checks are independent and run in order, so one reply can match several. A
    ''' match clears Socket_Receive, while unmatched text stays and grows with the next read. The
    ''' raw text is logged to the form in black.
    ''' </summary>
    Public Sub Auswerten(ByVal val As String)
        Dim CharLocation As Integer

        Rohdaten = val
        form.updateTxtOut(cEnumGerät.Gerät.KL, val, Color.Black)

        If val.Contains("ALIVE") Then
            Socket_Receive = ""
            OK = True
        End If

        If val.Contains("BLOCK") Then
            CharLocation = val.IndexOf("BLOCK")
            ' The card number is the 4 characters starting 18 after "BLOCK". A shorter reply
            ' throws here, and the text waits in Socket_Receive for the rest.
            Dim F As String = val.Substring(CharLocation + 18, 4)
            Socket_Receive = ""

            Cardnummer = F
            RaiseEvent Card(F)

            ResetTimer.Stop()
            ResetTimer.Start()

            OK = True
        End If

        If val.Contains("EVENT") Then
            CharLocation = val.IndexOf("EVENT")
            ' The single character 10 places after "EVENT" is read as one hex digit and expanded
            ' to 4 bits; a non-hex character makes Integer.Parse throw, after the buffer is
            ' already cleared.
            Dim F As String = val.Substring(CharLocation + 10, 1)
            Socket_Receive = ""

            'Umwandeln des Char in eine Binärzahl
            Dim BinString As String = Convert.ToString(Integer.Parse(F, Globalization.NumberStyles.HexNumber), 2).PadLeft(4, "0"c)

            ret.Clear()

            For i = 0 To BinString.Length - 1
                ' Each 0 bit adds input 3 - i, so the leftmost bit maps to input 3. Example: "A"
                ' gives 10, then "1010", with zeros at i = 1 and i = 3, so ret becomes {2, 0}.
                If BinString.Substring(i, 1) = 0 Then
                    ret.Add(3 - i)
                End If
            Next
            RaiseEvent Input(ret)

            OK = True
        End If

        If val.Contains("INPUTS") Then
            CharLocation = val.IndexOf("INPUTS")
            ' Takes 23 characters starting 7 after "INPUTS", strips the IO0= to IO3= prefixes and
            ' splits on commas. Example: "IO0=1,IO1=0,IO2=1,IO3=0" is exactly 23 characters,
            ' becomes "1,0,1,0" and gives ret {1, 3}.
            Dim F As String = val.Substring(CharLocation + 7, 23)
            Socket_Receive = ""

            F = F.Replace("IO0=", "")
            F = F.Replace("IO1=", "")
            F = F.Replace("IO2=", "")
            F = F.Replace("IO3=", "")

            Dim SplitArray As String() = F.Split(","c)

            ret.Clear()

            ' Each field is compared with 0 by numeric conversion, so a non-numeric field throws
            ' and is logged by ReceiveCallback.
            If SplitArray(0) = 0 Then ret.Add(0)
            If SplitArray(1) = 0 Then ret.Add(1)
            If SplitArray(2) = 0 Then ret.Add(2)
            If SplitArray(3) = 0 Then ret.Add(3)
            RaiseEvent Input(ret)

            OK = True
        End If
    End Sub
#End Region

#Region "Gib Text an Bestimmter Position aus"
    ''' <summary>
    ''' LCDLOCK is sent before every LCDSET; the coordinates, size and text follow the command as
    ''' semicolon-separated fields.
    ''' </summary>
    Public Sub Set_Text(ByVal x As Integer,
                        ByVal y As Integer,
                        ByVal größe As Integer,
                        ByVal val As String)

        Send(name & "LCDLOCK")
        Send(name & "LCDSET;" & x.ToString & ";" & y.ToString & ";" & größe.ToString & ";" & val)

    End Sub

#End Region

#Region "Lösche Text aus LCD"
    Public Sub LCD_Clr()
        Send(name & "LCDCLR")
    End Sub
#End Region

#Region "Kartenleser LCD Lock"
    Public Sub LCD_Lock(ByVal val As Boolean)
        Select Case val
            Case True
                Send(name & "LCDLOCK")
            Case False
                Send(name & "LCDUNLOCK")
        End Select
    End Sub
#End Region

#Region "Kartenleser Buzzer"
    Public Sub Buzzer(ByVal Dauer As Integer, ByVal anzahl As Integer)
        Send(name & "BUZZER;" & Dauer.ToString & ";" & anzahl.ToString)
    End Sub
#End Region

#Region "Kartenleser Relais"

    ''' <summary>
    ''' An Integer cannot be Nothing, so the default becomes 0 and dauer = 0 selects the immediate
    ''' ON/OFF branch. With a non-zero dauer, val is ignored and the relay is always switched ON;
    ''' only relays 1 and 2 get a timer that switches them off after dauer ms, and any other nr
    ''' sends nothing.
    ''' </summary>
    Public Sub Set_Relay(ByVal nr As Integer, ByVal val As Boolean, Optional dauer As Integer = Nothing)

        If dauer = Nothing Then
            Select Case val
                Case True
                    Send(name & "RELAY" & nr.ToString & "=ON")
                Case False
                    Send(name & "RELAY" & nr.ToString & "=OFF")
            End Select
        Else

            Select Case nr
                Case 1

                    Send(name & "RELAY" & nr.ToString & "=ON")
                    Relaynummer = nr
                    RelaisTimer1.Interval = dauer
                    RelaisTimer1.Start()

                Case 2

                    Send(name & "RELAY" & nr.ToString & "=ON")
                    Relaynummer = nr
                    RelaisTimer2.Interval = dauer
                    RelaisTimer2.Start()

            End Select

        End If
    End Sub
#End Region

#Region "kartenleser Inputs abfragen"
    Public Sub Read_Inputs()
        Send(name & "INPUTS")
    End Sub
#End Region

#Region "Relaistimer"
    ''' <summary>
    ''' Each relay timer stops itself on its first tick, so it acts as a one-shot switch-off after
    ''' the duration set in Set_Relay.
    ''' </summary>
    Private Sub RelaisTimer1_Elapsed(ByVal sender As Object,
                                          ByVal e As System.Timers.ElapsedEventArgs) Handles RelaisTimer1.Elapsed
        RelaisTimer1.Stop()
        Send(name & "RELAY1=OFF")
    End Sub

    Private Sub RelaisTimer2_Elapsed(ByVal sender As Object,
                                          ByVal e As System.Timers.ElapsedEventArgs) Handles RelaisTimer2.Elapsed
        RelaisTimer2.Stop()
        Send(name & "RELAY2=OFF")
    End Sub

    Private Sub okTimer_Elapsed(ByVal sender As Object,
                                          ByVal e As System.Timers.ElapsedEventArgs) Handles okTimer.Elapsed

    End Sub

    Private Sub ResetTimer_Elapsed(ByVal sender As Object,
                                           ByVal e As System.Timers.ElapsedEventArgs) Handles ResetTimer.Elapsed
        Cardnummer = ""
    End Sub
#End Region

#Region "Meldungen an Kartenleser"

    ''' <summary>
    ''' The 75 ms pauses space out the LCD commands. Both Set_Relay calls pass dauer 0, so they go
    ''' through the immediate branch and switch relays 1 and 2 off.
    ''' </summary>
    Public Sub Karte_vorhalten()
        LCD_Clr()
        Set_Text(40, 10, 5, "Karte")
        Thread.Sleep(75)
        Set_Text(18, 30, 5, "vorhalten")
        Thread.Sleep(75)
        Set_Relay(1, False, 0)
        Set_Relay(2, False, 0)
    End Sub

    ''' <summary>
    ''' Relay 2 is switched on with no timeout and stays on until Karte_vorhalten or another relay
    ''' command.
    ''' </summary>
    Public Sub Störung()
        LCD_Clr()
        Set_Text(20, 22, 5, "Stoerung")
        Thread.Sleep(75)
        Set_Relay(2, True, 0)
    End Sub

    ''' <summary>
    ''' TextTimer clears the display 2000 ms later.
    ''' </summary>
    Public Sub Karte_erkannt()
        LCD_Clr()
        Set_Text(40, 10, 5, "Karte")
        Thread.Sleep(75)
        Set_Text(28, 30, 5, "erkannt")
        Thread.Sleep(75)
        TextTimer.Interval = 2000
        TextTimer.Start()
    End Sub

    ''' <summary>
    ''' After 5000 ms TextTimer2 calls Karte_vorhalten, which brings back the prompt and switches
    ''' both relays off.
    ''' </summary>
    Public Sub Karte_ungültig()
        LCD_Clr()
        Set_Text(40, 10, 5, "Karte")
        Thread.Sleep(75)
        Set_Text(18, 30, 5, "ungueltig")
        TextTimer2.Interval = 5000
        TextTimer2.Start()
    End Sub

    Public Sub Nachstart()
        LCD_Clr()
        Set_Text(20, 10, 5, "Es wird")
        Thread.Sleep(75)
        Set_Text(18, 30, 5, "nachgestartet")
        TextTimer2.Interval = 5000
        TextTimer2.Start()
    End Sub

    ''' <summary>
    ''' No timer is started here or in Dosierung_läuft, so the text stays until the next display
    ''' command.
    ''' </summary>
    Public Sub Leine_ziehen()
        LCD_Clr()
        Set_Text(35, 10, 5, "Leine")
        Thread.Sleep(75)
        Set_Text(28, 30, 5, "ziehen")
    End Sub

    Public Sub Dosierung_läuft()
        LCD_Clr()
        Set_Text(12, 10, 5, "Dosierung")
        Thread.Sleep(75)
        Set_Text(35, 30, 5, "laeuft")
    End Sub


#End Region

#Region "Textlabel"
    ''' <summary>
    ''' The display timers also stop themselves, so each Start gives exactly one follow-up action.
    ''' </summary>
    Private Sub TextTimer_Elapsed(ByVal sender As Object,
                                          ByVal e As System.Timers.ElapsedEventArgs) Handles TextTimer.Elapsed
        TextTimer.Stop()
        LCD_Clr()
    End Sub

    Private Sub TextTimer2_Elapsed(ByVal sender As Object,
                                           ByVal e As System.Timers.ElapsedEventArgs) Handles TextTimer2.Elapsed
        TextTimer2.Stop()
        Karte_vorhalten()
    End Sub
#End Region

End Class
