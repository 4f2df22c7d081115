''' <summary>
''' Ties the bend and radius controls to the chosen segment type: Line disables both, and any other
''' type enables them.
''' </summary>
Public Class frmCreateRoute

    Private Sub btAddPoint_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub cbSegType_EnabledChanged(sender As Object, e As EventArgs)
        ' Runs only when the box is enabled with empty text, so an earlier choice survives; the
        ' Line default also disables bend and radius here.
        If cbSegType.Enabled = True AndAlso cbSegType.Text = "" Then
            cbSegType.Text = "Line"
            cbSegBend.Enabled = False
            tbSegRad.Enabled = False
        End If
    End Sub

    Private Sub cbSegType_SelectedIndexChanged(sender As Object, e As EventArgs)
        If cbSegType.Text = "Line" Then
            cbSegBend.Enabled = False
            tbSegRad.Enabled = False
        Else
            cbSegBend.Enabled = True
            tbSegRad.Enabled = True
            If cbSegBend.Text = "" Then cbSegBend.Text = "Left"
        End If
    End Sub

    Private Sub btDelPoint_Click(sender As Object, e As EventArgs)

    End Sub
End Class
