''' <summary>
''' Shows the message that Form1 copied into data(1) to data(4): name, number, date and text.
''' </summary>
Public Class Form2

    Public Sub New()
        MyBase.New()
        InitializeComponent()

    End Sub

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Sprache = 1 Then MenuItem1.Text = "Back"

        Label1.Text = data(1)
        Label2.Text = data(2)
        Label3.Text = data(3)
        TextBox1.Text = data(4)

    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        'zurück zur Liste
        Me.Close()

    End Sub

End Class
