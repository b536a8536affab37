' Stand-in for Microsoft ActiveX Data Objects (ADODB), which is Windows COM and is not available here.
' Only the members that the project calls. The work is done through System.Data.Odbc, so an ADO
' connection string such as "Driver=SQLite3;Database=<file>" reaches a real database through unixODBC.
Imports System.Data.Odbc

Public Enum CursorTypeEnum
    adOpenStatic = 3
End Enum

Public Enum LockTypeEnum
    adLockReadOnly = 1
End Enum

Public Enum ObjectStateEnum
    adStateClosed = 0
    adStateOpen = 1
End Enum

Public Class Connection
    Friend Odbc As OdbcConnection

    Public Sub Open(Optional ByVal ConnectionString As String = "", Optional ByVal UserID As String = "", Optional ByVal Password As String = "")
        If Odbc IsNot Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
        Dim cs As New OdbcConnectionStringBuilder(ConnectionString)
        If UserID <> "" Then cs("UID") = UserID
        If Password <> "" Then cs("PWD") = Password
        Dim cn As New OdbcConnection(cs.ConnectionString)
        cn.Open()
        Odbc = cn
    End Sub

    Public ReadOnly Property State As ObjectStateEnum
        Get
            Return If(Odbc Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
        End Get
    End Property

    Public Sub Close()
        Odbc.Close()
        Odbc = Nothing
    End Sub
End Class

''' <summary>
''' Reads the whole result at Open, as a static cursor does, so RecordCount is the real count.
''' </summary>
Public Class Recordset
    Private Tabella As DataTable
    Private Posizione As Integer

    Public Sub Open(ByVal Source As String, ByVal ActiveConnection As Connection, ByVal CursorType As CursorTypeEnum, ByVal LockType As LockTypeEnum)
        If Tabella IsNot Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
        Dim t As New DataTable
        Using da As New OdbcDataAdapter(Source, ActiveConnection.Odbc)
            da.Fill(t)
        End Using
        Tabella = t
        Posizione = 0
    End Sub

    Public ReadOnly Property RecordCount As Integer
        Get
            Return Tabella.Rows.Count
        End Get
    End Property

    Public ReadOnly Property EOF As Boolean
        Get
            Return Posizione >= Tabella.Rows.Count
        End Get
    End Property

    Public Sub MoveFirst()
        Posizione = 0
    End Sub

    Public Sub MoveNext()
        If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
        Posizione += 1
    End Sub

    Public ReadOnly Property Fields As Fields
        Get
            Return New Fields(Me)
        End Get
    End Property

    Friend Function Valore(ByVal Nome As String) As Object
        If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
        If Not Tabella.Columns.Contains(Nome) Then Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal: " & Nome)
        Return Tabella.Rows(Posizione)(Nome)
    End Function

    Public Sub Close()
        Tabella = Nothing
    End Sub
End Class

Public Class Fields
    Private ReadOnly Origine As Recordset

    Friend Sub New(ByVal rs As Recordset)
        Origine = rs
    End Sub

    Default Public ReadOnly Property Item(ByVal Nome As String) As Field
        Get
            Return New Field(Origine, Nome)
        End Get
    End Property
End Class

Public Class Field
    Private ReadOnly Origine As Recordset
    Private ReadOnly Nome As String

    Friend Sub New(ByVal rs As Recordset, ByVal Nome As String)
        Origine = rs
        Me.Nome = Nome
    End Sub

    Public ReadOnly Property Value As Object
        Get
            Return Origine.Valore(Nome)
        End Get
    End Property
End Class
