' Talks to one scale terminal over TCP: request orders are taken from a queue, sent as ASCII, and
' the bracketed replies are cut into frames and decoded into dictionaries of weighing fields. The
' constructor picks one of four cycle methods by index as the worker thread. Start_Abfrage starts
' it, Thread_stoppen and Thread_wiederstarten pause and resume it through halt, and Close ends it.
' Replies arrive on a socket callback thread, are decoded under a lock on IP, and signal the
' waiting cycle through Wait and receiveDone. Most methods catch errors and log a short tag in
' Fehlermeldungen instead of throwing.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Text


Public Class GCU73

    Public Property Port As Integer
    Public Property Nummer As Integer
    Public Property Kennung As String
    ''' <summary>
    ''' Set True only by ConnectCallback. Set False by Send when the socket reports it is not
    ''' connected, by the reconnect paths of the cycles, and by Close.
    ''' </summary>
    Public Property IsConnected As Boolean
    ''' <summary>
    ''' Counts consecutive cycle passes without a valid reply and is reset to 0 by the first good
    ''' one. It is only read at the top of the next pass, so after the fourth miss in a row (value
    ''' 4) that pass turns Farbe red and clears the value dictionaries.
    ''' </summary>
    Public Property Fehlercount As Integer
    Public Property Fehler As Boolean
    ''' <summary>
    ''' Cleared at the start of every cycle pass and set True only by auswerten, after a
    ''' 64-character frame has been decoded.
    ''' </summary>
    Public Property ReceiveOK As Boolean
    ''' <summary>
    ''' Status colour: Red at construction and while Fehlercount is above 3, Lime otherwise, and
    ''' Black once a cycle thread has left its loop through an exception.
    ''' </summary>
    Private _farbe As Color
    ''' <summary>
    ''' Raised by auswerten with WerteRN itself, not a copy, so handlers see the same dictionary
    ''' that later frames overwrite.
    ''' </summary>
    Public Event Protokollnummer(val As Dictionary(Of String, String))
    ''' <summary>
    ''' Checked at the top of each cycle pass and inside the reconnect loops. Close sets it.
    ''' </summary>
    Public Property Terminate As Boolean
    ''' <summary>
    ''' Milliseconds a cycle sleeps after sending and before posting the read. It is 0 unless the
    ''' caller sets it.
    ''' </summary>
    Public Property Delay As Integer
    ' Synchronized, because the window queues orders while the cycle thread takes them out.
    Public FiFo As Queue = Queue.Synchronized(New Queue)
    ''' <summary>
    ''' The order the cycle thread is handling now. At the end of the pass it goes back to the tail
    ''' of FiFo if it is continuous.
    ''' </summary>
    Private order As corderGCU73
    ''' <summary>
    ''' Only the last order built by Add_Abfrage. The queue holds its own reference.
    ''' </summary>
    Private orderneu As corderGCU73


    Public Property Farbe() As Color
        Get
            Return _farbe
        End Get
        Set(value As Color)
            _farbe = value
        End Set
    End Property

#Region "Neu Kommunikation"
    Public Property IP As String

    Private mysocket As Socket
    Private RemoteEP As IPEndPoint
    ''' <summary>
    ''' Set by ConnectCallback only when the connect succeeds. Connect waits at most 1000 ms for it.
    ''' </summary>
    Private connectDone As New AutoResetEvent(False)
    ''' <summary>
    ''' Set by SendCallback. Send waits at most 500 ms for it.
    ''' </summary>
    Private sendDone As New AutoResetEvent(False)
    ''' <summary>
    ''' Declared with upper bound 1024, so it has 1025 elements. Reads fill at most 1024 of them.
    ''' </summary>
    Dim buffer As Byte() = New Byte(1024) {}
    Private state As Object
    ''' <summary>
    ''' The read posted last. Receive posts another only once it has completed.
    ''' </summary>
    Private receiveResult As IAsyncResult
    Private AsyncCB As New AsyncCallback(AddressOf ReceiveCallback)
    Private AsyncCBSend As New AsyncCallback(AddressOf SendCallback)
    ''' <summary>
    ''' Starts signalled. Send sets it after each send, and auswerten sets it on a reply. The cycles
    ''' wait up to 1500 ms on it.
    ''' </summary>
    Private Wait As New AutoResetEvent(True)
    ''' <summary>
    ''' Set only by auswerten. The cycles wait up to 2000 ms on it for the reply to the order just
    ''' sent.
    ''' </summary>
    Private receiveDone As New AutoResetEvent(False)

#Region "Empfangsroutinen"
    Public Property Socket_Receive As String
    ''' <summary>
    ''' Text received but not yet cut into frames. It starts as Nothing, which the &amp;= in
    ''' Receive_GCU treats as an empty string.
    ''' </summary>
    Public Property Buffer_Receive As String
#End Region

#Region "Threading"
    Private Zyklus As Thread
    ''' <summary>
    ''' Manual-reset and initially signalled, so the cycle runs at once. Reset makes it block at the
    ''' top of its next pass.
    ''' </summary>
    Private halt As New ManualResetEvent(True)
#End Region

#Region "Fehlerbehandlung"
    ''' <summary>
    ''' Only grows here. Each caught failure appends its tag and nothing removes entries.
    ''' </summary>
    Public Fehlermeldungen As New List(Of String)
    ''' <summary>
    ''' Maps the two characters after '&lt;' in a frame to a text. auswerten throws on a code that
    ''' is not listed.
    ''' </summary>
    Private Fehlerdict As New Dictionary(Of String, String)
