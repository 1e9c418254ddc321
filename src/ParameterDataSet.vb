Imports System.Configuration
Imports System.Data.Common

''' <summary>
''' The tables of Parameter.mdb: one per device type, each holding that device's settings.
''' </summary>
Public Class ParameterDataSet
    Inherits DataSet

    ''' <summary>
    ''' A settings table named after its Access table, with the columns the program reads.
    ''' </summary>
    Public MustInherit Class ParameterTable
        Inherits DataTable

        ''' <summary>
        ''' Every table gets IP as String and Port as Integer first, then one String column per
        ''' extra name in the given order; GCU73, for example, ends up with IP, Port and Kennung,
        ''' while IND560 and FAZ_5 pass no extra names and keep only IP and Port.
        ''' </summary>
        Protected Sub New(tabelle As String, ParamArray spalten() As String)
            MyBase.New(tabelle)
            ' Fill matches query columns to these by name, so the names must equal the Access
            ' column names; any further column of the Access table is added by Fill with the type
            ' the provider reports.
            Columns.Add("IP", GetType(String))
            Columns.Add("Port", GetType(Integer))
            For Each spalte As String In spalten
                Columns.Add(spalte, GetType(String))
            Next
        End Sub
    End Class

    Public Class GCU73DataTable
        Inherits ParameterTable
        Public Sub New()
            MyBase.New("GCU73", "Kennung")
        End Sub
    End Class

    ''' <summary>
    ''' The Access table name GCU64-50 contains a hyphen, which is why the adapter query puts every
    ''' table name in brackets.
    ''' </summary>
    Public Class _GCU64_50DataTable
        Inherits ParameterTable
        Public Sub New()
            MyBase.New("GCU64-50", "Kennung")
        End Sub
    End Class

    Public Class KL60DataTable
        Inherits ParameterTable
        Public Sub New()
            MyBase.New("KL60", "Kennung")
        End Sub
    End Class

    Public Class IND560DataTable
        Inherits ParameterTable
        Public Sub New()
            MyBase.New("IND560")
        End Sub
    End Class

    Public Class FAZ_5DataTable
        Inherits ParameterTable
        Public Sub New()
            MyBase.New("FAZ_5")
        End Sub
    End Class

    Public Class FAZ_15DataTable
        Inherits ParameterTable
        Public Sub New()
            MyBase.New("FAZ_15", "Kennung")
        End Sub
    End Class

    Public Class FAZ_MettlerDataTable
        Inherits ParameterTable
        Public Sub New()
            ' Of the tables with an extra column, this is the only one whose extra column is
            ' Adresse instead of Kennung.
            MyBase.New("FAZ_Mettler", "Adresse")
        End Sub
    End Class
End Class

Namespace ParameterDataSetTableAdapters

    ''' <summary>
    ''' Reads one table of Parameter.mdb through the provider that the connection string entry
    ''' "Parameter" of the exe's config names (the Jet provider System.Data.OleDb on Windows).
    ''' </summary>
    Public MustInherit Class ParameterTableAdapter
        ''' <summary>
        ''' Evaluated during every adapter's construction: the provider is looked up from the
        ''' ProviderName of the config entry Parameter, so an absent entry or an unregistered
        ''' provider makes the constructor throw.
        ''' </summary>
        Private ReadOnly Factory As DbProviderFactory = DbProviderFactories.GetFactory(ConfigurationManager.ConnectionStrings("Parameter").ProviderName)
        Private ReadOnly Tabelle As String

        ''' <summary>
        ''' Created once per adapter and kept for its lifetime; a connection fresh from the factory
        ''' has no connection string, so one has to be assigned through this property before Fill.
        ''' Fill itself opens a closed connection and closes it again.
        ''' </summary>
        Public ReadOnly Property Connection As DbConnection = Factory.CreateConnection()

        Protected Sub New(tabelle As String)
            Me.Tabelle = tabelle
        End Sub

        ''' <summary>
        ''' Each call builds and disposes its own data adapter and returns the number of rows added.
        ''' The ParameterTable classes declare no primary key, so filling the same table twice
        ''' appends every row a second time instead of replacing it.
        ''' </summary>
        Public Function Fill(dataTable As DataTable) As Integer
            Using adapter As DbDataAdapter = Factory.CreateDataAdapter()
                adapter.SelectCommand = Connection.CreateCommand()
                adapter.SelectCommand.CommandText = "SELECT * FROM [" & Tabelle & "]"
                Return adapter.Fill(dataTable)
            End Using
        End Function
    End Class

    Public Class GCU73TableAdapter
        Inherits ParameterTableAdapter
        Public Sub New()
            MyBase.New("GCU73")
        End Sub
    End Class

    Public Class GCU64_50TableAdapter
        Inherits ParameterTableAdapter
        Public Sub New()
            MyBase.New("GCU64-50")
        End Sub
    End Class

    Public Class KL60TableAdapter
        Inherits ParameterTableAdapter
        Public Sub New()
            MyBase.New("KL60")
        End Sub
    End Class

    Public Class IND560TableAdapter
        Inherits ParameterTableAdapter
        Public Sub New()
            MyBase.New("IND560")
        End Sub
    End Class

    Public Class FAZ_5TableAdapter
        Inherits ParameterTableAdapter
        Public Sub New()
            MyBase.New("FAZ_5")
        End Sub
    End Class

    Public Class FAZ_15TableAdapter
        Inherits ParameterTableAdapter
        Public Sub New()
            MyBase.New("FAZ_15")
        End Sub
    End Class

    Public Class FAZ_MettlerTableAdapter
        Inherits ParameterTableAdapter
        Public Sub New()
            MyBase.New("FAZ_Mettler")
        End Sub
    End Class
End Namespace
