' Stand-in for the ERP framework's catalogue database access (clsConnDB, clsConnRS): the catalogue's
' article database is an SQLite file, reached through Mono.Data.Sqlite. The record set runs the given query,
' and Update writes the current row back through the provider's command builder (values as parameters).
Imports Mono.Data.Sqlite

Namespace ALVEDOR.Basics.bnNETDbConn
    Public Class clsConnDB
        Implements IDisposable

        Public Enum enumOpenType
            Access
            SQL
        End Enum

        Private _verbindung As SqliteConnection
        Public ReadOnly Property OpenType As enumOpenType

        Friend ReadOnly Property Verbindung As SqliteConnection
            Get
                Return _verbindung
            End Get
        End Property

        ''' <summary>Opens the database file at the catalogue's path; a relative path lies under AppPath.</summary>
        Public Sub OpenDatabase(pfad As String)
            _OpenType = If(pfad.StartsWith("SQL", StringComparison.OrdinalIgnoreCase), enumOpenType.SQL, enumOpenType.Access)
            Dim datei = Path.Combine(ALVEDOR.Common.bnNETBasis.clsBnNETInit.AppPath, pfad)
            If Not File.Exists(datei) Then Throw New FileNotFoundException("Die Artikeldatenbank wurde nicht gefunden: " & datei, datei)
            _verbindung = New SqliteConnection("Data Source=" & datei & ";Version=3")
            _verbindung.Open()
        End Sub

        Public Sub ExecuteSQL(anweisung As String)
            Using befehl As New SqliteCommand(anweisung, _verbindung)
                befehl.ExecuteNonQuery()
            End Using
        End Sub

        Public Sub CloseDatabase()
            If _verbindung IsNot Nothing Then _verbindung.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If _verbindung IsNot Nothing Then _verbindung.Dispose()
            _verbindung = Nothing
        End Sub
    End Class

    Public Class clsConnRS
        Implements IDisposable

        Private _adapter As SqliteDataAdapter
        Private _builder As SqliteCommandBuilder
        Private _tabelle As DataTable
        Private _zeile As DataRow

        Public Property Database As clsConnDB

        Public Sub SQL(abfrage As String, name As String)
            _adapter = New SqliteDataAdapter(abfrage, Database.Verbindung)
            _builder = New SqliteCommandBuilder(_adapter) With {.ConflictOption = ConflictOption.OverwriteChanges}
            _tabelle = New DataTable(name)
            _adapter.Fill(_tabelle)
            _zeile = Nothing
        End Sub

        Public Sub MoveFirst()
            _zeile = If(_tabelle.Rows.Count > 0, _tabelle.Rows(0), Nothing)
        End Sub

        Public ReadOnly Property RecordCount As Integer
            Get
                Return _tabelle.Rows.Count
            End Get
        End Property

        ''' <summary>A new row, which becomes the current one.</summary>
        Public Sub AddNew()
            _zeile = _tabelle.NewRow
            _tabelle.Rows.Add(_zeile)
        End Sub

        ''' <summary>The first row becomes the current one.</summary>
        Public Sub Edit()
            _zeile = _tabelle.Rows(0)
        End Sub

        ''' <summary>A field of the current row; NULL reads as Nothing.</summary>
        Public Property Field(name As String) As Object
            Get
                Dim wert = _zeile(name)
                Return If(wert Is DBNull.Value, Nothing, wert)
            End Get
            Set(value As Object)
                _zeile(name) = If(value, DBNull.Value)
            End Set
        End Property

        Public Sub Update()
            _adapter.Update(_tabelle)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If _builder IsNot Nothing Then _builder.Dispose()
            If _adapter IsNot Nothing Then _adapter.Dispose()
        End Sub
    End Class
End Namespace
