''' <summary>
''' Builds the list of collections after a one-second timer tick, so the form can show first. If
''' CreateCollectionsList returns True, it hides itself and shows formCollectionsList modally. It
''' closes itself either way.
''' </summary>
Public Class FormProgBar

    Private Sub FormProgBar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TimerGetCollData.Interval = 1000
        TimerGetCollData.Start()
        lblGetCollectionData.Text = "Compiling list of SCCM Collections:"
    End Sub

    Private Sub TimerGetCollData_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerGetCollData.Tick
        If CreateCollectionsList() Then
            Me.Visible = False
            formCollectionsList.ShowDialog()
        End If
        Me.Close()
    End Sub
End Class
