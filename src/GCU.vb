''' <summary>
''' Klasse zur Kommunikation mit der GCU
''' </summary>
''' <remarks></remarks>
Public Class GCU
    'Felder
    Property Port As Integer
    ''' <summary>
    ''' Selects the cycle routine in the constructor: 1 to 4 bind Zyklus_GCU1 to Zyklus_GCU4, and
    ''' any other value leaves the thread unassigned.
    ''' </summary>
    Property Nummer As Integer
    ''' <summary>
    ''' Passed into every cordergcu that the queueing methods build, so each queued order carries
    ''' this device's Kennung.
    ''' </summary>
    Property Kennung As String
   
    ''' <summary>
    ''' Set to True only by ConnectCallback after EndConnect succeeds. Send, the reconnect branches
    ''' of the cycles and Close set it back to False.
    ''' </summary>
    Property IsConnected As Boolean
    ''' <summary>
    ''' Counts consecutive passes of cycles 2 to 4 that expected a reply and got none decoded. A
    ''' decoded reply or a reply-less telegram resets it to 0, and above 3 the cycle treats the
    ''' device as failed.
    ''' </summary>
    Property Fehlercount As Integer
    Property Fehler As Boolean
    ''' <summary>
    ''' Cleared by the cycle before each order. auswerten sets it when a frame of a known length is
    ''' decoded, and the cycle sets it directly for telegram types that expect no answer.
    ''' </summary>
    Property ReceiveOK As Boolean

    ''' <summary>
    ''' Backing store for Farbe. The constructor sets it to Red, cycles 2 to 4 set Lime while
    ''' Fehlercount is at most 3 and Red while failing or disconnected, and a cycle that ends on an
    ''' exception leaves Black.
    ''' </summary>
    Dim _farbe As Color
    ''' <summary>
    ''' Raised by auswerten after a 34-character frame has been decoded. The handler gets the same
    ''' WerteY object that later frames overwrite and that Dictionary_anlegen clears.
    ''' </summary>
    Event Protokollnummer(ByVal val As Dictionary(Of String, String))

    ''' <summary>
    ''' Checked at the top of each cycle pass and inside every reconnect loop. Close sets it, and a
    ''' cycle finishes its current pass before it sees the value.
    ''' </summary>
    Property Terminate As Boolean

    ''' <summary>
    ''' Milliseconds that cycles 2 to 4 sleep after sending and before reading the reply; the
    ''' default 0 adds no wait.
    ''' </summary>
    Property Delay() As Integer

    ''' <summary>
    ''' Raised only by Zyklus_GCU1, just before its thread ends on an exception. The other cycles
    ''' record a tag in Fehlermeldungen instead.
    ''' </summary>
    Event Fehlerevent(ByVal gerät As String, ByVal proz As String, ByVal meld As String)

    'Fields
    ' Synchronized, because the window queues orders while the cycle thread takes them out.
    Public FiFo As Queue = Queue.Synchronized(New Queue)
    ''' <summary>
    ''' The order the cycle thread is working on. It is appended to FiFo again at the end of the
    ''' pass when its Continuous flag is set.
    ''' </summary>
    Private order As cordergcu
    ''' <summary>
    ''' Scratch field that Add_Abfrage and Send_Sollwert fill on the caller's thread just before
    ''' enqueuing.
    ''' </summary>
    Private orderneu As cordergcu
    ''' <summary>
    ''' Besides holding the address, this string object is the SyncLock target shared by Receive_GCU
    ''' and Dictionary_anlegen. Assigning a new string makes the two lock different objects.
    ''' </summary>
    Property IP As String

    ''' <summary>
    ''' Stays Nothing until the first Connect. Until then Send and Receive throw inside their Try
    ''' blocks and do nothing.
    ''' </summary>
    Private mysocket As System.Net.Sockets.Socket
    ''' <summary>
    ''' Built once in the constructor from the IP and port arguments. Changing the IP or Port
    ''' properties later does not move it.
    ''' </summary>
    Private RemoteEP As System.Net.IPEndPoint
    ''' <summary>
    ''' STX and ETX bound each frame. Receive_GCU cuts the text from an STX through the matching
    ''' ETX, both included, and passes it to auswerten.
    ''' </summary>
    Const STX As Char = ChrW(2)
    Const ETX As Char = ChrW(3)
    ''' <summary>
    ''' Signalled by ConnectCallback. Connect waits at most 1000 ms on it and ignores whether the
    ''' wait timed out.
    ''' </summary>
    Private connectDone As New Threading.AutoResetEvent(False)
    ''' <summary>
    ''' Signalled by SendCallback after EndSend. Send waits at most 500 ms on it.
    ''' </summary>
    Private sendDone As New Threading.AutoResetEvent(False)
    ''' <summary>
    ''' An upper bound of 1024 gives 1025 bytes. BeginReceive is told to fill at most 1024 of them,
    ''' starting at index 0.
    ''' </summary>
    Private buffer(1024) As Byte
    ''' <summary>
    ''' Passed as the async state to BeginReceive but never assigned. ReceiveCallback reads from
    ''' mysocket instead of the state.
    ''' </summary>
    Private state As Object
    ''' <summary>
    ''' The read posted last. Receive posts another only once it has completed.
    ''' </summary>
    Private receiveResult As IAsyncResult
    ''' <summary>
    ''' Both callbacks are wrapped once here and reused for every BeginReceive and BeginSend.
    ''' </summary>
    Private AsyncCB As New AsyncCallback(AddressOf ReceiveCallback)
    Private AsyncCBSend As New AsyncCallback(AddressOf SendCallback)
    ''' <summary>
    ''' Starts signalled. Send sets it right after its own send wait, and auswerten sets it on each
    ''' decoded frame. The cycle's 1500 ms wait after Send therefore normally passes at once and
    ''' only holds when Send threw before reaching Set.
    ''' </summary>
    Private Wait As New Threading.AutoResetEvent(True)
    ''' <summary>
    ''' Set by auswerten for each decoded frame and waited on by the cycle for up to 2000 ms. Being
    ''' an auto-reset event, a set left over from a frame decoded while no cycle was waiting lets
    ''' the next wait return at once.
    ''' </summary>
    Private receiveDone As New Threading.AutoResetEvent(False)

    ''' <summary>
    ''' Holds only the characters of the latest read. ReceiveCallback rebuilds it per read, and
    ''' auswerten empties it after a decode.
    ''' </summary>
    Property Socket_Receive As String
    ''' <summary>
    ''' Accumulates reads until complete STX…ETX frames can be cut out. It starts as Nothing, which
    ''' VB's &amp; concatenation treats as an empty string.
    ''' </summary>
    Property Buffer_Receive As String

    'Protokollvariablen()
    Private Zyklus As Threading.Thread 'Der Thread zum Abarbeiten der Zyklusaufgaben
    ''' <summary>
    ''' Created signalled so the cycle runs from the start. Thread_stoppen resets it, and
    ''' Thread_wiederstarten and Close set it again. The cycle only checks it at the top of a pass.
    ''' </summary>
    Dim halt As New Threading.ManualResetEvent(True) 'Timer anhalten
    ''' <summary>
    ''' Each catch block adds a short tag naming its method, for example "zyklus 2". The text of the
    ''' exception is not kept.
    ''' </summary>
    Public Fehlermeldungen As New List(Of String)

    '' Dictionaries-Protokolle
    Property WerteFrage As New Dictionary(Of String, String) 'Protokoll ?
    ''' <summary>
    ''' The Werte dictionaries are filled with fixed keys by Dictionary_anlegen and updated by
    ''' auswerten through the indexer, chosen by frame length. Their values are strings, so numbers
    ''' and Booleans stored there are converted implicitly.
    ''' </summary>
    Property WerteY As New Dictionary(Of String, String)    'Protokoll Y
    Property Wertemklein As New Dictionary(Of String, String) 'Protokoll v
    Property WerteMgross As New Dictionary(Of String, String) 'Protokoll M
    Property WerteV As New Dictionary(Of String, String)      'Protokoll V
    Property WerteE As New Dictionary(Of String, String)       'Protokoll E
    ''' <summary>
    ''' Its RawData entry receives the whole accumulated Buffer_Receive, including any partial
    ''' frame, before frames are cut out.
    ''' </summary>
    Property WerteAllg As New Dictionary(Of String, String) 'allgemeine Werte

