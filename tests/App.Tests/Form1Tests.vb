''' <summary>
''' Drives the demo form through its controls, picking adjectives in the list box, clicking the
''' button and checking the label's compliment, including when nothing is selected.
''' </summary>
Public Class Form1Tests

    <Fact>
    Public Sub OkShowsTheComplimentOfThePickedAdjective()
        Using form As New listBoxDemo.Form1()
            form.Show()
            Dim adjectives = CType(form.Controls("lbxAdj"), ListBox)
            Dim ok = CType(form.Controls("Button1"), Button)
            Dim output = form.Controls("lblOut")

            adjectives.SelectedItem = "cute"
            ok.PerformClick()
            Assert.Equal("You are so cute!!", output.Text)

            adjectives.SelectedItem = "strong"
            ok.PerformClick()
            Assert.Equal("You are so strong!!", output.Text)

            ' An index of -1 clears the selection, so the expected text has nothing between "so "
            ' and "!!".
            adjectives.SelectedIndex = -1
            ok.PerformClick()
            Assert.Equal("You are so !!", output.Text)
        End Using
    End Sub

End Class
