''' <summary>
''' Each test runs on a thread of its own, so that it gets new default form instances (My.Forms), and
''' on its own copy of the stand-in's sample site, never the tracked file.
''' </summary>
Public MustInherit Class SiteTest
    Implements IDisposable

    Protected ReadOnly DataFile As String = Path.GetTempFileName()
    Protected ReadOnly MacFile As String = Path.GetTempFileName()

    Protected Sub New()
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SmsSite.txt"), DataFile, True)
        Environment.SetEnvironmentVariable("SMS_PROVIDER_DATA", DataFile)
        g_strCollID = ""
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(DataFile)
        File.Delete(MacFile)
    End Sub

    Protected Shared Sub OnUiThread(ByVal body As Action)
        Dim objError As Exception = Nothing
        Dim objThread As New Thread(Sub()
                                        Try
                                            body()
                                        Catch ex As Exception
                                            objError = ex
                                        Finally
                                            For Each objForm As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                                objForm.Dispose()
                                            Next
                                        End Try
                                    End Sub)
        objThread.IsBackground = True
        objThread.SetApartmentState(ApartmentState.STA)
        objThread.Start()
        Assert.True(objThread.Join(60000), "a window was left open")
        If objError IsNot Nothing Then
            Throw New TargetInvocationException(objError)
        End If
    End Sub

    ''' <summary>
    ''' Hands the first visible form of that type name to the action, from within the modal loop
    ''' that shows it. The action reads what it needs and closes the form; asserts come after.
    ''' </summary>
    Protected Shared Sub WhenShown(ByVal strType As String, ByVal action As Action(Of Form))
        Dim objTimer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler objTimer.Tick, Sub()
                                      For Each objForm As Form In Application.OpenForms
                                          If objForm.GetType().Name = strType And objForm.Visible Then
                                              objTimer.Dispose()
                                              action(objForm)
                                              Exit For
                                          End If
                                      Next
                                  End Sub
        objTimer.Start()
    End Sub

    ''' <summary>
    ''' The text of the next MsgBox, which is closed.
    ''' </summary>
    Protected Shared Function NextMessage(ByVal click As Action) As String
        Dim strText As String = Nothing
        WhenShown("MessageBoxForm", Sub(f)
                                        strText = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                                        f.Close()
                                    End Sub)
        click()
        Return strText
    End Function

    Protected Shared Function MainForm() As formAddMacColl
        MainForm = Global.SCCMAddMacColl.My.MyProject.Forms.formAddMacColl
        MainForm.Show()
    End Function

    Protected Shared Function Connected() As formAddMacColl
        Connected = MainForm()
        Connected.cbServerName.Text = "localhost"
        Connected.cbSiteName.Text = "LAB"
        Connected.btnConnect.PerformClick()
    End Function

    ''' <summary>
    ''' Applies the machine file to the collection, and gives the names the Results window lists,
    ''' added and not added, after its Ok.
    ''' </summary>
    Protected Function Apply(ByVal objMain As formAddMacColl, ByVal strCollection As String, ByVal strMacLines As String) As String()()
        Dim strLists()() As String = Nothing
        File.WriteAllText(MacFile, strMacLines)
        objMain.tbCollection.Text = strCollection
        objMain.tbMacFile.Text = MacFile
        WhenShown("formResults", Sub(f)
                                     Dim objResults As formResults = f
                                     strLists = {objResults.lbAdded.Items.Cast(Of String).ToArray(), objResults.lbNotAdded.Items.Cast(Of String).ToArray()}
                                     objResults.btnOk.PerformClick()
                                 End Sub)
        objMain.btnApply.PerformClick()
        Return strLists
    End Function

    Protected Function RulesStored() As String()
        Return File.ReadAllLines(DataFile).Where(Function(l) l.StartsWith("SMS_CollectionRuleDirect")).ToArray()
    End Function

End Class
