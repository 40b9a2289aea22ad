Public Class Form1
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lado = New Ladder.Ladder()
        Dim Page = New TabPage()
        With lado
            .Name = "lad"

            ' Sized from the form's client area; anchoring all four sides then keeps
            ' its margins on resize.
            .Width = ClientSize.Width
            .Height = ClientSize.Height
            .Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
        End With
        Me.Controls.Add(lado)
        lado.BringToFront()

    End Sub
End Class
