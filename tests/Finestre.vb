Imports System.Data.SqlClient
Imports AlteTor
Imports Telerik.WinControls.UI

''' <summary>
''' Opens part 1's form on the SQL Server stand-in (port from SQLSERVER_PORTA, else 14330), finds
''' its controls by name and pumps messages while the form works.
''' </summary>
Friend Module Finestre
    Public ReadOnly Connessione As String = "Data Source=127.0.0.1," & If(Environment.GetEnvironmentVariable("SQLSERVER_PORTA"), "14330") & ";Connect Timeout=5"

    Sub Attendi(ByVal condizione As Func(Of Boolean))
        Dim fine = Now.AddSeconds(20)
        While Not condizione() AndAlso Now < fine
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Function Controllo(Of T As Control)(ByVal f As Form, ByVal nome As String) As T
        Return CType(f.Controls.Find(nome, True).Single(), T)
    End Function

    ''' <summary>The form, loaded, with the filter popup open.</summary>
    Function Apri() As frmControlliAnalitici
        Dim f As New frmControlliAnalitici(Connessione, "sa", "segreta", 2026)
        Assert.Empty(Raccogli(Sub()
                                  f.Show()
                                  Attendi(Function() f.IsDisposed OrElse Controllo(Of ComboBox)(f, "CB_Sede").Items.Count > 0)
                              End Sub))
        Controllo(Of RadPopupEditor)(f, "RadPopupEditor1").PerformClick()
        Return f
    End Function

    ''' <summary>Presses OK in the popup and returns the messages shown.</summary>
    Function EseguiControlli(ByVal f As Form) As List(Of String)
        Return Raccogli(Sub() Controllo(Of RadButton)(f, "RadButton_Aggiorna").PerformClick())
    End Function

    Function Righe(ByVal f As Form, ByVal griglia As String) As DataTable
        Return CType(Controllo(Of RadGridView)(f, griglia).DataSource, DataTable)
    End Function

    ''' <summary>Runs a statement on the stand-in, outside the form.</summary>
    Sub EseguiSql(ByVal istruzione As String)
        Using cn As New SqlConnection(Connessione)
            cn.Open()
            Using cmd As New SqlCommand(istruzione, cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>Calls a protected On... method of a control, as the user's action would.</summary>
    Sub Simula(ByVal c As Control, ByVal metodo As String, ByVal e As EventArgs)
        Dim m = c.GetType().GetMethod(metodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {e.GetType()}, Nothing)
        m.Invoke(c, {e})
    End Sub
End Module