#Region "Klasse GCU"
    ''' <summary>
    ''' Konstruktor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal kenn As String, ByVal index As Integer, ByVal _IP As String, ByVal _Port As Integer)
        ' Any exception in this block, for example IPAddress.Parse rejecting _IP, is recorded as
        ' "New" and skips the remaining steps. Zyklus then stays unassigned and the dictionaries
        ' stay empty.
        Try
            Me.Kennung = kenn
            Me.IP = _IP
            Me.Port = _Port
            Me.Nummer = index
            Me.Farbe = Color.Red
            ' IPAddress.Parse accepts only a literal address, not a host name, so the IP argument
            ' must already be numeric.
            RemoteEP = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(_IP), _Port) 'Endpoint anlegen
            'Zyklus als Thread anlegen
            Select Case index
                ' Only indexes 1 to 4 get a thread. For any other index, Start_Abfrage later fails
                ' on the unassigned Zyklus and records "start abfrage".
                Case 1
                    Zyklus = New Threading.Thread(AddressOf Zyklus_GCU1)
                Case 2
                    Zyklus = New Threading.Thread(AddressOf Zyklus_GCU2)
                Case 3
                    Zyklus = New Threading.Thread(AddressOf Zyklus_GCU3)
                Case 4
                    Zyklus = New Threading.Thread(AddressOf Zyklus_GCU4)
            End Select
            ' Keys are preloaded so that later indexer writes in auswerten update entries that
            ' consumers can look up from the start.
            Me.Dictionary_anlegen()
        Catch ex As Exception
            Me.Fehlermeldungen.Add("New")
        End Try
    End Sub

    ''' <summary>
    ''' Resets every dictionary to its fixed key set with Nothing values. It runs at construction,
    ''' after every connect attempt in Connect, and on each pass of cycles 2 to 4 while Fehlercount
    ''' is above 3, so readers see Nothing while the device is failing. Clear comes first because
    ''' Add throws on a key that is already present.
    ''' </summary>
    Public Sub Dictionary_anlegen()
        Try
            ' Locked like Receive_GCU, so a reset does not run into a frame being decoded.
            SyncLock Me.IP
                'Dictionaries anlegen
                Me.WerteFrage.Clear()
                Me.WerteY.Clear()
                Me.Wertemklein.Clear()
                Me.WerteMgross.Clear()
                Me.WerteV.Clear()
                Me.WerteE.Clear()
                Me.WerteAllg.Clear()
                ' WerteY's "ProtokollOk" is not among these keys. auswerten creates it through the
                ' indexer on the first Y frame, and the next reset removes it again.
                Me.WerteFrage.Add("NullstellenSoll", Nothing)
                Me.WerteFrage.Add("Leistung", Nothing)
                Me.WerteFrage.Add("Gewicht", Nothing)
                Me.WerteFrage.Add("RawData", Nothing)
                Me.WerteV.Add("Vorhalt", Nothing)
                Me.WerteV.Add("RawData", Nothing)
                Me.WerteMgross.Add("Nachlauf", Nothing)
                Me.WerteMgross.Add("Gewicht", Nothing)
                Me.WerteMgross.Add("Sollwert", Nothing)
                Me.WerteMgross.Add("Leistung", Nothing)
                Me.WerteMgross.Add("RawData", Nothing)
                Me.Wertemklein.Add("Nachlauf", Nothing)
                Me.Wertemklein.Add("Gewicht", Nothing)
                Me.Wertemklein.Add("Sollwert", Nothing)
                Me.Wertemklein.Add("Leistung", Nothing)
                Me.Wertemklein.Add("RawData", Nothing)
                Me.WerteY.Add("Bestätigt", Nothing)
                Me.WerteY.Add("Vorzeichen", Nothing)
                Me.WerteY.Add("Gewicht", Nothing)
                Me.WerteY.Add("Protokollnummer", Nothing)
                Me.WerteY.Add("Tara", Nothing)
                Me.WerteY.Add("FehlerEichfähig", Nothing)
                Me.WerteY.Add("FehlerMesswertgeber", Nothing)
                Me.WerteY.Add("WaageÜberlast", Nothing)
                Me.WerteY.Add("RawData", Nothing)
                Me.WerteE.Add("Korrekturfaktor", Nothing)
                Me.WerteE.Add("RawData", Nothing)
                Me.WerteAllg.Add("RawData", Nothing)
            End SyncLock
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Konstruktor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

    End Sub

