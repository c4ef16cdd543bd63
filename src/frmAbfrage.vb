''' <summary>
''' Either button closes the form, but only cmdJA calls TitelAuswahl first, while cmdNEIN just
''' closes it.
''' </summary>
Public Class frmAbfrage

    Private Sub cmdJA_Click(sender As Object, e As EventArgs) Handles cmdJA.Click
        TitelAuswahl()
        Me.Close()
    End Sub

    Private Sub cmdNEIN_Click(sender As Object, e As EventArgs) Handles cmdNEIN.Click
        Me.Close()
    End Sub
End Class
