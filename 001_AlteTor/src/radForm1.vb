Public Class RadForm1

    Dim Connessione As String
    Dim Ute As String
    Dim Pas As String
    Dim AnnoEsercizio As Integer

    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

    End Sub

    Public Sub New(Connessione As String, Ute As String, Pas As String, AnnoEsercizio As Integer)

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Me.Connessione = Connessione
        Me.Ute = Ute
        Me.Pas = Pas
        Me.AnnoEsercizio = AnnoEsercizio

        ' The Integer converts implicitly to text here, so this line compiles only with Option
        ' Strict Off.
        TextBox3.Text = AnnoEsercizio

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Trimmed fields joined by underscores; the designer defaults give "PNOTA_16020_PRINC".
        Dim Messaggio = "PNOTA_" & TextBox1.Text.Trim & "_" & TextBox2.Text.Trim

        Class1.OnMessageEvent(Messaggio)

    End Sub

    Private Sub RadForm1_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
