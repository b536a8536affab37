' Stand-in for Telerik's RadGridView: a read-only DataGridView inside a panel, with the members the
' project uses.

Public Class RadGridView
    Inherits Panel
    Implements ISupportInitialize

    Private ReadOnly Griglia As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False}
    Public ReadOnly Property MasterTemplate As GridViewTemplate
    Public ReadOnly Property Columns As New List(Of GridViewDataColumn)
    Public Event CellDoubleClick As GridViewCellEventHandler

    Public Sub New()
        MasterTemplate = New GridViewTemplate(Griglia)
        Controls.Add(Griglia)
        AddHandler Griglia.CellDoubleClick, Sub(s, e)
                                                Dim riga As GridViewRowInfo = New GridViewTableHeaderRowInfo
                                                If e.RowIndex >= 0 Then riga = New GridViewDataRowInfo(CType(Griglia.Rows(e.RowIndex).DataBoundItem, DataRowView).Row)
                                                RaiseEvent CellDoubleClick(Me, New GridViewCellEventArgs(riga))
                                            End Sub
        AddHandler Griglia.CellFormatting, Sub(s, e)
                                               Dim formato = Columns(e.ColumnIndex).FormatString
                                               If formato <> "" AndAlso e.Value IsNot Nothing Then e.Value = String.Format(formato, e.Value) : e.FormattingApplied = True
                                           End Sub
    End Sub

    ''' <summary>Binds the data and makes one column for each of its fields.</summary>
    Public Property DataSource As Object
        Get
            Return Griglia.DataSource
        End Get
        Set(ByVal value As Object)
            Griglia.DataSource = value
            Columns.Clear()
            For Each c As DataGridViewColumn In Griglia.Columns
                Columns.Add(New GridViewDataColumn(c))
            Next
        End Set
    End Property

    Public Sub SuspendUpdate()
        Griglia.SuspendLayout()
    End Sub

    Public Sub ResumeUpdate()
        Griglia.ResumeLayout()
    End Sub

    Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
    End Sub
End Class

Public Class GridViewTemplate
    Implements ISupportInitialize

    Private ReadOnly Griglia As DataGridView
    Public Property EnableFiltering As Boolean
    Public Property EnableGrouping As Boolean
    Public Property ShowGroupedColumns As Boolean
    Public Property ViewDefinition As TableViewDefinition

    Friend Sub New(ByVal griglia As DataGridView)
        Me.Griglia = griglia
    End Sub

    Public Property AllowAddNewRow As Boolean
        Get
            Return Griglia.AllowUserToAddRows
        End Get
        Set(ByVal value As Boolean)
            Griglia.AllowUserToAddRows = value
        End Set
    End Property

    Public Property AllowDeleteRow As Boolean
        Get
            Return Griglia.AllowUserToDeleteRows
        End Get
        Set(ByVal value As Boolean)
            Griglia.AllowUserToDeleteRows = value
        End Set
    End Property

    Public Property AllowEditRow As Boolean
        Get
            Return Not Griglia.ReadOnly
        End Get
        Set(ByVal value As Boolean)
            Griglia.ReadOnly = Not value
        End Set
    End Property

    Public Property EnableAlternatingRowColor As Boolean
        Get
            Return Not Griglia.AlternatingRowsDefaultCellStyle.BackColor.IsEmpty
        End Get
        Set(ByVal value As Boolean)
            Griglia.AlternatingRowsDefaultCellStyle.BackColor = If(value, Color.AliceBlue, Color.Empty)
        End Set
    End Property

    Public Sub BestFitColumns()
        Griglia.AutoResizeColumns()
    End Sub

    Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
    End Sub
End Class

Public Class GridViewDataColumn
    Private ReadOnly Colonna As DataGridViewColumn
    Public Property FormatString As String = ""

    Friend Sub New(ByVal colonna As DataGridViewColumn)
        Me.Colonna = colonna
    End Sub

    Public ReadOnly Property FieldName As String
        Get
            Return Colonna.DataPropertyName
        End Get
    End Property

    Public Property HeaderText As String
        Get
            Return Colonna.HeaderText
        End Get
        Set(ByVal value As String)
            Colonna.HeaderText = value
        End Set
    End Property
End Class

Public Delegate Sub GridViewCellEventHandler(ByVal sender As Object, ByVal e As GridViewCellEventArgs)

Public Class GridViewCellEventArgs
    Inherits EventArgs

    Public ReadOnly Property Row As GridViewRowInfo

    Public Sub New(ByVal row As GridViewRowInfo)
        Me.Row = row
    End Sub
End Class

Public MustInherit Class GridViewRowInfo
End Class

Public Class GridViewTableHeaderRowInfo
    Inherits GridViewRowInfo
End Class

Public Class GridViewDataRowInfo
    Inherits GridViewRowInfo

    Private ReadOnly Riga As DataRow

    Public Sub New(ByVal riga As DataRow)
        Me.Riga = riga
    End Sub

    Public ReadOnly Property Cells(ByVal nome As String) As GridViewCellInfo
        Get
            Return New GridViewCellInfo(Riga(nome))
        End Get
    End Property
End Class

Public Class GridViewCellInfo
    Public ReadOnly Property Value As Object

    Public Sub New(ByVal valore As Object)
        Value = valore
    End Sub
End Class