#Region "Kommunikationsmodul-----------------------------------"
    ''' <summary>
    ''' Socket anlegen und connecten
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Connect()
        ' The first call creates a socket. Later calls rebuild it only when the old one reports
        ' not connected, closing the old one first. Either way the call returns once connectDone
        ' fires or after 1000 ms, and the dictionaries are reset whether or not the connection
        ' came up.
        Try
            If IsNothing(mysocket) Then
                mysocket = Nothing
                mysocket = New Net.Sockets.Socket(Net.Sockets.AddressFamily.InterNetwork, Net.Sockets.SocketType.Stream, Net.Sockets.ProtocolType.Tcp)
                mysocket.BeginConnect(RemoteEP, New AsyncCallback(AddressOf ConnectCallback), mysocket) 'Verbinden mit Callback
                ' A refused or slow connection ends this wait after its full 1000 ms, with
                ' IsConnected unchanged.
                connectDone.WaitOne(1000)
                Me.Dictionary_anlegen()
            Else
                If mysocket.Connected = False Then
                    mysocket.Close()
                    mysocket = Nothing
                    mysocket = New Net.Sockets.Socket(Net.Sockets.AddressFamily.InterNetwork, Net.Sockets.SocketType.Stream, Net.Sockets.ProtocolType.Tcp)
                    mysocket.BeginConnect(RemoteEP, New AsyncCallback(AddressOf ConnectCallback), mysocket) 'Verbinden mit Callback
                    connectDone.WaitOne(1000)
                    Me.Dictionary_anlegen()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Connect Callback
    ''' </summary>
    ''' <param name="ar"></param>
    ''' <remarks></remarks>
    Public Sub ConnectCallback(ByVal ar As System.IAsyncResult)
        ' EndConnect throws when the connection failed. The empty catch then skips both
        ' IsConnected and connectDone, so Connect sits out its full timeout.
        Try
            ' Retrieve the socket from the state object.
            Dim handler As Net.Sockets.Socket = DirectCast(ar.AsyncState, Net.Sockets.Socket)
            ' Complete the connection.
            handler.EndConnect(ar)
            ' Set before connectDone, so a caller released by the event already sees IsConnected
            ' as True.
            IsConnected = True
            ' Signal that the connection has been made.
            connectDone.Set()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Senden von Daten
    ''' </summary>
    ''' <param name="data"></param>
    ''' <remarks></remarks>
    Public Sub Send(ByVal data As String)
        ' Echoes the text in blue to the form, encodes it as ASCII, then waits up to 500 ms for
        ' SendCallback. ASCII encoding turns characters above 127 into '?'. With no socket yet,
        ' the call throws and the whole step is skipped.
        Try
            modKommunikation.form.updateTxtOut(cEnumGerät.Gerät.GCU, data, Color.Blue)
            Dim bytedata() As Byte = System.Text.Encoding.ASCII.GetBytes(data)
            ' Only marks the state. The send below is still attempted and throws on a closed
            ' socket, which the empty catch absorbs.
            If mysocket.Connected = False Then
                IsConnected = False
            End If
            mysocket.BeginSend(bytedata, 0, bytedata.Length, Net.Sockets.SocketFlags.None, AsyncCBSend, mysocket)
            sendDone.WaitOne(500)
            Wait.Set()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Send Callback
    ''' </summary>
    ''' <param name="ar"></param>
    ''' <remarks></remarks>
    Private Sub SendCallback(ByVal ar As System.IAsyncResult)
        ' The byte count returned by EndSend is not compared with the length sent. Completion
        ' alone releases Send.
        Try
            ' Retrieve the socket from the state object.
            Dim handler As Net.Sockets.Socket = DirectCast(ar.AsyncState, Net.Sockets.Socket)
            ' Complete sending the data to the remote device.
            Dim bytesSent As Integer = handler.EndSend(ar)
            sendDone.Set()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Empfangen von Daten
    ''' (aufrufen bei jedem Senden)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Receive()
        ' Posts a single asynchronous read of up to 1024 bytes. It is called by cycles 2 to 4
        ' after they send any telegram that expects a reply.
        Try
            ' A read is posted only when none is pending, so a reply is never read into the
            ' buffer by two reads at once.
            If IsNothing(receiveResult) OrElse receiveResult.IsCompleted Then
                ' ReceiveCallback posts no follow-up read, so bytes that arrive after this read
                ' completes wait in the socket until the next Receive call.
                receiveResult = mysocket.BeginReceive(Me.buffer, 0, 1024, Net.Sockets.SocketFlags.None, AsyncCB, state)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Receive Callback        
    ''' </summary>
    ''' <param name="ar"></param>
    ''' <remarks></remarks>
    Private Sub ReceiveCallback(ByVal ar As System.IAsyncResult)
        ' Runs on a thread-pool I/O thread, not the cycle thread. It turns each byte into a
        ' character with Chr and hands the text to Receive_GCU. For example, the bytes 2, 55, 3
        ' become STX & "7" & ETX.
        Try
            Dim read As Integer
            ' When the peer closes the connection, read is 0, and an empty string goes on to
            ' Receive_GCU.
            read = mysocket.EndReceive(ar)
            ' Socket_Receive holds only this read; a partial frame waits in Buffer_Receive.
            Socket_Receive = ""
            Dim i As Integer
            For i = 0 To read - 1
                Socket_Receive = Socket_Receive & Chr(Me.buffer(i))
            Next
            ' Decoding happens on this I/O thread, so the dictionaries and the events below change
            ' while the cycle thread is waiting on receiveDone.
            Receive_GCU(Socket_Receive)
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Zyklus and so on"
    ''' <summary>
    ''' Protokolle in die Liste schreiben
    ''' </summary>
    ''' <param name="protokoll"></param>
    ''' <remarks></remarks>
    Public Sub Add_Abfrage(ByVal protokoll As cEnum.GCU_Protokolle, ByVal _Continuous As Boolean)
        ' Uses the cordergcu overload that takes a continuous flag. Cycles 2 to 4 append a
        ' continuous order to the tail again after each pass, so it repeats for as long as the
        ' cycle runs.
        Try
            orderneu = New cordergcu(Me.Kennung, protokoll, _Continuous)
            FiFo.Enqueue(orderneu)
        Catch ex As Exception
            Me.Fehlermeldungen.Add("add abfrage")
        End Try
    End Sub

    ''' <summary>
    ''' Protokolle in die Liste schreiben
    ''' </summary>
    ''' <param name="protokoll"></param>
    ''' <remarks></remarks>
    Public Sub Send_Sollwert(ByVal protokoll As cEnum.GCU_Protokolle, ByVal val As Integer, ByVal _Continuous As Boolean)
        ' Uses the value-carrying constructor and then sets Continuous separately, so a set-point
        ' telegram can also be repeated every round.
        Try
            orderneu = New cordergcu(Me.Kennung, protokoll, val)
            orderneu.Continuous = _Continuous
            FiFo.Enqueue(orderneu)
        Catch ex As Exception
            Me.Fehlermeldungen.Add("add abfrage")
        End Try
    End Sub


    ''' <summary>
    ''' Thread starten, der die Prozedur aufruft die im Zyklus sein soll
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Start_Abfrage()
        ' Thread.Start throws when the thread was already started or Zyklus was never assigned.
        ' Either case is recorded as "start abfrage", so the cycle can be started only once per
        ' instance.
        Try
            Zyklus.Start()
        Catch ex As Exception
            Me.Fehlermeldungen.Add("start abfrage")
        End Try
    End Sub

#Region "Abfragezyklen definieren und implementieren"


    ''' <summary>
    ''' Only sends. It takes one order per pass if the queue holds one, otherwise it sleeps 500 ms.
    ''' It posts no read and drops each order after sending it, whatever its Continuous flag.
    ''' </summary>
    Public Sub Zyklus_GCU1()
        Try
            While Terminate = False
                halt.WaitOne() 'Thread anhalten, falls gewünscht
                ReceiveOK = False
                'Aufrufen, was immer gesendet werden soll
                If FiFo.Count > 0 Then 'Solange es noch einträge gibt werden die abgearbeitet
                    order = FiFo.Dequeue
                    Send(order.Order)
                Else    'Wenn es nichts zu tun gibt langsam aufrufen
                    Threading.Thread.Sleep(500)
                End If
            End While
        Catch ex As Net.Sockets.SocketException
            ' Any exception ends the loop and the thread. The event reports it and Farbe turns
            ' Black.
            RaiseEvent Fehlerevent("GCU", "Zyklus1", ex.Message)
            Me.Farbe = Color.Black
        Catch ex As Exception
            RaiseEvent Fehlerevent("GCU", "Zyklus1", ex.Message)
            Me.Farbe = Color.Black
        End Try
    End Sub


    ''' <summary>
    ''' Sendet die Telegramme, welche im Zyklus aufgerufen werden sollen
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Zyklus_GCU2()
        ' One pass does the following: a health check on Fehlercount, dequeue one order, reconnect
        ' if needed, send, wait, sleep Delay, read and judge the reply unless the telegram expects
        ' none, then re-enqueue a continuous order. Any exception ends the thread with Farbe
        ' Black.
        Try
            While Terminate = False
                halt.WaitOne() 'Thread anhalten, falls gewünscht
                ' For example, after four passes without a decoded reply Fehlercount is 4. Each
                ' further pass then goes Red, sets Fehler and wipes the dictionaries, until one
                ' reply resets the count to 0.
                Select Case Me.Fehlercount
                    Case Is > 3
                        Me.Farbe = Color.Red
                        Me.Fehler = True
                        Me.ReceiveOK = False
                        Me.Farbe = Color.Red
                        Me.Dictionary_anlegen()
                    Case Else
                        Me.Farbe = Color.Lime
                End Select

                Me.ReceiveOK = False
                ' Dequeue on an empty queue throws InvalidOperationException, which the outer
                ' catch turns into the end of the thread. The queue must therefore hold an order
                ' when the thread starts and must never run dry, which one continuous order
                ' guarantees.
                order = Me.FiFo.Dequeue
                Select Case mysocket.Connected
                    Case False
                        Fehler = True
                        IsConnected = False
                        Me.Farbe = Color.Red
                        ' Retries about every 4 seconds: a 2 s sleep, then Connect, then another 2
                        ' s. Only Terminate breaks out early, and the order is still sent after
                        ' the loop.
                        Do Until mysocket.Connected = True
                            If Terminate = True Then
                                Exit Do
                            End If
                            Threading.Thread.Sleep(2000)
                            Me.Farbe = Color.Red
                            Me.Connect()
                            Threading.Thread.Sleep(2000)
                        Loop
                        Me.Send(order.Order)
                    Case True
                        Me.Send(order.Order)
                End Select

                ' Send sets Wait just before returning, so this wait normally returns at once.
                Wait.WaitOne(1500)

                Threading.Thread.Sleep(Delay)
                Select Case order.Telegramm
                    ' These telegrams expect no answer, so the pass counts as successful without
                    ' reading, and Fehlercount is left as it was.
                    Case cEnum.GCU_Protokolle.R, cEnum.GCU_Protokolle.S, cEnum.GCU_Protokolle.K, cEnum.GCU_Protokolle.E, cEnum.GCU_Protokolle.Frei
                        Me.ReceiveOK = True
                    Case Else
                        Select Case mysocket.Connected
                            Case False
                                Me.Farbe = Color.Red
                                Fehler = True
                                IsConnected = False
                                Do Until mysocket.Connected = True
                                    If Terminate = True Then
                                        Exit Do
                                    End If
                                    Threading.Thread.Sleep(2000)
                                    Me.Farbe = Color.Red
                                    Me.Connect()
                                    Threading.Thread.Sleep(2000)
                                Loop
                            Case True
                                ' Receive posts a read only when none is pending, so the second
                                ' call below adds a read only if this one has already completed.
                                Me.Receive()
                        End Select
                        Me.Receive()
                        ' Times out after 2000 ms. The extra 300 ms sleep still gives auswerten a
                        ' chance to set ReceiveOK before it is judged.
                        receiveDone.WaitOne(2000) 'Warte, bis die daten empfangen wurden
                        Threading.Thread.Sleep(300)
                        Select Case ReceiveOK
                            Case False
                                Fehler = True
                                ' A reply that arrived but had an unknown length also ends here,
                                ' because auswerten set nothing.
                                Me.Fehlercount = Fehlercount + 1
                            Case True
                                Me.Fehlercount = 0
                                Fehler = False
                        End Select
                End Select
                ' The order goes to the tail, behind anything queued meanwhile. For example, a
                ' queue of [Y continuous, N] becomes [N, Y] after one pass.
                If order.Continuous Then
                    FiFo.Enqueue(order)
                End If
            End While
        Catch ex As Net.Sockets.SocketException
            Me.Fehlermeldungen.Add("zyklus 2")
            Me.Farbe = Color.Black
        Catch ex As Exception
            Me.Fehlermeldungen.Add("zyklus 2")
            Me.Farbe = Color.Black
        End Try
    End Sub

    ''' <summary>
    ''' Same pass as Zyklus_GCU2, step for step. It differs only in the tag "zyklus 3" written to
    ''' Fehlermeldungen when the thread ends.
    ''' </summary>
    Public Sub Zyklus_GCU3()

        Try
            While Terminate = False
                halt.WaitOne() 'Thread anhalten, falls gewünscht
                Select Case Me.Fehlercount
                    Case Is > 3
                        Me.Farbe = Color.Red
                        Me.Fehler = True
                        Me.ReceiveOK = False
                        Me.Farbe = Color.Red
                        Me.Dictionary_anlegen()
                    Case Else
                        Me.Farbe = Color.Lime
                End Select
                Me.ReceiveOK = False
                ' Throws on an empty queue and ends the thread, as in Zyklus_GCU2.
                order = Me.FiFo.Dequeue
                Select Case mysocket.Connected
                    Case False
                        Fehler = True
                        IsConnected = False
                        Me.Farbe = Color.Red
                        Do Until mysocket.Connected = True
                            If Terminate = True Then
                                Exit Do
                            End If
                            Threading.Thread.Sleep(2000)
                            Me.Farbe = Color.Red
                            Me.Connect()
                            Threading.Thread.Sleep(2000)
                        Loop
                        Me.Send(order.Order)
                    Case True
                        Me.Send(order.Order)
                End Select

                Wait.WaitOne(1500)

                Threading.Thread.Sleep(Delay)
                Select Case order.Telegramm
                    Case cEnum.GCU_Protokolle.R, cEnum.GCU_Protokolle.S, cEnum.GCU_Protokolle.K, cEnum.GCU_Protokolle.E, cEnum.GCU_Protokolle.Frei
                        Me.ReceiveOK = True
                    Case Else
                        Select Case mysocket.Connected
                            Case False
                                Me.Farbe = Color.Red
                                Fehler = True
                                IsConnected = False
                                Do Until mysocket.Connected = True
                                    If Terminate = True Then
                                        Exit Do
                                    End If
                                    Threading.Thread.Sleep(2000)
                                    Me.Farbe = Color.Red
                                    Me.Connect()
                                    Threading.Thread.Sleep(2000)
                                Loop
                            Case True
                                Me.Receive()
                        End Select
                        Me.Receive()
                        receiveDone.WaitOne(2000) 'Warte, bis die daten empfangen wurden
                        Threading.Thread.Sleep(300)
                        Select Case ReceiveOK
                            Case False
                                Fehler = True
                                Me.Fehlercount = Fehlercount + 1
                            Case True
                                Me.Fehlercount = 0
                                Fehler = False
                        End Select
                End Select
                If order.Continuous Then
                    FiFo.Enqueue(order)
                End If
            End While
        Catch ex As Net.Sockets.SocketException
            Me.Fehlermeldungen.Add("zyklus 3")
            Me.Farbe = Color.Black
        Catch ex As Exception
            Me.Fehlermeldungen.Add("zyklus 3")
            Me.Farbe = Color.Black
        End Try
    End Sub

    ''' <summary>
    ''' Same pass as Zyklus_GCU2, step for step, apart from the tag "zyklus 4".
    ''' </summary>
    Public Sub Zyklus_GCU4()

        Try
            While Terminate = False
                halt.WaitOne() 'Thread anhalten, falls gewünscht
                Select Case Me.Fehlercount
                    Case Is > 3
                        Me.Farbe = Color.Red
                        Me.Fehler = True
                        Me.ReceiveOK = False
                        Me.Farbe = Color.Red
                        Me.Dictionary_anlegen()
                    Case Else
                        Me.Farbe = Color.Lime
                End Select
                Me.ReceiveOK = False
                ' Throws on an empty queue and ends the thread, as in Zyklus_GCU2.
                order = Me.FiFo.Dequeue
                Select Case mysocket.Connected
                    Case False
                        Fehler = True
                        IsConnected = False
                        Me.Farbe = Color.Red
                        Do Until mysocket.Connected = True
                            If Terminate = True Then
                                Exit Do
                            End If
                            Threading.Thread.Sleep(2000)
                            Me.Farbe = Color.Red
                            Me.Connect()
                            Threading.Thread.Sleep(2000)
                        Loop
                        Me.Send(order.Order)
                    Case True
                        Me.Send(order.Order)
                End Select

                Wait.WaitOne(1500)

                Threading.Thread.Sleep(Delay)
                Select Case order.Telegramm
                    Case cEnum.GCU_Protokolle.R, cEnum.GCU_Protokolle.S, cEnum.GCU_Protokolle.K, cEnum.GCU_Protokolle.E, cEnum.GCU_Protokolle.Frei
                        Me.ReceiveOK = True
                    Case Else
                        Select Case mysocket.Connected
                            Case False
                                Me.Farbe = Color.Red
                                Fehler = True
                                IsConnected = False
                                Do Until mysocket.Connected = True
                                    If Terminate = True Then
                                        Exit Do
                                    End If
                                    Threading.Thread.Sleep(2000)
                                    Me.Farbe = Color.Red
                                    Me.Connect()
                                    Threading.Thread.Sleep(2000)
                                Loop
                            Case True
                                Me.Receive()
                        End Select
                        Me.Receive()
                        receiveDone.WaitOne(2000) 'Warte, bis die daten empfangen wurden
                        Threading.Thread.Sleep(300)
                        Select Case ReceiveOK
                            Case False
                                Fehler = True
                                Me.Fehlercount = Fehlercount + 1
                            Case True
                                Me.Fehlercount = 0
                                Fehler = False
                        End Select
                End Select
                If order.Continuous Then
                    FiFo.Enqueue(order)
                End If
            End While
        Catch ex As Net.Sockets.SocketException
            Me.Fehlermeldungen.Add("zyklus 4")
            Me.Farbe = Color.Black
        Catch ex As Exception
            Me.Fehlermeldungen.Add("zyklus 4")
            Me.Farbe = Color.Black
        End Try
    End Sub

