''' <summary>
''' Owns the shared data-access objects for the device parameter tables: one table adapter, one
''' DataTable and one BindingSource per device, created when the module is first used.
''' Connectionstring_setzen points every adapter at Parameter.mdb in the application's startup
''' folder through the Jet OLE DB provider. It should run before Geräte_auslesen fills the tables
''' and binds them.
''' </summary>
Module modTA

    ''' <summary>
    ''' A provider prefix ending in Data Source=; a database path is appended to it to form the full
    ''' connection string.
    ''' </summary>
    Public OLEDBTreiber As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="

    Public GCU73TA As ParameterDataSetTableAdapters.GCU73TableAdapter = New ParameterDataSetTableAdapters.GCU73TableAdapter
    Public GCUTA As ParameterDataSetTableAdapters.GCU64_50TableAdapter = New ParameterDataSetTableAdapters.GCU64_50TableAdapter
    Public KLTA As ParameterDataSetTableAdapters.KL60TableAdapter = New ParameterDataSetTableAdapters.KL60TableAdapter
    Public INDTA As ParameterDataSetTableAdapters.IND560TableAdapter = New ParameterDataSetTableAdapters.IND560TableAdapter
    Public FAZ5TA As ParameterDataSetTableAdapters.FAZ_5TableAdapter = New ParameterDataSetTableAdapters.FAZ_5TableAdapter
    Public FAZ15TA As ParameterDataSetTableAdapters.FAZ_15TableAdapter = New ParameterDataSetTableAdapters.FAZ_15TableAdapter
    Public FAZMettlerTA As ParameterDataSetTableAdapters.FAZ_MettlerTableAdapter = New ParameterDataSetTableAdapters.FAZ_MettlerTableAdapter


    ''' <summary>
    ''' Geräte_auslesen fills these tables, and they then stay in memory as the data behind the
    ''' BindingSources below.
    ''' </summary>
    Public GCU73DT As ParameterDataSet.GCU73DataTable = New ParameterDataSet.GCU73DataTable
    Public GCUDT As ParameterDataSet._GCU64_50DataTable = New ParameterDataSet._GCU64_50DataTable
    Public KLDT As ParameterDataSet.KL60DataTable = New ParameterDataSet.KL60DataTable
    Public INDDT As ParameterDataSet.IND560DataTable = New ParameterDataSet.IND560DataTable
    Public FAZ5DT As ParameterDataSet.FAZ_5DataTable = New ParameterDataSet.FAZ_5DataTable
    Public FAZ15DT As ParameterDataSet.FAZ_15DataTable = New ParameterDataSet.FAZ_15DataTable
    Public FAZMettlerDT As ParameterDataSet.FAZ_MettlerDataTable = New ParameterDataSet.FAZ_MettlerDataTable


    ''' <summary>
    ''' Each BindingSource gets its DataTable as DataSource in Geräte_auslesen and has none until
    ''' then.
    ''' </summary>
    Public GCU73BS As New BindingSource
    Public GCUBS As New BindingSource
    Public KLBS As New BindingSource
    Public INDBS As New BindingSource
    Public FAZ5BS As New BindingSource
    Public FAZ15BS As New BindingSource
    Public FAZMettlerBS As New BindingSource


    Public Sub Connectionstring_setzen()
        ' Each adapter has its own connection, so all seven get the same string; with a startup
        ' path of C:\App, the data source becomes C:\App\Parameter.mdb.
        GCU73TA.Connection.ConnectionString = OLEDBTreiber & Application.StartupPath & "\Parameter.mdb"
        GCUTA.Connection.ConnectionString = OLEDBTreiber & Application.StartupPath & "\Parameter.mdb"
        KLTA.Connection.ConnectionString = OLEDBTreiber & Application.StartupPath & "\Parameter.mdb"
        INDTA.Connection.ConnectionString = OLEDBTreiber & Application.StartupPath & "\Parameter.mdb"
        FAZ5TA.Connection.ConnectionString = OLEDBTreiber & Application.StartupPath & "\Parameter.mdb"
        FAZ15TA.Connection.ConnectionString = OLEDBTreiber & Application.StartupPath & "\Parameter.mdb"
        FAZMettlerTA.Connection.ConnectionString = OLEDBTreiber & Application.StartupPath & "\Parameter.mdb"
    End Sub
End Module
