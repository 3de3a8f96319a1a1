''' <summary>
''' Pop-up form whose OK and Cancel handlers do the same thing: each just closes the form.
''' </summary>
Public Class CityPopUp

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
