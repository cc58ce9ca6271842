Namespace listBoxDemo
Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    <STAThread()> Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New Form1)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' With no item selected, lbxAdj.Text is empty, so the label reads "You are so !!".
        lblOut.Text = "You are so " + lbxAdj.Text + "!!"
    End Sub


End Class
End Namespace
