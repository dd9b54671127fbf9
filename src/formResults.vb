''' <summary>
''' Shows the added and not-added MAC lists, skipping an array whose first element is the
''' "Initialised" marker. On OK it unbinds and clears both list boxes. It then resets both arrays to
''' one empty element and closes.
''' </summary>
Public Class formResults

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        lbAdded.DataSource = Nothing
        lbNotAdded.DataSource = Nothing

        lbAdded.Items.Clear()
        lbNotAdded.Items.Clear()

        ReDim g_strMacsNotAdded(0)
        ReDim g_strMacsAdded(0)
        Me.Close()
    End Sub

    Private Sub formResults_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not g_strMacsAdded(0) = "Initialised" Then
            lbAdded.DataSource = g_strMacsAdded
        End If

        If Not g_strMacsNotAdded(0) = "Initialised" Then
            lbNotAdded.DataSource = g_strMacsNotAdded
        End If
        lbAdded.ClearSelected()
        lbNotAdded.ClearSelected()
    End Sub
End Class
