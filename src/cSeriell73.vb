Imports System.IO.Ports
''' <summary>
''' One serial connection to a GCU73 controller. Received and sent text goes to the main window
''' output, and the port state is polled once per second.
''' </summary>
Public Class cSeriell73

    'Serielle Schnittstelle über den Port und baudrate
    Private Baud As Integer
    ''' <summary>
    ''' The constructor maps only Even, None and Odd to a port parity.
    ''' </summary>
    Private paritaet As cEnumGCU73.Parität
    Private datenbit As Integer
    Private comport As Integer
    ''' <summary>
    ''' Controller identifier. Add_Abfrage passes it as text into every query, e.g. 5 becomes "5".
    ''' </summary>
    Private Kennung As Integer

    ''' <summary>
    ''' Ein COM-Port Element wird deklariert
    ''' </summary>
    Private WithEvents com As SerialPort

    ''' <summary>
    ''' Timer der die Verbindung zum COM Port überprüft
    ''' </summary>
    Private WithEvents tmrVerbindung As Timer = New Timer

    ''' <summary>
    ''' Jedesmal wenn die Verbindung über True-Wert etabliert ist,
    ''' wird der Zustand der Verbindung aktuallisiert auf eine Variable welche hier abgerufen werden kann.
    ''' </summary>
    ''' <value>Connected is True when connection established.</value>
    Public Property IsConnected As Boolean

    Private order As corderGCU73

    ''' <summary>
    ''' Art der Kommunikation mit dem GCU
    ''' welches Protokoll wird genutzt zum übertragen der Gewichtswerte
    ''' </summary>
    Public Property prot As cEnumGCU73.GCU73_Protokolle

    ''' <summary>
    ''' Puffer aller ankommenden Bytes per Data-Receive Event
    ''' über DataReceived(Receiving Data.) eventhandler
    ''' </summary>
    Public Property Buffer_Receive As String

    ''' <summary>
    ''' Das daraus bearbeitete Gewicht, ist der pure Gewichtswert ohne Hex-Zeichen
    ''' </summary>
    Public Property Gewicht As Integer

    ''' <summary>
    ''' Nicht weiter alterierter Gewichtswert, nur beschnitten auf unnötige Stellen.
    ''' </summary>
    Public Property RawData As String

    ''' <summary>
    ''' Wenn das freigegebene Empfangenereignis mit der empfangenen Nachricht eingetroffen ist
    ''' wird es von der Sub Auswerten bereit gestellt.
    ''' </summary>
    ''' <param name="Gewicht">Das Gewicht</param>
    ''' <param name="Raw">Datenstring vom GCU</param>
    Public Event Empfangen(Gewicht As Integer, Raw As String)

    ''' <summary>
    ''' Event trifft immer ein, wenn irgendwas vom GCU kommt, es sind 
    ''' die Rohdaten die via eventhandler angebunden werden zb. an DataBinding
    ''' </summary>
    ''' <param name="Raw">Der rohe Datenstring</param>
    ''' <remarks>Wird auch als Echo genutzt um Sendebefehle zu senden </remarks>
    Public Event EmpfangenRoh(Raw As String)
    ''' <summary>
    ''' Öffnet serielle Verbindung - Eigenschaften der Schnittstelle werden hier definiert!!
    ''' </summary>
    Public Sub New(_comport As Integer, _Baud As Integer, _parity As cEnumGCU73.Parität, _bit As Integer, _Kennung As Integer)
        ' Any error here is shown in a message box and does not reach the caller.
        Try
            Baud = _Baud
            paritaet = _parity
            datenbit = _bit
            comport = _comport
            Kennung = _Kennung
            Select Case paritaet
                Case cEnumGCU73.Parität.Even
                    ' The port name is built from the number, e.g. comport 4 gives "COM4". The
                    ' port is only created here; Connect opens it.
                    com = New SerialPort("COM" & comport.ToString(), Baud, Parity.Even, datenbit)
                Case cEnumGCU73.Parität.None
                    com = New SerialPort("COM" & comport.ToString(), Baud, Parity.None, datenbit)
                Case cEnumGCU73.Parität.Odd
                    com = New SerialPort("COM" & comport.ToString(), Baud, Parity.Odd, datenbit)
            End Select

            ' IsConnected can lag the real port state by up to this interval.
            tmrVerbindung.Interval = 1000 'jede Sekunde!
            tmrVerbindung.Start()

        Catch ex As Exception
            MsgBox(ex.Message) 'Wenn das Gerät nicht mehr online dran kamm
        End Try
    End Sub

    ''' <summary>
    ''' Verbindung zur VWG herstellen
    ''' </summary>
    Public Sub Connect()
        Try
            com.Open()
            ' Runs only after Open succeeded. If Open throws, this timer is not started.
            frmStart.Timer1.Start()
        Catch ex As Exception
            MsgBox(ex.Message) 'COM-Port nicht erreichbar!
        End Try
    End Sub

    ''' <summary>
    ''' Hier wird gesendet, empfagen quittiert und auf den buffer geschrieben.
    ''' </summary>
    Private Sub com_DataReceived(sender As Object, e As SerialDataReceivedEventArgs) _
    Handles com.DataReceived
        Try
            Dim locScales As String 'readexisting
            ' ReadExisting returns whatever is buffered at that moment, so one reply can arrive
            ' split across several calls.
            locScales = com.ReadExisting()
            ' SerialPort raises DataReceived on a secondary thread, so EmpfangenRoh handlers run
            ' on that thread. They see the text before it is written to the window.
            RaiseEvent EmpfangenRoh(locScales)
            Receive_GCU(locScales)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Verarbeitung der Daten
    ''' </summary>
    Public Sub Receive_GCU(ByVal locresponse As String)
        Try
            With form

                ' Received text is shown in black and sent text in blue (see Send).
                .updateTxtOut(cEnumGerät.Gerät.GCU73, locresponse, Color.Black)
            End With
            ' The reply is gathered in Buffer_Receive until auswerten finds a whole one.
            Buffer_Receive &= locresponse
            auswerten(Buffer_Receive)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Senden an die Schnittstelle Generischer Repeater-Serial-Befehle
    ''' </summary>
    Public Sub Send(data As String)
        Try
            ' The text is echoed only after Write returns, so text that failed to send is not
            ' shown as sent.
            com.Write(data)
            form.updateTxtOut(cEnumGerät.Gerät.GCU73, data, Color.Blue)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Verbindung zur Waage trennen
    ''' </summary>
    Public Sub Close()
        Try
            com.Close()
        Catch ex As Exception
            MsgBox(ex.Message) 'COM-Port nicht erreichbar evtl getrennt
        End Try
    End Sub

    ''' <summary>
    ''' Überprüft ob bereits mit der VKG verbunden
    ''' </summary>
    Private Sub tmrVerbindung_Tick(sender As Object, e As EventArgs) Handles tmrVerbindung.Tick
        Try
            ' Every tick copies the current IsOpen value into IsConnected.
            Select Case com.IsOpen
                Case Is = False
                    IsConnected = False
                Case True
                    IsConnected = True
            End Select
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Befehl, Protokoll übertragen
    ''' globale Variable wird geändert damit das Protokoll von der aktuell 
    ''' gewählten Schnittstelle aus auch gesendet wird.
    ''' </summary>
    Public Sub Add_Abfrage(protokoll As cEnumGCU73.GCU73_Protokolle)
        Try

            Me.order = New corderGCU73(CStr(Me.Kennung), protokoll, False)

            Send(order.Order)

            ' Send handles its own errors, so prot changes even when the write failed.
            prot = protokoll

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Auswerten von bestimmten Ereignissen bei bestimmten Daten
    ''' Hex-Daten in Strings bearbeiten und abfangen von Gewichtsdaten.
    ''' </summary>
    Private Sub auswerten(ByVal locempfang As String)
        Try
            ' Only replies of exactly 26 or 64 characters carry a weight. Other lengths leave
            ' Gewicht, RawData and Buffer_Receive unchanged.
            Select Case locempfang.Length
                ' In a 26-character reply the weight is characters 13 to 18, e.g. "000480" there
                ' gives 480. CInt throws on non-numeric text, which ends in the message box
                ' without raising Empfangen.
                Case 26
                    'Gewicht bereitstellen für Datenbindung
                    Me.Gewicht = CInt(locempfang.Substring(12, 6))
                    'RawData für Datenbindung bereitstellen
                    Me.RawData = locempfang
                    RaiseEvent Empfangen(Me.Gewicht, Me.RawData)
                    ' Buffer_Receive is cleared only after all Empfangen handlers have returned.
                    Buffer_Receive = ""
                ' In a 64-character reply the weight is the eight characters 24 to 31.
                Case 64
                    'Gleich alles in einem Aufwasch machen denn das hier ist
                    'ein Einzelabruf.
                    Me.Gewicht = CInt(locempfang.Substring(23, 8))
                    'RawData für Datenbindung bereitstellen
                    Me.RawData = locempfang
                    RaiseEvent Empfangen(Me.Gewicht, Me.RawData)
                    Buffer_Receive = ""
            End Select

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
