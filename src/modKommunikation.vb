''' <summary>
''' Holds each measuring device's connection settings as shared module state and loads them from the
''' parameter database. Geräte_auslesen fills every device table through the adapters of modTA. It
''' copies the first row's IP and Port, and where present Kennung or Adresse, into the public
''' strings, then binds each table to its BindingSource. The device and serial connection fields are
''' declared here but not assigned.
''' </summary>
Module modKommunikation

    Public IP_GCU73 As String
    Public IP_GCU As String
    Public IP_KL As String
    Public IP_IND As String
    Public IP_FAZ5 As String
    Public IP_FAZ15 As String
    Public IP_FAZMettler As String

    Public Port_GCU73 As String
    Public Port_GCU As String
    Public Port_KL As String
    Public Port_IND As String
    Public Port_FAZ5 As String
    Public Port_FAZ15 As String
    Public Port_FAZMettler As String

    Public Kennung_GCU73 As String
    Public Kennung_GCU As String
    Public Kennung_KL As String
    Public Kennung_FAZ15 As String

    Public Adresse_FAZMettler As String

    Public GCU7_3 As GCU73
    Public GCU64 As GCU
    Public KL As WoehwaMinovatech
    Public Ind_Device As Ind
    Public FAZ5 As LCD
    Public FAZ15 As LCD
    Public form As frmStart
    Public SerConn73 As cSeriell73
    Public SerConn64 As cSeriell64
    Public FAZMettler As LCDMettler


    Public Sub Geräte_auslesen()

        Try

            ' Each Fill reloads its table from the adapter's connection, so
            ' Connectionstring_setzen should run first; if one Fill fails, the later tables are
            ' not filled.
            GCU73TA.Fill(GCU73DT)
            GCUTA.Fill(GCUDT)
            KLTA.Fill(KLDT)
            INDTA.Fill(INDDT)
            FAZ5TA.Fill(FAZ5DT)
            FAZ15TA.Fill(FAZ15DT)
            FAZMettlerTA.Fill(FAZMettlerDT)

            ' Only the first row of each table is read; an empty table makes Rows(0) throw, and a
            ' DBNull IP or Port cannot become a String, so either case ends in the message box
            ' with the later fields unset.
            IP_GCU73 = GCU73DT.Rows(0).Item("IP")
            IP_GCU = GCUDT.Rows(0).Item("IP")
            IP_KL = KLDT.Rows(0).Item("IP")
            IP_IND = INDDT.Rows(0).Item("IP")
            IP_FAZ5 = FAZ5DT.Rows(0).Item("IP")
            IP_FAZ15 = FAZ15DT.Rows(0).Item("IP")
            IP_FAZMettler = FAZMettlerDT.Rows(0).Item("IP")

            Port_GCU73 = GCU73DT.Rows(0).Item("Port")
            Port_GCU = GCUDT.Rows(0).Item("Port")
            Port_KL = KLDT.Rows(0).Item("Port")
            Port_IND = INDDT.Rows(0).Item("Port")
            Port_FAZ5 = FAZ5DT.Rows(0).Item("Port")
            Port_FAZ15 = FAZ15DT.Rows(0).Item("Port")
            Port_FAZMettler = FAZMettlerDT.Rows(0).Item("Port")

            ' A missing Kennung becomes an empty string; IIf evaluates both branches, but reading
            ' a DBNull item does not throw, so this is harmless.
            Kennung_GCU73 = IIf(IsDBNull(GCU73DT.Rows(0).Item("Kennung")) = True, "", GCU73DT.Rows(0).Item("Kennung"))
            Kennung_GCU = IIf(IsDBNull(GCUDT.Rows(0).Item("Kennung")) = True, "", GCUDT.Rows(0).Item("Kennung"))
            Kennung_KL = IIf(IsDBNull(KLDT.Rows(0).Item("Kennung")) = True, "", KLDT.Rows(0).Item("Kennung"))
            Kennung_FAZ15 = IIf(IsDBNull(FAZ15DT.Rows(0).Item("Kennung")) = True, "", FAZ15DT.Rows(0).Item("Kennung"))

            Adresse_FAZMettler = IIf(IsDBNull(FAZMettlerDT.Rows(0).Item("Adresse")) = True, "", FAZMettlerDT.Rows(0).Item("Adresse"))


            GCU73BS.DataSource = GCU73DT
            GCUBS.DataSource = GCUDT
            KLBS.DataSource = KLDT
            INDBS.DataSource = INDDT
            FAZ5BS.DataSource = FAZ5DT
            FAZ15BS.DataSource = FAZ15DT
            FAZMettlerBS.DataSource = FAZMettlerDT


        Catch ex As Exception
            ' The error is only shown, not rethrown, so callers cannot tell whether the settings
            ' were loaded.
            MsgBox(ex.Message)
        End Try

    End Sub

End Module
