''' <summary>
''' One test for each job in the program's job list, through its forms as a user drives them.
''' </summary>
Public Class JobTests
    Inherits SiteTest

    ''' <summary>
    ''' Registry key under HKEY_CURRENT_USER whose SCCMServerNames and SCCMSiteNames subkeys hold
    ''' the remembered names as value names with empty values; the tests read and write these
    ''' directly to check what the form loads and saves.
    ''' </summary>
    Private Const PRODUCT_KEY As String = "SOFTWARE\Melreren\SCCMAddMacColl"

    <Fact>
    Public Sub StartCreatesTheKeysAndListsSavedNames()
        ' The whole parent tree is deleted first (False means no error if it is absent), so
        ' opening each subkey for writing returns a key only if showing the form created it;
        ' otherwise SetValue would fail on Nothing.
        OnUiThread(Sub()
                       Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE\Melreren", False)
                       Dim objMain As formAddMacColl = MainForm()
                       Assert.Equal("Melreren - SCCM Add Machines to Collection", objMain.Text)
                       Registry.CurrentUser.OpenSubKey(PRODUCT_KEY & "\SCCMServerNames", True).SetValue("saved-server", "")
                       Registry.CurrentUser.OpenSubKey(PRODUCT_KEY & "\SCCMSiteNames", True).SetValue("SAV", "")
                       objMain.Close()

                       ' Closing the shown form disposes it, so MainForm now gets a new default
                       ' instance from My.Forms, and that instance must load the two names written
                       ' while the first one was open.
                       objMain = MainForm()
                       Assert.Contains("saved-server", objMain.cbServerName.Items.Cast(Of String))
                       Assert.Contains("SAV", objMain.cbSiteName.Items.Cast(Of String))
                   End Sub)
    End Sub

    <Fact>
    Public Sub ConnectTurnsOnTheCollectionGroupAndSavesBothNames()
        OnUiThread(Sub()
                       ' With the stored names wiped, the lists and the registry must each hold
                       ' exactly the one server and one site of this connect, so a successful
                       ' connect is what saves them.
                       Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE\Melreren", False)
                       Dim objMain As formAddMacColl = Connected()
                       Assert.True(objMain.gbCollData.Enabled)
                       Assert.True(objMain.btnUnconnect.Visible)
                       Assert.False(objMain.btnConnect.Visible)
                       Assert.Equal({"localhost"}, objMain.cbServerName.Items.Cast(Of String))
                       Assert.Equal({"LAB"}, objMain.cbSiteName.Items.Cast(Of String))
                       Assert.Equal({"localhost"}, Registry.CurrentUser.OpenSubKey(PRODUCT_KEY & "\SCCMServerNames").GetValueNames())
                       Assert.Equal({"LAB"}, Registry.CurrentUser.OpenSubKey(PRODUCT_KEY & "\SCCMSiteNames").GetValueNames())
                   End Sub)
    End Sub

    <Fact>
    Public Sub DisconnectGoesBackToTheUnconnectedState()
        OnUiThread(Sub()
                       Dim objMain As formAddMacColl = Connected()
                       ' Both fields are filled first, which on its own enables Apply, as
                       ' PickTheMachineDataFile shows; the asserts then prove that disconnecting
                       ' disables it anyway.
                       objMain.tbCollection.Text = "Servers"
                       objMain.tbMacFile.Text = MacFile
                       objMain.btnUnconnect.PerformClick()
                       Assert.False(objMain.gbCollData.Enabled)
                       Assert.False(objMain.btnApply.Enabled)
                       Assert.True(objMain.btnConnect.Visible)
                       Assert.False(objMain.btnUnconnect.Visible)
                   End Sub)
    End Sub

    <Fact>
    Public Sub PickACollectionFromTheSortedList()
        OnUiThread(Sub()
                       Dim objMain As formAddMacColl = Connected()
                       Dim strListed() As String = Nothing
                       ' The timer is armed before the click because PerformClick shows the list
                       ' modally and returns only after the action's Ok closes it; the items are
                       ' captured as shown, so the assert checks their alphabetical order.
                       WhenShown("formCollectionsList", Sub(f)
                                                            Dim objList As formCollectionsList = f
                                                            strListed = objList.lbCollections.Items.Cast(Of String).ToArray()
                                                            objList.lbCollections.SelectedItem = "Servers"
                                                            objList.btnOk.PerformClick()
                                                        End Sub)
                       objMain.btnSelectCollection.PerformClick()
                       Assert.Equal({"All Systems", "Lab Machines", "Servers", "Workstations"}, strListed)
                       Assert.Equal("Servers", objMain.tbCollection.Text)
                       ' Picking from the list sets the global ID directly; LAB00002 is the ID of
                       ' Servers in the sample site.
                       Assert.Equal("LAB00002", g_strCollID)
                   End Sub)
    End Sub

    <Fact>
    Public Sub PickTheMachineDataFile()
        OnUiThread(Sub()
                       Dim objMain As formAddMacColl = Connected()
                       Dim strTypes() As String = Nothing
                       WhenShown("DialogForm", Sub(f)
                                                   ' Exact type matching leaves out ComboBox
                                                   ' subclasses; of the boxes left, the first is read
                                                   ' as the file-type list and the second takes the
                                                   ' file name.
                                                   Dim objBoxes() As ComboBox = f.Controls.OfType(Of ComboBox)().Where(Function(c) c.GetType() Is GetType(ComboBox)).ToArray()
                                                   strTypes = objBoxes(0).Items.Cast(Of Object).Select(Function(o) o.ToString()).ToArray()
                                                   objBoxes(1).Text = MacFile
                                                   f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                                               End Sub)
                       objMain.btnSelectMacFile.PerformClick()
                       Assert.Equal({"Text Files", "All Files"}, strTypes)
                       Assert.Equal(MacFile, objMain.tbMacFile.Text)
                       ' A file alone leaves Apply disabled; it also needs a collection name.
                       Assert.False(objMain.btnApply.Enabled)
                       objMain.tbCollection.Text = "Servers"
                       Assert.True(objMain.btnApply.Enabled)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ApplyAddsTheKnownMachinesAndListsTheRest()
        OnUiThread(Sub()
                       Dim objMain As formAddMacColl = Connected()
                       ' The blank line between PC001 and NOPE shows up in neither list, so empty
                       ' lines are skipped rather than reported as machines not added.
                       Dim strLists()() As String = Apply(objMain, "Servers", "PC001" & vbCrLf & vbCrLf & "NOPE" & vbCrLf & "SRV01" & vbCrLf)
                       Assert.Equal({"PC001", "SRV01"}, strLists(0))
                       Assert.Equal({"NOPE"}, strLists(1))
                       ' The stub writes each rule as its class name, then the CollectionID that
                       ' AddMembershipRule sets first, then the program's rule properties in the
                       ' order they were set; only PC001 and SRV01 get a line, both under the
                       ' Servers ID.
                       Assert.Equal({"SMS_CollectionRuleDirect" & vbTab & "CollectionID=LAB00002" & vbTab & "ResourceClassName=SMS_R_System" & vbTab & "ResourceID=16777217" & vbTab & "RuleName=PC001",
                                     "SMS_CollectionRuleDirect" & vbTab & "CollectionID=LAB00002" & vbTab & "ResourceClassName=SMS_R_System" & vbTab & "ResourceID=16777220" & vbTab & "RuleName=SRV01"}, RulesStored())
                       Assert.Equal("", objMain.tbCollection.Text)
                       Assert.Equal("", objMain.tbMacFile.Text)
                       Assert.False(objMain.btnApply.Enabled)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ResultsOkClosesAndClearsTheLists()
        OnUiThread(Sub()
                       Dim objMain As formAddMacColl = Connected()
                       Apply(objMain, "Servers", "PC001" & vbCrLf & "NOPE" & vbCrLf)
                       ' After Ok the results window must be hidden with both lists emptied, and
                       ' the second Apply lists only PC002, so nothing from the first run lingers.
                       Dim objResults As formResults = Global.SCCMAddMacColl.My.MyProject.Forms.formResults
                       Assert.False(objResults.Visible)
                       Assert.Empty(objResults.lbAdded.Items)
                       Assert.Empty(objResults.lbNotAdded.Items)

                       Dim strLists()() As String = Apply(objMain, "Servers", "PC002" & vbCrLf)
                       Assert.Equal({"PC002"}, strLists(0))
                       Assert.Empty(strLists(1))
                   End Sub)
    End Sub

    <Fact>
    Public Sub QuitClosesTheProgram()
        OnUiThread(Sub()
                       Dim objMain As formAddMacColl = MainForm()
                       ' Quit must close the main form, which disposes it because it was shown
                       ' modelessly.
                       objMain.btnQuit.PerformClick()
                       Assert.True(objMain.IsDisposed)
                   End Sub)
    End Sub

End Class