#End Region

    Public Sub Close()
        ' Terminate is set first so the cycle loops and their reconnect loops stop at their next
        ' check. A cycle paused by Thread_stoppen is let go, so that it can end.
        Me.Terminate = True
        halt.Set()

        Try
            ' Shutdown runs only on a connected socket. The Finally block then closes the socket
            ' in every case, including when Shutdown threw.
            If IsNothing(mysocket) = False Then
                If Me.mysocket.Connected = True Then
                    Me.mysocket.Shutdown(Net.Sockets.SocketShutdown.Both)
                    Me.mysocket.Close()
                    Me.IsConnected = False
                End If
                
            End If
        Catch ex As Exception
            Me.Fehlermeldungen.Add("close")
        Finally
            ' mysocket is not set to Nothing. A later Connect therefore takes its rebuild branch,
            ' because the closed socket reports not connected.
            mysocket?.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Resetting halt pauses the cycle at the top of its next pass. An order already in progress
    ''' still completes its send and reply handling.
    ''' </summary>
    Public Sub Thread_stoppen()
        Try
            halt.Reset()
        Catch ex As Exception
            Me.Fehlermeldungen.Add("Thread stoppen")
        End Try
    End Sub

    ''' <summary>
    ''' Lets a cycle paused by Thread_stoppen continue with its next pass.
    ''' </summary>
    Public Sub Thread_wiederstarten()
        Try
            halt.Set()
        Catch ex As Exception
            Me.Fehlermeldungen.Add("Thread wiederstarten")
        End Try
    End Sub

    'Empfangsmodul

#Region "Empfangsmodul"

    ''' <summary>
    ''' Locked on IP, like Dictionary_anlegen, so a reset cannot clear the dictionaries halfway
    ''' through decoding. It appends the new text to Buffer_Receive and repeatedly cuts out complete
    ''' STX…ETX frames for auswerten. It stops as soon as either marker is missing and keeps the
    ''' rest for the next read.
    ''' </summary>
    Public Sub Receive_GCU(ByVal locresponse As String)
        Try
            SyncLock Me.IP
                Dim response_Start, response_End As Integer
                Dim locebuffer As String = ""
                ' Every read is echoed to the form in black, before any framing, so partial frames
                ' also appear there.
                modKommunikation.form.updateTxtOut(cEnumGerät.Gerät.GCU, locresponse, Color.Black)
                Me.Buffer_Receive = Me.Buffer_Receive & locresponse
                Me.WerteAllg("RawData") = Me.Buffer_Receive
                Select Case IsNothing(Buffer_Receive)
                    Case False
                        ' Count is the LINQ count of characters. The loop ends on an empty buffer
                        ' or, through Exit Do, when no complete frame remains.
                        Do While (Buffer_Receive.Count > 0) '' There are enought bytes in the buffer
                            response_Start = Buffer_Receive.IndexOf(STX)
                            response_End = Buffer_Receive.IndexOf(ETX)
                            If response_Start = -1 Or response_End = -1 Then '-1 = Byte not found --> wait for other bytes!
                                Exit Do
                            End If
                            If response_End <> -1 And response_Start <> -1 Then '' Start and End has been found --> Message is recognized
                                Select Case response_End
                                    ' For example, with x,STX,A,B,C,ETX,STX,D in the buffer, the
                                    ' start is at 1 and the end at 5. The 5 characters STX…ETX are
                                    ' removed and decoded, leaving x,STX,D, which exits on the
                                    ' next pass because no ETX is present.
                                    Case Is > response_Start
                                        locebuffer = Buffer_Receive.Substring(response_Start, response_End - response_Start + 1)
                                        Buffer_Receive = Buffer_Receive.Remove(response_Start, response_End - response_Start + 1)
                                        Me.auswerten(locebuffer)
                                    ' An ETX that comes before the first STX is skipped by
                                    ' searching again from the STX onward. Only the frame found is
                                    ' removed, and the earlier ETX stays in the buffer.
                                    Case Is < response_Start
                                        response_End = Buffer_Receive.IndexOf(ETX, response_Start)
                                        If response_End <> -1 Then
                                            'nachricht ist vollständig
                                        Else
                                            'Nachricht ist nicht vollständig
                                            Exit Do
                                        End If
                                        locebuffer = Buffer_Receive.Substring(response_Start, response_End - response_Start + 1)
                                        Buffer_Receive = Buffer_Receive.Remove(response_Start, response_End - response_Start + 1)
                                        'Auswerten der Nachricht (Datenpakete auswerten und
                                        'Empfangs-Event aufrufen!)
                                        Me.auswerten(locebuffer)
                                End Select

                            End If
                        Loop
                    Case True
                        Me.ReceiveOK = False
                End Select
            End SyncLock
        Catch ex As Exception
            Me.Fehlermeldungen.Add("receive GCU")
        End Try
    End Sub
    ''' <summary>
    ''' Chooses the protocol purely by frame length, counting STX and ETX, and copies fixed
    ''' character positions into the matching dictionary. Each recognized length then sets
    ''' ReceiveOK, Wait and receiveDone. An unknown length changes nothing, so the cycle counts a
    ''' miss.
    ''' </summary>
    Private Sub auswerten(ByVal locempfang As String)
        Try
            Select Case locempfang.Length
                Case 3
                    ' A 3-character frame is STX, one value character and ETX, so the value is at
                    ' index 1.
                    Me.WerteV("Vorhalt") = locempfang.Substring(1, 1)
                    Me.WerteV("RawData") = locempfang
                    ' Receive_GCU has already taken the frame out of Buffer_Receive; bytes after it
                    ' in the same read stay there for the next pass.
                    Me.Socket_Receive = ""
                    Me.ReceiveOK = True
                    Me.Wait.Set()
                    Me.receiveDone.Set()
                Case 39
                    Me.WerteMgross("Gewicht") = locempfang.Substring(14, 6)
                    Me.WerteMgross("Sollwert") = locempfang.Substring(20, 6)
                    ' Characters 29 to 31 are read as a number, using the current culture, and
                    ' multiplied by 3.6. For example, "100" is stored as 360. A non-numeric field
                    ' throws after Gewicht, Sollwert and the other fields were already written,
                    ' and the signals are skipped.
                    Me.WerteMgross("Leistung") = CDbl(locempfang.Substring(29, 3)) * 3.6
                    Me.WerteMgross("Nachlauf") = locempfang.Substring(2, 6)
                    Me.WerteMgross("RawData") = locempfang
                    Me.ReceiveOK = True
                    Me.Socket_Receive = ""
                    Me.Wait.Set()
                    Me.receiveDone.Set()

                Case 47
                    Me.Wertemklein("Gewicht") = locempfang.Substring(18, 8)
                    Me.Wertemklein("Sollwert") = locempfang.Substring(26, 8)
                    ' Characters 37 to 42 go through CInt, then ×3.6. For example, "000050" gives
                    ' 180. A non-numeric field throws here, as in the 39-character case.
                    Me.Wertemklein("Leistung") = CInt(locempfang.Substring(37, 6)) * 3.6
                    Me.Wertemklein("Nachlauf") = locempfang.Substring(2, 8)
                    Me.Wertemklein("RawData") = locempfang
                    Me.Socket_Receive = ""
                    Me.ReceiveOK = True
                    Me.Wait.Set()
                    Me.receiveDone.Set()
                Case 0
                    Me.ReceiveOK = False
                Case 13
                    ' For a 13-character frame: index 0 is STX, 1 is NullstellenSoll, 2–5 are
                    ' Leistung, 6–11 are Gewicht and 12 is ETX.
                    Me.WerteFrage("Gewicht") = locempfang.Substring(6, 6)
                    Me.WerteFrage("Leistung") = locempfang.Substring(2, 4)
                    Me.WerteFrage("NullstellenSoll") = locempfang.Substring(1, 1)
                    Me.WerteFrage("RawData") = locempfang
                    Me.Socket_Receive = ""
                    Me.ReceiveOK = True
                    Me.Wait.Set()
                    Me.receiveDone.Set()
                Case 34
                    ' Fixed positions of the 34-character frame: Bestätigt at 3, Vorzeichen at 4,
                    ' Gewicht at 5–11, Protokollnummer at 12–17, Tara at 18–24, and the three
                    ' flags at 27–29.
                    Me.WerteY("Protokollnummer") = locempfang.Substring(12, 6)
                    Me.WerteY("Gewicht") = locempfang.Substring(5, 7)
                    Me.WerteY("Bestätigt") = locempfang.Substring(3, 1)
                    Me.WerteY("Vorzeichen") = locempfang.Substring(4, 1)
                    Me.WerteY("Tara") = locempfang.Substring(18, 7)
                    Me.WerteY("FehlerEichfähig") = locempfang.Substring(27, 1)
                    Me.WerteY("FehlerMesswertgeber") = locempfang.Substring(28, 1)
                    Me.WerteY("WaageÜberlast") = locempfang.Substring(29, 1)
                    ' The Boolean is stored as its string form, because the dictionary holds
                    ' strings.
                    Me.WerteY("ProtokollOk") = True
                    Me.WerteY("RawData") = locempfang
                    Me.Socket_Receive = ""
                    Me.ReceiveOK = True
                    Me.Wait.Set()
                    Me.receiveDone.Set()
                    ' Raised after receiveDone, still on the receiving thread and inside the
                    ' SyncLock on IP. A handler that calls Dictionary_anlegen on another thread
                    ' would wait for this lock.
                    RaiseEvent Protokollnummer(Me.WerteY)
                Case 10
                    ' A 10-character frame carries the correction factor in characters 4 to 8.
                    Me.WerteE("Korrekturfaktor") = locempfang.Substring(4, 5)
                    Me.WerteE("RawData") = locempfang
                    Me.Socket_Receive = ""
                    Me.ReceiveOK = True
                    Me.Wait.Set()
                    Me.receiveDone.Set()
            End Select
        Catch ex As Exception
            Me.Fehlermeldungen.Add("auswerten")
        End Try
    End Sub
#End Region

#End Region

    ''' <summary>
    ''' Tarieren (N)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Tarieren()
        ' Queues a single tare order behind whatever is already waiting. N is not among the
        ' reply-less telegrams, so the cycle waits for a frame and counts a miss if none decodes.
        Try
            Me.FiFo.Enqueue(New cordergcu(Me.Kennung, cEnum.GCU_Protokolle.N, False))
        Catch ex As Exception
            Me.Fehlermeldungen.Add("N Protokoll")
        End Try
    End Sub
    ''' <summary>
    ''' Löscht Messwert (Z)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Messwert_Löschen()
        ' Queues a single Z order. The cycle reads and judges its reply like any telegram not in
        ' the reply-less list.
        Try
            Me.FiFo.Enqueue(New cordergcu(Me.Kennung, cEnum.GCU_Protokolle.Z, False))
        Catch ex As Exception
            Me.Fehlermeldungen.Add("Z Protokoll")
        End Try
    End Sub

    ''' <summary>
    ''' Reset oder Neustart der GCU-Software
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Reset()
        ' Queues a single F order. It is handled like a telegram that expects a reply.
        Try
            Me.FiFo.Enqueue(New cordergcu(Me.Kennung, cEnum.GCU_Protokolle.F, False))
        Catch ex As Exception
            Me.Fehlermeldungen.Add("F Protokoll")
        End Try
    End Sub

    ''' <summary>
    ''' Speicher löschen
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Speicher_Reset()
        ' R is in the cycle's reply-less list, so this order always counts as successful without
        ' any read.
        Try
            Me.FiFo.Enqueue(New cordergcu(Me.Kennung, cEnum.GCU_Protokolle.R, False))
        Catch ex As Exception
            Me.Fehlermeldungen.Add("F Protokoll")
        End Try
    End Sub

    ''' <summary>
    ''' Sollwert senden
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Send_Sollwert(ByVal Sollwert As Integer)
        Try
            ' S is reply-less in the cycle, so it is sent and counted as successful without
            ' waiting for an answer.
            Me.FiFo.Enqueue(New cordergcu(Me.Kennung, cEnum.GCU_Protokolle.S, Sollwert))
        Catch ex As Exception
            Me.Fehlermeldungen.Add("Sollwert Protokoll")
        End Try
    End Sub


    Public Sub Send_Korrekturfaktor(ByVal KorrFaktor As Integer)
        Try
            ' K is also treated as reply-less. It shares the error tag "Sollwert Protokoll" with
            ' Send_Sollwert.
            Me.FiFo.Enqueue(New cordergcu(Me.Kennung, cEnum.GCU_Protokolle.K, KorrFaktor))
        Catch ex As Exception
            Me.Fehlermeldungen.Add("Sollwert Protokoll")
        End Try
    End Sub

    Public Sub Read_Vorhalt(ByVal cont As Boolean)
        Try
            ' V expects a 3-character reply, which fills WerteV("Vorhalt"). With cont set, the
            ' read repeats every round.
            Me.FiFo.Enqueue(New cordergcu(Me.Kennung, cEnum.GCU_Protokolle.V, cont))
        Catch ex As Exception
            Me.Fehlermeldungen.Add("Read Vorhalt")
        End Try
    End Sub

#End Region

#Region "Objektvariablen---------------------------------------------"

    ''' <summary>
    ''' Written by the cycle thread and read by other code, such as a UI that shows the device
    ''' state. No locking surrounds the field.
    ''' </summary>
    Public Property Farbe() As Color
        Get
            Return _farbe
        End Get
        Set(ByVal value As Color)
            _farbe = value
        End Set
    End Property

#End Region

End Class
