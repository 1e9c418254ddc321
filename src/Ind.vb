Imports System.Net.Sockets


''' <summary>
''' Client for the measuring indicator. Connect always builds a new socket, and Socket_Receive
''' holds the text of the latest read.
''' </summary>
Public Class Ind

    Private mysocket As Socket
    Private RemoteEP As System.Net.IPEndPoint
    Private connectDone As New System.Threading.AutoResetEvent(False)
    Private sendDone As New System.Threading.AutoResetEvent(False)


    ''' <summary>
    ''' Holds 1025 bytes, but each receive asks for at most 1024.
    ''' </summary>
    Private buffer(1024) As Byte
    Private state As Object
    ''' <summary>
    ''' The read posted last. Receive posts another only once it has completed.
    ''' </summary>
    Private receiveResult As IAsyncResult
    Private AsyncCB As AsyncCallback = AddressOf Me.ReceiveCallback
    Private AsyncCBSend As AsyncCallback = AddressOf Me.SendCallback
    Private Wait As New System.Threading.AutoResetEvent(True)
    Private receiveDone As New System.Threading.AutoResetEvent(False)

    Property Socket_Receive As String
    Property Buffer_Receive As String
    Public okzeit As Date
    Dim Zyklus As Threading.Thread

    Dim halt As New Threading.ManualResetEvent(True)
    Property IsConnected As Boolean
    Property Rohdaten As String

    Public Fehlermeldungen As New List(Of String)
    Public ret As New List(Of Integer)
    Property Terminate As Boolean

    ''' <summary>
    ''' Steuerung!
    ''' </summary>
    Sub New(_IP As String, _Port As Integer)
        Try
            RemoteEP = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(_IP), _Port)
            okTimer = New System.Timers.Timer
            ResetTimer = New System.Timers.Timer
            ' Intervals are in milliseconds: 15 s for okTimer and 5 s for ResetTimer. Only okTimer
            ' is started here.
            okTimer.Interval = 15000
            okTimer.Start()
            ResetTimer.Interval = 5000
        Catch ex As Exception
            Fehlermeldungen.Add("New")
        End Try

    End Sub
    Sub New()
    End Sub

    Public Sub Close()
        Terminate = True
        Try
            If Not IsNothing(mysocket) Then
                If mysocket.Connected Then
                    mysocket.Shutdown(SocketShutdown.Both)
                    mysocket.Close()
                End If
            End If

        Catch ex As Exception
            Fehlermeldungen.Add("close")
        Finally
            mysocket?.Close()
        End Try
    End Sub

    Public Sub Start_Abfrage()
        Try
            Zyklus.Start()
        Catch ex As Exception
            Fehlermeldungen.Add("start abfrage")
        End Try

    End Sub
    ''' <summary>
    ''' Verbindungsaufbau zur Steuerung!
    ''' </summary>
    Public Sub Connect()
        Try
            If IsNothing(mysocket) Then
                mysocket = Nothing
                mysocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                mysocket.BeginConnect(RemoteEP, New AsyncCallback(AddressOf ConnectCallback), mysocket)
                ' Waits at most one second. Connect can return before the connection is up, so
                ' callers must check IsConnected.
                connectDone.WaitOne(1000)
            Else
                If mysocket.Connected = False Then
                    mysocket.Close()
                    mysocket = Nothing
                    mysocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                    mysocket.BeginConnect(RemoteEP, New AsyncCallback(AddressOf ConnectCallback), mysocket)
                    connectDone.WaitOne(1000)
                ElseIf mysocket.Connected = True Then
                    ' An open connection is closed and rebuilt, so every Connect starts a fresh
                    ' session.
                    mysocket.Close()
                    mysocket = Nothing
                    mysocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                    mysocket.BeginConnect(RemoteEP, New AsyncCallback(AddressOf ConnectCallback), mysocket)
                    connectDone.WaitOne(1000)
                End If
            End If

        Catch ex As Exception
            Fehlermeldungen.Add("Connect :  " & ex.Message)
        End Try
    End Sub
    Public Sub ConnectCallback(ByVal ar As IAsyncResult)
        Try
            Dim s As Socket = ar.AsyncState

            ' EndConnect throws on a refused or failed connect. The Catch then shows the link as
            ' down and logs why.
            s.EndConnect(ar)
            ' Set before connectDone is signalled, so a caller woken in Connect already sees True.
            IsConnected = True
            connectDone.Set()
            ' Reading starts as soon as the connection stands, so replies arrive without a
            ' separate Receive call.
            Receive()
            Farbe = Color.Lime
            OK = True
            okzeit = Now
        Catch ex As Exception
            IsConnected = False
            Farbe = Color.Red
            OK = False
            Fehlermeldungen.Add("Connect :  " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Senden von beliebigen Daten
    ''' </summary>
    Public Sub Send(data As String)
        Try

            modKommunikation.form.updateTxtOut(cEnumGerät.Gerät.IND, data, Color.Blue)
            ' Characters outside 0-127 are sent as "?".
            Dim byteData As Byte() = System.Text.Encoding.ASCII.GetBytes(data)

            ' Begin sending the data to the remote device.

            If mysocket.Connected = False Then
                IsConnected = False
                Farbe = Color.Red
            End If

            mysocket.BeginSend(byteData, 0, byteData.Length, SocketFlags.None, AsyncCBSend, mysocket)
            ' Waits at most 500 ms for SendCallback. Send then returns whether or not the bytes
            ' went out.
            sendDone.WaitOne(500)
            Wait.Set()
        Catch ex As Exception
            Fehlermeldungen.Add("Send :  " & ex.Message)
        End Try
    End Sub
    Private Sub SendCallback(ar As IAsyncResult)
        Try
            ' Retrieve the socket from the state object.
            Dim s As Socket = ar.AsyncState

            ' Complete sending the data to the remote device.
            Dim sent As Integer = s.EndSend(ar)

            ' Signal that all bytes have been sent.
            sendDone.Set()

        Catch e As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Steuerg zum lesen der Daten
    ''' </summary>
    Public Sub Receive()
        Try
            ' A read is posted only when none is pending, so Send_Protokoll does not post a
            ' second read beside the one that is always armed; the lock keeps the callback's
            ' re-arm and Send_Protokoll from both posting. The callback ends the read on the
            ' socket it was posted on.
            SyncLock buffer
                If IsNothing(receiveResult) OrElse receiveResult.IsCompleted Then
                    receiveResult = mysocket.BeginReceive(buffer, 0, 1024, SocketFlags.None, AsyncCB, mysocket)
                End If
            End SyncLock

        Catch ex As Exception
        End Try
    End Sub

    Private Sub ReceiveCallback(ar As IAsyncResult)
        Try

            Dim bytesRead As Integer
            ' Read data from the remote device.
            bytesRead = CType(ar.AsyncState, Socket).EndReceive(ar)
            ' Each received byte becomes one character. Socket_Receive holds only this read.
            Socket_Receive = ""
            For i = 0 To bytesRead - 1
                Socket_Receive &= Chr(buffer(i))
            Next

            ' Reading is re-armed before evaluation, so incoming data is not held up by the
            ' display update. A read of 0 bytes means the indicator closed the link, so it is not
            ' re-armed.
            If bytesRead > 0 Then Receive()
            ' Passes the text of this read alone.
            Auswerten(Socket_Receive)


        Catch e As Exception
            Fehlermeldungen.Add("Receive Callback")
        End Try
    End Sub
    Enum RW
        Read
        Write
    End Enum

#Region "Leserichtung: Ind -> HMI"
    Private WithEvents okTimer As Timers.Timer
    Private WithEvents ResetTimer As Timers.Timer
    Public Property OK As Boolean

    Public Event Input(nr As List(Of Integer))
#End Region
    Public Sub Auswerten(val As String)
        Rohdaten = val
        modKommunikation.form.updateTxtOut(cEnumGerät.Gerät.IND, val, Color.Black)
    End Sub
#Region "Leserichtung HMI > Ind"


    Public Sub Send_Protokoll()
        ' "P" asks the indicator for its data record, and Auswerten shows the reply.
        Send("P")
        Receive()
    End Sub


#End Region

#Region "Verbindung"

    Public Property Farbe As Color

#End Region

End Class
