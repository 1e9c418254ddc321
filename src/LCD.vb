' Drives a display over TCP. Connect opens a fresh socket only when none exists or the old one is
' down, then waits up to 1 s for ConnectCallback, which marks the link connected and sets Farbe to
' Lime. Send reconnects on demand and sends ASCII bytes, blocking up to 500 ms for SendCallback.
' The two Write overloads build frames for the device and pass them to Send and to the form's
' output log: four digit bytes for a number, or an STX/ETX text line for one of four addresses.
Imports System.Net.Sockets

Public Class LCD
    Private mysocket As Socket
    Private RemoteEP As System.Net.IPEndPoint
    ''' <summary>
    ''' Only a successful ConnectCallback sets this, so after a failed or slow connect, Connect
    ''' returns after 1 s with IsConnected unchanged.
    ''' </summary>
    Private connectDone As New System.Threading.AutoResetEvent(False)
    Private sendDone As New System.Threading.AutoResetEvent(False)


    Private buffer(1024) As Byte
    Private state As Object
    Property IsConnected As Boolean

    Private AsyncCBSend As AsyncCallback = AddressOf Me.SendCallback
    Private Wait As New System.Threading.AutoResetEvent(True)
    Private receiveDone As New System.Threading.AutoResetEvent(False)

    Property IP As String
    Property Port As Integer
    Property Nummer As Integer

    Sub New(_IP As String, _Port As Integer)
        Try
            IP = _IP
            Port = _Port
            ' Farbe stays red until a connect succeeds; each Connect call sets it back to red
            ' first.
            Farbe = Color.Red
            RemoteEP = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(_IP), _Port)
        Catch ex As Exception
        End Try
    End Sub


    Public Sub Close()
        Try
            If Not IsNothing(mysocket) Then
                If mysocket.Connected Then
                    mysocket.Shutdown(SocketShutdown.Both)
                    mysocket.Close()
                    IsConnected = False

                End If
            End If

        Catch ex As Exception

        Finally
            ' This runs even when the socket was never connected, so a pending socket is released
            ' too; IsConnected is cleared only in the connected branch.
            mysocket?.Close()
        End Try
    End Sub

    Public Sub Connect()
        Try
            Farbe = Color.Red
            ' A socket that is still connected is kept, so repeated Connect calls do not drop a
            ' working link.
            If IsNothing(mysocket) Then
                mysocket = Nothing
                mysocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                mysocket.BeginConnect(RemoteEP, New AsyncCallback(AddressOf ConnectCallback), mysocket)
                connectDone.WaitOne(1000)
            Else
                If mysocket.Connected = False Then
                    mysocket.Close()
                    mysocket = Nothing
                    mysocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                    mysocket.BeginConnect(RemoteEP, New AsyncCallback(AddressOf ConnectCallback), mysocket)
                    connectDone.WaitOne(1000)
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    Public Sub ConnectCallback(ByVal ar As IAsyncResult)
        Try
            Dim s As Socket = ar.AsyncState
            ' EndConnect throws on a refused or failed connect; the empty Catch then leaves
            ' IsConnected and the red Farbe as they were.
            s.EndConnect(ar)
            IsConnected = True
            connectDone.Set()
            Farbe = Color.Lime
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Send(data As String)
        Try
            If IsNothing(mysocket) OrElse mysocket.Connected = False Then
                ' Connect waits up to 1 s, then 100 ms more, also when Connect was never called.
                ' If the socket is still not connected, the data is dropped without notice.
                Connect()
                Threading.Thread.Sleep(100)
            End If
            Dim byteData As Byte() = System.Text.Encoding.ASCII.GetBytes(data)
            ' Begin sending the data to the remote device.
            If mysocket.Connected = True Then
                mysocket.BeginSend(byteData, 0, byteData.Length, SocketFlags.None, AsyncCBSend, mysocket)
                ' On a 500 ms timeout Send returns anyway, and the send may still complete later.
                sendDone.WaitOne(500)

                Wait.Set()
            End If

        Catch ex As Exception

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

    Public Sub Write(wert As Double)
        ' Two decimals, padded to at least five characters: with a comma separator, 3.5 gives
        ' "03,50" and pos 2.
        Dim zahl As String = wert.ToString("0.00").PadLeft(5, "0"c)
        Dim pos As Integer
        pos = zahl.IndexOf(",")
        Dim byte1, byte2, byte3, byte4 As String
        ' Each byte is a hex pair of position and digit, so "03,50" gives &h40, &h33, &h25, &h10
        ' (64, 51, 37, 16). Only the two digits before the comma are used, so for 123.45 the
        ' hundreds digit is not sent.
        byte1 = "4" & zahl.Substring(pos - 2, 1)
        byte2 = "3" & zahl.Substring(pos - 1, 1)
        byte3 = "2" & zahl.Substring(pos + 1, 1)
        byte4 = "1" & zahl.Substring(pos + 2, 1)

        Dim _b1, _b2, _b3, _b4 As Integer
        _b1 = CInt(Val("&h" & byte1))
        _b2 = CInt(Val("&h" & byte2))
        _b3 = CInt(Val("&h" & byte3))
        _b4 = CInt(Val("&h" & byte4))

        ' The high nibble is 1 to 4 and the low nibble a digit, so each value is at most 73 and
        ' the ASCII encoding in Send keeps it as one byte.
        Send(Chr(_b1) & Chr(_b2) & Chr(_b3) & Chr(_b4))
        frmStart.updateTxtOut(cEnumGerät.Gerät.FAZ5, Chr(_b1) & Chr(_b2) & Chr(_b3) & Chr(_b4), Color.Blue)
    End Sub

    Property Farbe As Color
    ''' <summary>
    ''' These are the frame markers and the four address codes, 12 to 15, which Write selects by
    ''' Adresse "0" to "3".
    ''' </summary>
    Dim STX As String = Chr(2)
    Dim ETX As String = Chr(3)
    Dim AD1 As String = Chr(12)
    Dim AD2 As String = Chr(13)
    Dim AD3 As String = Chr(14)
    Dim AD4 As String = Chr(15)

    Public Sub Write(Adresse As String, val As String)
        Select Case Adresse

            Case "0"
                ' The frame is STX, ">", the address, "@", the text padded to 15 characters, a
                ' space and ETX: 21 characters when val has at most 15. Longer text is not cut,
                ' and an Adresse other than "0" to "3" sends nothing.
                Send(STX & ">" & AD1 & "@" & val.PadRight(15, " "c) & " " & ETX)
                frmStart.updateTxtOut(cEnumGerät.Gerät.FAZ15, STX & ">" & AD1 & "@" & val.PadRight(15, " "c) & " " & ETX, Color.Blue)
            Case "1"
                Send(STX & ">" & AD2 & "@" & val.PadRight(15, " "c) & " " & ETX)
                frmStart.updateTxtOut(cEnumGerät.Gerät.FAZ15, STX & ">" & AD2 & "@" & val.PadRight(15, " "c) & " " & ETX, Color.Blue)
            Case "2"
                Send(STX & ">" & AD3 & "@" & val.PadRight(15, " "c) & " " & ETX)
                frmStart.updateTxtOut(cEnumGerät.Gerät.FAZ15, STX & ">" & AD3 & "@" & val.PadRight(15, " "c) & " " & ETX, Color.Blue)
            Case "3"
                Send(STX & ">" & AD4 & "@" & val.PadRight(15, " "c) & " " & ETX)
                frmStart.updateTxtOut(cEnumGerät.Gerät.FAZ15, STX & ">" & AD4 & "@" & val.PadRight(15, " "c) & " " & ETX, Color.Blue)
        End Select

    End Sub


End Class
