''' <summary>
''' Client for the FAZ Mettler display: LCD's link, with the display's address before every text.
''' </summary>
Public Class LCDMettler
    Inherits LCD

    Private Adresse As String

    Sub New(_IP As String, _Port As Integer, _Adresse As String)
        MyBase.New(_IP, _Port)
        Adresse = _Adresse
    End Sub

    ''' <summary>
    ''' Frame layout is STX, address, text, ETX.
    ''' </summary>
    Public Overloads Sub Write(val As String)
        Dim frame As String = Chr(2) & Adresse & val & Chr(3)
        Send(frame)
        frmStart.updateTxtOut(cEnumGerät.Gerät.FAZMettler, frame, Color.Blue)
    End Sub
End Class
