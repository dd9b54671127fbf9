''' <summary>
''' Binds the list box to g_strCollectionNames when the form loads. The OK button and a double-click
''' do the same thing: they copy the chosen name into formAddMacColl.tbCollection, then set
''' g_strCollID from g_strCollectionIDS. Each name is matched to the ID at the same index, so the
''' two arrays must stay parallel. With duplicate names the last match wins. With no match,
''' g_strCollID keeps its value.
''' </summary>
Public Class formCollectionsList


    Private Sub formCollectionsList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lbCollections.DataSource = g_strCollectionNames
    End Sub


    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        formAddMacColl.tbCollection.Text = lbCollections.Text
        For i As Integer = 0 To UBound(g_strCollectionNames)
            If lbCollections.Text = g_strCollectionNames(i) Then
                g_strCollID = g_strCollectionIDS(i)
            End If
        Next
        Me.Close()
    End Sub

    Private Sub lbCollections_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbCollections.DoubleClick
        formAddMacColl.tbCollection.Text = lbCollections.Text
        For i As Integer = 0 To UBound(g_strCollectionNames)
            If lbCollections.Text = g_strCollectionNames(i) Then
                g_strCollID = g_strCollectionIDS(i)
            End If
        Next
        Me.Close()
    End Sub
End Class
