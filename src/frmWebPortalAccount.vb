''' <summary>
''' Dialog that closes with OK only after its controls pass validation, or closes with Cancel
''' without checking anything.
''' </summary>
Public Class frmWebPortalAccount

    Private Sub btnOk_Click(sender As System.Object, e As System.EventArgs) Handles btnOk.Click

        If Not Me.Validate() Then
            ' Resetting the result to None keeps the dialog open so the user can correct the
            ' input.
            Me.DialogResult = DialogResult.None
            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
