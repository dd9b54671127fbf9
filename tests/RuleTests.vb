''' <summary>
''' The rules and error paths that the jobs rest on.
''' </summary>
Public Class RuleTests
    Inherits SiteTest

    <Fact>
    Public Sub ConnectRefusesAnUnknownServerOrSite()
        OnUiThread(Sub()
                       Dim objMain As formAddMacColl = MainForm()
                       objMain.cbServerName.Text = "nosuch"
                       objMain.cbSiteName.Text = "LAB"
                       ' The stub's ConnectServer throws for a machine that no
                       ' SMS_ProviderLocation names; the program answers with this message and
                       ' keeps the collection group disabled.
                       Assert.Equal("Could not connect to Server: nosuch", NextMessage(AddressOf objMain.btnConnect.PerformClick))
                       Assert.False(objMain.gbCollData.Enabled)
                       ' A known machine with an unknown site code is refused as well; the
                       ' function reports it by returning False, with no message box.
                       Assert.False(ConnectSMSServer("localhost", "ZZZ"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub ANameHoldingAQuoteOrBackslashIsFound()
        ' No UI thread is needed, as no form opens. The stub rereads the data file on each
        ' connect, so the appended collection is found. Its WQL parser accepts the value only if
        ' it arrives as 'Bob\'s \\ PCs', so the lookup must escape both characters.
        File.AppendAllText(DataFile, "SMS_Collection" & vbTab & "CollectionID=LAB00009" & vbTab & "Name=Bob's \ PCs" & vbLf)
        Assert.True(ConnectSMSServer("localhost", "LAB"))
        Assert.Equal("LAB00009", GetCollectionIDFromName("Bob's \ PCs"))
    End Sub

    <Fact>
    Public Sub TheCollectionPickedWinsOverTheNameTyped()
        OnUiThread(Sub()
                       Dim objMain As formAddMacColl = Connected()
                       g_strCollID = "LAB00001"
                       ' Typing Servers would give LAB00002, but the stored rule carries the
                       ' preset global ID LAB00001; the machine line needs no trailing newline.
                       Apply(objMain, "Servers", "PC003")
                       Assert.Equal({"SMS_CollectionRuleDirect" & vbTab & "CollectionID=LAB00001" & vbTab & "ResourceClassName=SMS_R_System" & vbTab & "ResourceID=16777219" & vbTab & "RuleName=PC003"}, RulesStored())
                   End Sub)
    End Sub

    <Fact>
    Public Sub ApplyAnswersAWrongCollectionOrAMissingFile()
        OnUiThread(Sub()
                       Dim objMain As formAddMacColl = Connected()
                       objMain.tbCollection.Text = "No Such Collection"
                       objMain.tbMacFile.Text = MacFile
                       Assert.Equal("Collection could not be found", NextMessage(AddressOf objMain.btnApply.PerformClick))
                       objMain.tbCollection.Text = "Servers"
                       objMain.tbMacFile.Text = MacFile & ".missing"
                       Assert.Equal("Invalid Machine Data File Name. Please try again.", NextMessage(AddressOf objMain.btnApply.PerformClick))
                       Assert.Empty(RulesStored())
                       ' The ID looked up for the failed Apply is not kept for the next name typed.
                       Apply(objMain, "Workstations", "PC003")
                       Assert.Equal({"SMS_CollectionRuleDirect" & vbTab & "CollectionID=LAB00001" & vbTab & "ResourceClassName=SMS_R_System" & vbTab & "ResourceID=16777219" & vbTab & "RuleName=PC003"}, RulesStored())
                   End Sub)
    End Sub

End Class
