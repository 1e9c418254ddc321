Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Geräte_Testprogramm
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A device on a loopback port: records what arrives and answers each read with what the test's
''' function gives for it (Nothing: no answer).
''' </summary>
Friend Class Gegenstelle
    Implements IDisposable

    Public Shared ReadOnly STX As String = Chr(2)
    Public Shared ReadOnly ETX As String = Chr(3)
    Private Shared ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)
    Private ReadOnly listener As New TcpListener(IPAddress.Loopback, 0)
    Private ReadOnly empfangen As New StringBuilder
    Private ReadOnly antwort As Func(Of String, String)
    Private stream As NetworkStream

    Sub New(Optional antwort As Func(Of String, String) = Nothing)
        Me.antwort = antwort
        listener.Start()
        Dim lauf As New Thread(AddressOf Bedienen) With {.IsBackground = True}
        lauf.Start()
        ' The device classes write to the main window through modKommunikation.form.
        If form Is Nothing Then
            form = New frmStart()
            Dim handle As IntPtr = form.Handle
        End If
    End Sub

    ReadOnly Property Port As Integer
        Get
            Return CType(listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    ReadOnly Property Text As String
        Get
            SyncLock empfangen
                Return empfangen.ToString()
            End SyncLock
        End Get
    End Property

    Sub Senden(text As String)
        Dim daten() As Byte = Latin1.GetBytes(text)
        stream.Write(daten, 0, daten.Length)
    End Sub

    Private Sub Bedienen()
        Try
            stream = listener.AcceptTcpClient().GetStream()
            Dim gelesen(1023) As Byte
            Do
                Dim anzahl As Integer = stream.Read(gelesen, 0, gelesen.Length)
                If anzahl = 0 Then Exit Do
                Dim teil As String = Latin1.GetString(gelesen, 0, anzahl)
                SyncLock empfangen
                    empfangen.Append(teil)
                End SyncLock
                Dim antworten As String = antwort?.Invoke(teil)
                If antworten IsNot Nothing Then Senden(antworten)
            Loop
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Waits until the condition holds, at most the given time, and tells whether it held.
    ''' </summary>
    Shared Function Warten(bedingung As Func(Of Boolean), Optional ms As Integer = 5000) As Boolean
        Dim uhr As Stopwatch = Stopwatch.StartNew()
        While Not bedingung()
            If uhr.ElapsedMilliseconds > ms Then Return False
            Thread.Sleep(20)
        End While
        Return True
    End Function

    ''' <summary>
    ''' A 64-character GCU73 frame with the given error code, protocol number and gross weight.
    ''' </summary>
    Shared Function GCU73Rahmen(fehler As String, protokoll As String, brutto As String) As String
        Return "<" & fehler & "00" & "15.12.26" & "10:30" & protokoll & "1" & brutto & "     120" & "    1114" & "kg" & "PT" & "1" & "001" & "00002611" & ">"
    End Function

    Sub Dispose() Implements IDisposable.Dispose
        listener.Stop()
        stream?.Close()
    End Sub
End Class