#End Region

#Region "Antwort Dictionaries"
    ''' <summary>
    ''' Fields of the last 64-character frame whose protocol number is not 0. WerteRM holds those
    ''' with protocol 0.
    ''' </summary>
    Public Property WerteRN As New Dictionary(Of String, String)
    Public Property WerteRM As New Dictionary(Of String, String)
    Public Property WerteAllg As New Dictionary(Of String, String)
#End Region

    ''' <summary>
    ''' If IPAddress.Parse rejects the address string, the catch skips the thread and dictionary
    ''' setup, leaving Zyklus and RemoteEP as Nothing. An index outside 1 to 4 also leaves Zyklus as
    ''' Nothing, and Start_Abfrage then logs "start abfrage".
    ''' </summary>
    Public Sub New(kenn As String, index As Integer, _IP As String, _Port As Integer)
        Try
            Kennung = kenn
            IP = _IP
            Port = _Port
            Nummer = index
            Farbe = Color.Red
            RemoteEP = New IPEndPoint(IPAddress.Parse(_IP), _Port)

            Select Case index
                Case 1
                    Zyklus = New Thread(AddressOf Zyklus_GCU1)
                Case 2
                    Zyklus = New Thread(AddressOf Zyklus_GCU2)
                Case 3
                    Zyklus = New Thread(AddressOf Zyklus_GCU3)
                Case 4
                    Zyklus = New Thread(AddressOf Zyklus_GCU4)
            End Select
            Dictionary_anlegen()

        Catch ex As Exception
            Fehlermeldungen.Add("New")
        End Try
    End Sub
    ''' <summary>
    ''' Clears before adding, so repeated calls do not throw on duplicate keys. Every value is reset
    ''' to Nothing, and callers use this to drop stale weights after a reconnect or repeated
    ''' failures. Locked like Receive_GCU, so a reset does not run into a frame being decoded.
    ''' </summary>
    Public Sub Dictionary_anlegen()
        Try
            ' Uses the same lock object as Receive_GCU. If IP is Nothing, as after the
            ' parameterless constructor, SyncLock throws and the empty catch leaves the
            ' dictionaries as they were.
            SyncLock IP
                Fehlerdict.Clear()

                WerteRN.Clear()
                WerteRM.Clear()
                WerteAllg.Clear()

                WerteRN.Add("Fehlercode", Nothing)
                WerteRN.Add("Status", Nothing)
                WerteRN.Add("Datum", Nothing)
                WerteRN.Add("Zeit", Nothing)
                WerteRN.Add("Protokoll", Nothing)
                WerteRN.Add("Waagennummer", Nothing)
                WerteRN.Add("Brutto", Nothing)
                WerteRN.Add("Tara", Nothing)
                WerteRN.Add("Netto", Nothing)
                WerteRN.Add("Einheit", Nothing)
                WerteRN.Add("Taracode", Nothing)
                WerteRN.Add("Wägebereich", Nothing)
                WerteRN.Add("Terminalnummer", Nothing)
                WerteRN.Add("Prüfziffer", Nothing)

                WerteRM.Add("Fehlercode", Nothing)
                WerteRM.Add("Status", Nothing)
                WerteRM.Add("Datum", Nothing)
                WerteRM.Add("Zeit", Nothing)
                WerteRM.Add("Protokoll", Nothing)
                WerteRM.Add("Waagennummer", Nothing)
                WerteRM.Add("Brutto", Nothing)
                WerteRM.Add("Tara", Nothing)
                WerteRM.Add("Netto", Nothing)
                WerteRM.Add("Einheit", Nothing)
                WerteRM.Add("Taracode", Nothing)
                WerteRM.Add("Wägebereich", Nothing)
                WerteRM.Add("Terminalnummer", Nothing)
                WerteRM.Add("Prüfziffer", Nothing)

                WerteAllg.Add("RawData", Nothing)

                Fehlerdict.Add("00", "iO")
                Fehlerdict.Add("11", "Allg Waagenfehler")
                Fehlerdict.Add("12", "Waage in Überlast")
                Fehlerdict.Add("13", "Waage in Bewegung")
                Fehlerdict.Add("15", "Tarierungs oder Nullsetzfehler")
                Fehlerdict.Add("16", "Drucker nicht bereit")
                Fehlerdict.Add("17", "Druckmuster enthält ungültiges Kommando")
                Fehlerdict.Add("31", "Übertragungsfehler")
                Fehlerdict.Add("32", "Ungültiger Befehl")
                Fehlerdict.Add("33", "Ungültiger Parameter")
            End SyncLock

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Sets no endpoint, thread or dictionaries, so Connect and Start_Abfrage can only fail and log
    ''' on such an instance.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Builds a new socket only when there is none or the current one reports it is not connected.
    ''' On a connected socket nothing happens, and the dictionaries are not reset.
    ''' </summary>
    Public Sub Connect()
        Try
            If IsNothing(mysocket) Then
                mysocket = Nothing
                mysocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                ' The socket is passed as state, so the callback ends the connect on the socket
                ' that started it, even if mysocket has been replaced in the meantime.
                mysocket.BeginConnect(RemoteEP, New AsyncCallback(AddressOf ConnectCallback), mysocket)
                ' Returns after one second even if the connect is still pending. IsConnected can
                ' then turn True later, when the callback runs.
                connectDone.WaitOne(1000)
                Dictionary_anlegen()
            Else
                If mysocket.Connected = False Then
                    mysocket.Close()
                    mysocket = Nothing
                    mysocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                    mysocket.BeginConnect(RemoteEP, New AsyncCallback(AddressOf ConnectCallback), mysocket)
                    connectDone.WaitOne(1000)
                    Dictionary_anlegen()
                End If
            End If
        Catch ex As Exception
            Fehlermeldungen.Add("Connect")
        End Try
    End Sub
    ''' <summary>
    ''' EndConnect throws when the connect failed. The empty catch then leaves IsConnected and
    ''' connectDone unset, so Connect waits out its full second.
    ''' </summary>
    Public Sub ConnectCallback(ByVal ar As IAsyncResult)
        Try
            Dim s As Socket = CType(ar.AsyncState, Socket)
            s.EndConnect(ar)
            IsConnected = True
            connectDone.Set()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Has no Try. A SocketException from BeginSend reaches the cycle thread, whose catch
    ''' reconnects. A NullReferenceException when no socket exists ends the cycle through its outer
    ''' catch.
    ''' </summary>
    Public Sub Send(data As String)
        Dim byterequest As Byte() = Encoding.ASCII.GetBytes(data)
        ' Only the flag changes here. The send below is still attempted.
        If mysocket.Connected = False Then
            IsConnected = False
        End If

        mysocket.BeginSend(byterequest, 0, byterequest.Length, SocketFlags.None, AsyncCBSend, mysocket)
        sendDone.WaitOne(500)
        ' Because Wait is set here just before Send returns, the cycle's Wait.WaitOne(1500) that
        ' follows normally returns at once, and Delay is the real pause before reading.
        Wait.Set()
        ' Sent text goes to form.updateTxtOut in blue. Received text goes there in black from
        ' Receive_GCU.
        form.updateTxtOut(cEnumGerät.Gerät.GCU73, data, Color.Blue)

    End Sub
    ''' <summary>
    ''' If EndSend throws, sendDone stays unset, so Send goes on after its 500 ms timeout and the
    ''' failure appears only as a logged tag.
    ''' </summary>
    Private Sub SendCallback(ByVal ar As IAsyncResult)
        Try

            Dim client As Socket = CType(ar.AsyncState, Socket)
            Dim bytesSent As Integer = client.EndSend(ar)

            sendDone.Set()
        Catch ex As Exception
            Fehlermeldungen.Add("SendCallback")
        End Try
    End Sub
    ''' <summary>
    ''' Posts a single asynchronous read of up to 1024 bytes. Only the cycle threads call it, once
    ''' per pass after the send.
    ''' </summary>
    Public Sub Receive()
        Try
            ' state is not used, because the callback reads from the mysocket field. A read is
            ' posted only when none is pending, so a reply is never read into the buffer by two
            ' reads at once.
            If IsNothing(receiveResult) OrElse receiveResult.IsCompleted Then
                receiveResult = mysocket.BeginReceive(buffer, 0, 1024, SocketFlags.None, AsyncCB, state)
            End If
        Catch ex As ObjectDisposedException
            ' Only a socket closed by Close is passed over; a socket error reaches the cycle
            ' threads, which reconnect.
        End Try
    End Sub
    ''' <summary>
    ''' Posts no further read itself, so bytes that arrive after this read wait until the cycle
    ''' posts the next one. When the peer has closed, bytesRead is 0, the string stays empty, and
    ''' appending it changes nothing.
    ''' </summary>
    Private Sub ReceiveCallback(ByVal ar As IAsyncResult)
        Try
            Dim bytesRead As Integer = mysocket.EndReceive(ar)

            ' Socket_Receive holds only this read; a partial frame waits in Buffer_Receive.
            Socket_Receive = ""
            For i As Integer = 0 To bytesRead - 1
                ' Each byte is mapped to one character, matching the ASCII encoding used by Send.
                Socket_Receive &= Chr(buffer(i))
            Next

            ' Decoding, and any Protokollnummer handlers, run here on the socket callback thread,
            ' not on the cycle thread.
            Receive_GCU(Socket_Receive)

        Catch ex As Exception
            Fehlermeldungen.Add("Receive Callback")
        End Try
    End Sub
#End Region

#Region "Abfragen"
    ''' <summary>
    ''' The order joins the tail of FiFo. A continuous order is put back after every pass of cycles
    ''' 2 to 4, so it repeats until Terminate is set, while a one-shot order runs once.
    ''' </summary>
    Public Sub Add_Abfrage(protokoll As cEnumGCU73.GCU73_Protokolle, _Continuous As Boolean)
        Try
            orderneu = New corderGCU73(Kennung, protokoll, _Continuous)
            FiFo.Enqueue(orderneu)
        Catch ex As Exception
            Fehlermeldungen.Add("add abfrage")
        End Try
    End Sub
    ''' <summary>
    ''' Thread.Start works only once per thread. A second call throws ThreadStateException, and with
    ''' Zyklus as Nothing it throws NullReferenceException; both are logged here.
    ''' </summary>
    Public Sub Start_Abfrage()
        Try
            Zyklus.Start()
        Catch ex As Exception
            Fehlermeldungen.Add("start abfrage")
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other cycles, it checks Count before Dequeue. It only sends: it posts no read,
    ''' waits for no reply, leaves Fehlercount unchanged and does not put continuous orders back.
    ''' </summary>
    Public Sub Zyklus_GCU1()
        Try
            While Terminate = False
                halt.WaitOne()
                ' Case Is > 3 means four or more misses in a row.
                Select Case Fehlercount
                    Case Is > 3
                        Farbe = Color.Red
                        Fehler = True
                        ReceiveOK = False
                        Farbe = Color.Red
                        Dictionary_anlegen()
                    Case Else
                        Farbe = Color.Lime
                End Select
                ReceiveOK = False
                If FiFo.Count > 0 Then
                    order = DirectCast(FiFo.Dequeue(), corderGCU73)
                    Send(order.Order)
                End If
            End While
        Catch ex As SocketException
            Fehlermeldungen.Add("zyklus 1")
            Farbe = Color.Black
        Catch ex As Exception
            Fehlermeldungen.Add("zyklus 1")
            Farbe = Color.Black
        End Try
    End Sub
    ''' <summary>
    ''' One pass is: dequeue, send, wait on Wait, sleep Delay, post a read, wait up to 2000 ms for
    ''' receiveDone plus 300 ms, score the reply, and put a continuous order back. With Delay 0 and
    ''' no reply, a pass takes about 2.3 s.
    ''' </summary>
    Public Sub Zyklus_GCU2()
        Try
            While Terminate = False
                halt.WaitOne()
                Select Case Fehlercount
                    Case Is > 3
                        Farbe = Color.Red
                        Fehler = True
                        ReceiveOK = False
                        Farbe = Color.Red
                        Dictionary_anlegen()
                    Case Else
                        Farbe = Color.Lime
                End Select
                ReceiveOK = False
                ' Dequeue on an empty queue throws InvalidOperationException, which the outer
                ' catch turns into a stopped thread with Farbe Black. An order must therefore be
                ' queued before Start_Abfrage, and at least one continuous order keeps the queue
                ' from emptying.
                order = DirectCast(FiFo.Dequeue(), corderGCU73)

                Try
                    Send(order.Order)
                Catch ex As SocketException
                    Fehler = True
                    IsConnected = False
                    Farbe = Color.Red

                    ' Each attempt sleeps 2 s, calls Connect (which waits up to 1 s), then sleeps
                    ' 2 s again, so an attempt takes about 4 to 5 s. After the loop the order is
                    ' resent once, and a second SocketException ends the thread through the outer
                    ' catch.
                    While mysocket.Connected = False
                        If Terminate = True Then
                            Exit While
                        End If
                        Farbe = Color.Red
                        Thread.Sleep(2000)
                        Connect()
                        Thread.Sleep(2000)
                    End While
                    Send(order.Order)
                End Try
                Wait.WaitOne(1500)
                Thread.Sleep(Delay)

                Try
                    Receive()
                Catch ex As SocketException
                    Farbe = Color.Red
                    Fehler = True
                    IsConnected = False
                    While mysocket.Connected = False
                        If Terminate = True Then
                            Exit While
                        End If
                        Farbe = Color.Red
                        Thread.Sleep(2000)
                        Connect()
                        Thread.Sleep(2000)
                    End While
                    Receive()
                End Try
                ' Returns early when auswerten signals, or after 2000 ms. The 300 ms that follow
                ' are added in both cases.
                receiveDone.WaitOne(2000)
                Thread.Sleep(300)
                ' Misses count up 1, 2, 3 with Farbe still Lime; the fourth makes Fehlercount 4,
                ' and the next pass goes red. A single good reply resets the count.
                Select Case ReceiveOK
                    Case False
                        Fehler = True
                        Fehlercount += 1
                    Case True
                        Fehlercount = 0
                        Fehler = False
                End Select
                ' Putting the order back at the tail serves several continuous orders in turn,
                ' with one-shot orders queued in between.
                If order.Continuous = True Then
                    FiFo.Enqueue(order)
                End If
            End While
        Catch ex As SocketException
            Fehlermeldungen.Add("zyklus 2")
            Farbe = Color.Black
        Catch ex As Exception
            Fehlermeldungen.Add("zyklus 2")
            Farbe = Color.Black
        End Try
    End Sub
    ''' <summary>
    ''' Runs the same steps as Zyklus_GCU2 and differs only in the tag it logs.
    ''' </summary>
    Public Sub Zyklus_GCU3()
        Try
            While Terminate = False
                halt.WaitOne()
                Select Case Fehlercount
                    Case Is > 3
                        Farbe = Color.Red
                        Fehler = True
                        ReceiveOK = False
                        Farbe = Color.Red
                        Dictionary_anlegen()
                    Case Else
                        Farbe = Color.Lime
                End Select
                ReceiveOK = False
                order = DirectCast(FiFo.Dequeue(), corderGCU73)
                Try
                    Send(order.Order)
                Catch ex As SocketException
                    Fehler = True
                    IsConnected = False
                    Farbe = Color.Red

                    While mysocket.Connected = False
                        If Terminate = True Then
                            Exit While
                        End If
                        Farbe = Color.Red
                        Thread.Sleep(2000)
                        Connect()
                        Thread.Sleep(2000)
                    End While
                    Send(order.Order)
                End Try
                Wait.WaitOne(1500)
                Thread.Sleep(Delay)

                Try
                    Receive()
                Catch ex As SocketException
                    Farbe = Color.Red
                    Fehler = True
                    IsConnected = False
                    While mysocket.Connected = False
                        If Terminate = True Then
                            Exit While
                        End If
                        Farbe = Color.Red
                        Thread.Sleep(2000)
                        Connect()
                        Thread.Sleep(2000)
                    End While
                    Receive()
                End Try
                receiveDone.WaitOne(2000)
                Thread.Sleep(300)

                Select Case ReceiveOK
                    Case False
                        Fehler = True
                        Fehlercount += 1
                    Case True
                        Fehlercount = 0
                        Fehler = False
                End Select
                If order.Continuous = True Then
                    FiFo.Enqueue(order)
                End If

            End While
        Catch ex As SocketException
            Fehlermeldungen.Add("zyklus 3")
            Farbe = Color.Black
        Catch ex As Exception
            Fehlermeldungen.Add("zyklus 3")
            Farbe = Color.Black
        End Try
    End Sub
    ''' <summary>
    ''' Runs the same steps as Zyklus_GCU2 and differs only in the tag it logs.
    ''' </summary>
    Public Sub Zyklus_GCU4()
        Try
            While Terminate = False
                halt.WaitOne()
                Select Case Fehlercount
                    Case Is > 3
                        Farbe = Color.Red
                        Fehler = True
                        ReceiveOK = False
                        Farbe = Color.Red
                        Dictionary_anlegen()
                    Case Else
                        Farbe = Color.Lime
                End Select
                ReceiveOK = False
                order = DirectCast(FiFo.Dequeue(), corderGCU73)

                Try
                    Send(order.Order)
                Catch ex As SocketException
                    Fehler = True
                    IsConnected = False
                    Farbe = Color.Red

                    While mysocket.Connected = False
                        If Terminate = True Then
                            Exit While
                        End If
                        Farbe = Color.Red
                        Thread.Sleep(2000)
                        Connect()
                        Thread.Sleep(2000)
                    End While
                    Send(order.Order)

                End Try
                Wait.WaitOne(1500)
                Thread.Sleep(Delay)
                Try
                    Receive()
                Catch ex As SocketException
                    Farbe = Color.Red
                    Fehler = True
                    IsConnected = False
                    While mysocket.Connected = False
                        If Terminate = True Then
                            Exit While
                        End If
                        Farbe = Color.Red
                        Thread.Sleep(2000)
                        Connect()
                        Thread.Sleep(2000)
                    End While
                    Receive()
                End Try
                receiveDone.WaitOne(2000)
                Thread.Sleep(300)

                Select Case ReceiveOK
                    Case False
                        Fehler = True
                        Fehlercount += 1
                    Case True
                        Fehlercount = 0
                        Fehler = False
                End Select
                If order.Continuous = True Then
                    FiFo.Enqueue(order)
                End If
            End While
        Catch ex As SocketException
            Fehlermeldungen.Add("zyklus 4")
            Farbe = Color.Black
        Catch ex As Exception
            Fehlermeldungen.Add("zyklus 4")
            Farbe = Color.Black
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Terminate is set first so the cycle loops leave at their next check, including the reconnect
    ''' loops. A thread paused by Thread_stoppen is let go, so that it can end. The socket is shut
    ''' down only if it is still connected, and closed in any case.
    ''' </summary>
    Public Sub Close()
        Terminate = True
        halt.Set()
        Try
            If IsNothing(mysocket) Then

            Else
                If mysocket.Connected = True Then
                    mysocket.Shutdown(SocketShutdown.Both)
                    mysocket.Close()
                    IsConnected = False
                End If
            End If
        Catch ex As Exception
            Fehlermeldungen.Add("close")
        Finally
            ' Also covers a socket that was never connected, or one whose Shutdown threw, since
            ' the block above closes only a connected socket.
            mysocket?.Close()
        End Try

    End Sub
    ''' <summary>
    ''' The cycle finishes its current pass before it blocks at halt.WaitOne. The socket stays open,
    ''' and orders can still be queued meanwhile.
    ''' </summary>
    Public Sub Thread_stoppen()
        Try
            halt.Reset()
        Catch ex As Exception
            Fehlermeldungen.Add("Thread stoppen")
        End Try
    End Sub
    ''' <summary>
    ''' Releases a cycle blocked at halt.WaitOne. It has no effect on a thread that has not been
    ''' started.
    ''' </summary>
    Public Sub Thread_wiederstarten()
        Try
            halt.Set()
        Catch ex As Exception
            Fehlermeldungen.Add("Thread wiederstarten")
        End Try
    End Sub

#Region "Receive & Auswerten"
    ''' <summary>
    ''' Cuts complete frames from the accumulated text. Example: buffer "xx&lt;ABC&gt;yy&lt;D" gives
    ''' start 2 and ende 6, so "&lt;ABC&gt;" (length 6-2+1 = 5) is decoded and the buffer becomes
    ''' "xxyy&lt;D". On the next pass ende is -1, so "xxyy&lt;D" waits for the next read. Text
    ''' outside frames is not removed.
    ''' </summary>
    Public Sub Receive_GCU(locresponse As String)
        Try
            SyncLock IP

                Dim start, ende As Integer
                Dim AntwortGCU As String = ""

                form.updateTxtOut(cEnumGerät.Gerät.GCU73, locresponse, Color.Black)

                Buffer_Receive &= locresponse
                ' Holds the whole buffer, including any partial frame, as it stood before frames
                ' were cut out.
                WerteAllg("RawData") = Buffer_Receive
                Select Case IsNothing(Buffer_Receive)
                    Case False
                        ' Count here is the LINQ character count, so the loop ends when the buffer
                        ' is empty.
                        While Buffer_Receive.Count > 0
                            start = Buffer_Receive.IndexOf("<")
                            ende = Buffer_Receive.IndexOf(">")

                            If start = -1 Or ende = -1 Then
                                Exit While
                            End If

                            If ende <> -1 And start <> -1 Then
                                Select Case ende
                                    Case Is > start
                                        AntwortGCU = Buffer_Receive.Substring(start, ende - start + 1)
                                        Buffer_Receive = Buffer_Receive.Remove(start, ende - start + 1)
                                        ' Runs inside the lock on IP, so Dictionary_anlegen cannot
                                        ' clear the dictionaries while they are being filled.
                                        auswerten(AntwortGCU)
                                    ' A '>' before the first '<' switches to ending the frame at
                                    ' the first Chr(3) after start. Example: "a><12" & Chr(3)
                                    ' gives start 2, ende 1, then ende 5, so 4 characters are
                                    ' taken and "a>" remains. While that '>' stays in the buffer,
                                    ' every later frame takes this branch.
                                    Case Is < start
                                        ende = Buffer_Receive.IndexOf(Chr(3), start)
                                        If ende <> -1 Then

                                        Else
                                            Exit While
                                        End If
                                        AntwortGCU = Buffer_Receive.Substring(start, ende - start + 1)
                                        Buffer_Receive = Buffer_Receive.Remove(start, ende - start + 1)
                                        auswerten(AntwortGCU)

                                End Select
                            End If
                        End While
                    Case True
                        ReceiveOK = False
                End Select
            End SyncLock
        Catch ex As Exception
            Fehlermeldungen.Add("receive GCU")
        End Try
    End Sub
    ''' <summary>
    ''' Only the frame length selects the handling. A 64-character frame is decoded by fixed
    ''' offsets: index 0 is the opening '&lt;', 1-2 is the error code, and Prüfziffer at 55 with
    ''' length 8 ends at index 62, leaving index 63 for the closing character. Frames of other
    ''' lengths are decoded only as far as the "&lt;18" check below.
    ''' </summary>
    Private Sub auswerten(locempfang As String)
        Try
            Select Case locempfang.Length
                Case 64
                    ' Characters 18 to 21 choose the target: a value of 0 (for example "0000")
                    ' fills WerteRM, and any other number fills WerteRN and raises the event.
                    ' Non-numeric text makes CInt throw, which is logged, and ReceiveOK stays
                    ' False.
                    Dim val As Integer = CInt(locempfang.Substring(18, 4))
                    Select Case val
                        Case 0
                            ' An error code not in Fehlerdict throws KeyNotFoundException before
                            ' any field is written. The frame is then dropped, ReceiveOK stays
                            ' False, and the cycle counts a miss.
                            WerteRM("Fehlercode") = Fehlerdict(locempfang.Substring(1, 2))
                            WerteRM("Status") = locempfang.Substring(3, 2)
                            WerteRM("Datum") = locempfang.Substring(5, 8)
                            WerteRM("Zeit") = locempfang.Substring(13, 5)
                            WerteRM("Protokoll") = locempfang.Substring(18, 4)
                            WerteRM("Waagennummer") = locempfang.Substring(22, 1)
                            WerteRM("Brutto") = locempfang.Substring(23, 8)
                            WerteRM("Tara") = locempfang.Substring(31, 8)
                            WerteRM("Netto") = locempfang.Substring(39, 8)
                            WerteRM("Einheit") = locempfang.Substring(47, 2)
                            WerteRM("Taracode") = locempfang.Substring(49, 2)
                            WerteRM("Wägebereich") = locempfang.Substring(51, 1)
                            WerteRM("Terminalnummer") = locempfang.Substring(52, 3)
                            WerteRM("Prüfziffer") = locempfang.Substring(55, 8)

                        Case Else
                            WerteRN("Fehlercode") = Fehlerdict(locempfang.Substring(1, 2))
                            WerteRN("Status") = locempfang.Substring(3, 2)
                            WerteRN("Datum") = locempfang.Substring(5, 8)
                            WerteRN("Zeit") = locempfang.Substring(13, 5)
                            WerteRN("Protokoll") = locempfang.Substring(18, 4)
                            WerteRN("Waagennummer") = locempfang.Substring(22, 1)
                            WerteRN("Brutto") = locempfang.Substring(23, 8)
                            WerteRN("Tara") = locempfang.Substring(31, 8)
                            WerteRN("Netto") = locempfang.Substring(39, 8)
                            WerteRN("Einheit") = locempfang.Substring(47, 2)
                            WerteRN("Taracode") = locempfang.Substring(49, 2)
                            WerteRN("Wägebereich") = locempfang.Substring(51, 1)
                            WerteRN("Terminalnummer") = locempfang.Substring(52, 3)
                            WerteRN("Prüfziffer") = locempfang.Substring(55, 8)


                            RaiseEvent Protokollnummer(WerteRN)
                    End Select

                    ' Receive_GCU has already taken the frame out of Buffer_Receive, so bytes after
                    ' it in the same chunk stay for the next pass. Setting Wait and receiveDone ends
                    ' the cycle thread's wait early with ReceiveOK = True.
                    Socket_Receive = ""
                    ReceiveOK = True
                    Wait.Set()
                    receiveDone.Set()

                Case 0
                    ReceiveOK = False
                Case Else
                    ' Such a frame ends the cycle's wait early but is still scored as a miss.
                    ' Frames that match none of the cases signal nothing, so the cycle waits out
                    ' its full timeouts.
                    If locempfang.Contains("<18") Then
                        Socket_Receive = ""
                        ReceiveOK = False
                        Wait.Set()
                        receiveDone.Set()
                    End If
            End Select
        Catch ex As Exception
            Fehlermeldungen.Add("auswerten")
        End Try
    End Sub
#End Region

#Region "stammdaten"
    ''' <summary>
    ''' Queues a one-shot SZ order at the tail, so it is sent only after every order already in
    ''' FiFo, including continuous ones that were put back.
    ''' </summary>
    Public Sub Nullstellen()
        Try
            FiFo.Enqueue(New corderGCU73(Kennung, cEnumGCU73.GCU73_Protokolle.SZ, False))
        Catch ex As Exception
            Fehlermeldungen.Add("N Protokoll")
        End Try
    End Sub
#End Region

End Class
