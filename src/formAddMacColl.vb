' Windows Forms front end that connects to a server and site and submits a machine data file
' against a collection. On load it makes sure a per-user registry branch exists, holds open the
' server and site keys as shared globals, and fills the two combo boxes from them. Connect enables
' the collection controls only when ConnectSMSServer succeeds, and Unconnect undoes that. Apply
' resolves a collection ID, checks the file, then hands off to AddMachinesToCollection through the
' globals g_strCollID and g_strColDataFile.
Imports System.IO
Imports Microsoft.Win32

Public Class formAddMacColl

    ' Event Handlers

    Private Sub formAddMacColl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim MyRegKey As RegistryKey

        ' Test for Keys, create if they don't exist
        ' Create HKCU\SOFTWARE\Melreren

        Try

            ' Each parent is opened writable because CreateSubKey on a read-only handle throws;
            ' CreateSubKey opens a key that already exists, so this runs the same on every start.
            MyRegKey = Registry.CurrentUser.OpenSubKey("SOFTWARE", True)
            MyRegKey.CreateSubKey("Melreren").Close()
            MyRegKey.Close()

            ' Create HKCU\SOFTWARE\Melreren\SCCMAddMacColl

            MyRegKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Melreren", True)
            MyRegKey.CreateSubKey("SCCMAddMacColl").Close()
            MyRegKey.Close()

            ' Create HKCU\SOFTWARE\Melreren\SCCMAddMacColl\SCCMServerNames
            ' Create HKCU\SOFTWARE\Melreren\SCCMAddMacColl\SCCMSiteNames

            MyRegKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Melreren\SCCMAddMacColl", True)
            MyRegKey.CreateSubKey("SCCMServerNames").Close()
            MyRegKey.CreateSubKey("SCCMSiteNames").Close()
            MyRegKey.Close()

            ' These two handles stay open as globals; they feed the combo boxes below and are
            ' replaced in btnConnect_Click.
            g_ServerRegKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Melreren\SCCMAddMacColl\SCCMServerNames", True)
            g_SiteRegKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Melreren\SCCMAddMacColl\SCCMSiteNames", True)

        Catch
            ' Any failure in the chain above ends here, and after Close is requested the rest of
            ' this handler still runs.
            MsgBox("Could not write to Registry")
            Me.Close()
        End Try

        ' Collection controls and Apply stay disabled until a connection succeeds.
        gbCollData.Enabled = False
        btnUnconnect.Visible = False
        btnUnconnect.TabStop = True
        btnApply.Enabled = False


        ' Each combo box is filled from its matching registry key.
        PopulateComboList(cbServerName, g_ServerRegKey)
        PopulateComboList(cbSiteName, g_SiteRegKey)

    End Sub

    Private Sub btnSelectCollection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectCollection.Click

        FormProgBar.ShowDialog()

    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click

        Me.Close()

    End Sub

    Private Sub btnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnect.Click

        ' Connect to Server and Site and load global collection variables

        If ConnectSMSServer(cbServerName.Text, cbSiteName.Text) = True Then
            gbCollData.Enabled = True
            btnUnconnect.Visible = True
            btnConnect.Visible = False
            ' Both keys are closed and reopened after a successful connection, so
            ' PopulateComboSource reads through fresh handles.
            g_ServerRegKey.Close()
            g_SiteRegKey.Close()
            g_ServerRegKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Melreren\SCCMAddMacColl\SCCMServerNames", True)
            g_SiteRegKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Melreren\SCCMAddMacColl\SCCMSiteNames", True)
            PopulateComboSource(cbServerName, g_ServerRegKey)
            PopulateComboSource(cbSiteName, g_SiteRegKey)
        Else
            ' The message shows g_strSCCMServer, not the text typed in the combo box.
            MsgBox("Could not connect to Server: " + g_strSCCMServer, , "Connection Error:")
        End If


    End Sub

    Private Sub btnUnconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnconnect.Click

        btnConnect.Visible = True
        btnUnconnect.Visible = False
        gbCollData.Enabled = False
        btnApply.Enabled = False
        ' Dropping the services object is the only disconnect step here; the registry handles stay
        ' open.
        g_objSWbemServices = Nothing

    End Sub

    Private Sub btnSelectMacFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectMacFile.Click

        ofdMacDataFile.ShowDialog()

    End Sub

    Private Sub ofdMacDataFile_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ofdMacDataFile.FileOk

        tbMacFile.Text = ofdMacDataFile.FileName

    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click

        ' The collection name is looked up only when no ID is held yet.
        ' A looked-up ID serves this Apply alone: a failed Apply puts back the picked ID, or none.
        Dim strPickedCollID As String = g_strCollID
        If g_strCollID = "" Then

            ' Example: with no ID held and "Lab" typed, the name is looked up; an empty result
            ' stops Apply at the next check.
            g_strCollID = GetCollectionIDFromName(tbCollection.Text)
        End If

        ' On this exit g_strCollID is already empty, so there is nothing to put back.
        If g_strCollID = "" Then
            MsgBox("Collection could not be found")
            Exit Sub
        End If

        If tbMacFile.Text = "" Then
            MsgBox("Invalid Machine Data File Name. Please try again.")
            g_strCollID = strPickedCollID
            Exit Sub
        End If

        If Not (File.Exists(tbMacFile.Text)) Then
            MsgBox("Invalid Machine Data File Name. Please try again.")
            g_strCollID = strPickedCollID
            Exit Sub
        Else
            ' The path reaches AddMachinesToCollection only through this global.
            g_strColDataFile = tbMacFile.Text
        End If

        AddMachinesToCollection()

        ' Clearing the boxes fires their TextChanged handlers, which already disable Apply.
        tbCollection.Text = ""
        tbMacFile.Text = ""
        ' With the ID cleared, the next Apply looks the collection up by name again.
        g_strCollID = ""

        btnApply.Enabled = False

    End Sub

    Private Sub tbCollection_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCollection.TextChanged

        TestForEnabledApply()

    End Sub

    Private Sub tbMacFile_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbMacFile.TextChanged

        TestForEnabledApply()

    End Sub

    ' Functions

    Private Sub TestForEnabledApply()
        ' Both boxes must be non-empty; for example, collection "X" with an empty file box leaves
        ' Apply disabled.
        If Not (tbCollection.Text = "") _
            And Not (tbMacFile.Text = "") Then
            btnApply.Enabled = True
        Else
            btnApply.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Each label click moves focus to the input it names.
    ''' </summary>
    Private Sub lblServerName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblServerName.Click

        cbServerName.Focus()

    End Sub

    Private Sub lblSiteName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSiteName.Click

        cbSiteName.Focus()

    End Sub

    Private Sub lblCollection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCollection.Click

        tbCollection.Focus()

    End Sub

    Private Sub lblMacFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMacFile.Click

        tbMacFile.Focus()

    End Sub
End Class
