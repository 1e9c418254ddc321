Imports System.Drawing
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports Geräte_Testprogramm
Imports Geräte_Testprogramm.ParameterDataSetTableAdapters
Imports Xunit

''' <summary>
''' The main window's start (settings from Parameter.mdb) and its output.
''' </summary>
Public Class FensterTests

    ''' <summary>
    ''' Geräte_auslesen is expected to read every device's address, port and identifier from the
    ''' Parameter.mdb beside the test assembly, and to bind each binding source to its data table.
    ''' </summary>
    <Fact>
    Sub Geräte_auslesen_liest_die_Einstellungen_aus_Parameter_mdb()
        ' This runs before the loop so that the adapters have connection strings built on
        ' Application.StartupPath, which the loop then rewrites.
        Connectionstring_setzen()
        ' Application.StartupPath is the test host's folder; the test's Parameter.mdb lies here.
        Dim hier As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c)
        For Each adapter As ParameterTableAdapter In {GCU73TA, GCUTA, KLTA, INDTA, FAZ5TA, FAZ15TA, FAZMettlerTA}
            ' Replace swaps the host folder for the test output folder. A connection string that
            ' does not contain that folder stays as it is.
            adapter.Connection.ConnectionString = adapter.Connection.ConnectionString.Replace(Application.StartupPath, hier)
        Next
        Geräte_auslesen()
        ' In the test database every device row carries the loopback address, and the ports run
        ' 10001 to 10007 in the order GCU73, GCU, KL, IND, FAZ5, FAZ15, FAZMettler.
        Assert.Equal({"127.0.0.1", "127.0.0.1", "127.0.0.1", "127.0.0.1", "127.0.0.1", "127.0.0.1", "127.0.0.1"},
                     {IP_GCU73, IP_GCU, IP_KL, IP_IND, IP_FAZ5, IP_FAZ15, IP_FAZMettler})
        Assert.Equal({"10001", "10002", "10003", "10004", "10005", "10006", "10007"},
                     {Port_GCU73, Port_GCU, Port_KL, Port_IND, Port_FAZ5, Port_FAZ15, Port_FAZMettler})
        Assert.Equal({"1", "5", "KL1", ""}, {Kennung_GCU73, Kennung_GCU, Kennung_KL, Kennung_FAZ15})
        Assert.Equal("A", Adresse_FAZMettler)
        ' Assert.Same checks reference identity, so the binding source must hold the very data
        ' table instance.
        Assert.Same(GCU73DT, GCU73BS.DataSource)
        Assert.Same(FAZMettlerDT, FAZMettlerBS.DataSource)
    End Sub

    <Fact>
    Sub updateTxtOut_aus_anderem_Thread_in_die_Ausgabe_des_Geräts()
        Using fenster As New frmStart()
            ' The test thread owns the form, and reading Handle creates its window before the
            ' other thread calls into it.
            Dim handle As IntPtr = fenster.Handle
            Dim sender As New Thread(Sub()
                                         fenster.updateTxtOut(cEnumGerät.Gerät.GCU, "05?", Color.Blue)
                                         fenster.updateTxtOut(cEnumGerät.Gerät.GCU, "004560", Color.Black)
                                     End Sub)
            sender.Start()
            ' Join waits for the two calls to return, not for the text to show. The wait below
            ' pumps messages with DoEvents until the text is there.
            sender.Join()
            Assert.True(Gegenstelle.Warten(Function()
                                               Application.DoEvents()
                                               ' 11 characters is "05?" plus its line feed (4) and
                                               ' "004560" plus its line feed (7).
                                               Return fenster.rtbGCU.Text.Length = 11
                                           End Function))
            Assert.Equal("05?" & vbLf & "004560" & vbLf, fenster.rtbGCU.Text)
            fenster.rtbGCU.Select(0, 3)
            Assert.Equal(Color.Blue.ToArgb(), fenster.rtbGCU.SelectionColor.ToArgb())
            ' Characters 4 to 9 are "004560", so each call's color is checked on its own line.
            fenster.rtbGCU.Select(4, 6)
            Assert.Equal(Color.Black.ToArgb(), fenster.rtbGCU.SelectionColor.ToArgb())
            ' The device argument picks the target box, so the GCU73 box gets nothing.
            Assert.Equal("", fenster.rtbGCU73.Text)
        End Using
    End Sub
End Class
