''' <summary>
''' Wraps WMI calls on a site provider to connect, look up, create, rename, schedule refreshes for
''' and list collections, and to add machines named in a text file as direct members.
''' ConnectSMSServer must run first, because every other routine queries through the
''' g_objSWbemServices connection it stores. Other routines share state through g_ variables:
''' CreateCollectionsList fills the parallel name and ID arrays, GetCollParentFromID sets
''' g_strParentCollID, and AddMachinesToCollection reads g_strColDataFile and g_strCollID and fills
''' the added and not-added lists. FormatMyDateTime turns culture-formatted date and time strings
''' into the compact digits that UpdateCollection needs for a schedule start time. Two helpers bind
''' combo boxes to registry value names.
''' </summary>
Module MacCollFunctions
    Private Function EscapeWqlString(ByVal strValue As String) As String
        If strValue Is Nothing Then
            Return ""
        End If
        ' Backslashes are doubled before quotes are escaped, so the backslash added before each
        ' quote is not doubled again; O'Neil becomes O\'Neil. Nothing becomes an empty string, so
        ' the query compares against ''.
        Return strValue.Replace("\", "\\").Replace("'", "\'")
    End Function
    Public Sub PopulateComboList(ByRef cbItem As ComboBox, ByVal SourceKey As Microsoft.Win32.RegistryKey)
        Dim strValueNames() As String = SourceKey.GetValueNames
        cbItem.Items.Clear()
        ' The combo box lists the key's value names through DataSource rather than through Items.
        cbItem.DataSource = strValueNames
    End Sub
    Public Sub PopulateComboSource(ByRef cbItem As ComboBox, ByVal SourceKey As Microsoft.Win32.RegistryKey)
        Dim strComboText As String
        Dim strKeyValues() As String

        strComboText = cbItem.Text
        ' The names are read before SetValue, so the typed text is not in this array unless it was
        ' already stored.
        strKeyValues = SourceKey.GetValueNames
        SourceKey.SetValue(strComboText, "")

        ' Reverse, grow, append and reverse again puts the typed text first: with names {A,B} and
        ' text C this gives {B,A}, then {B,A,C}, then {C,A,B}.
        Array.Reverse(strKeyValues)
        ReDim Preserve strKeyValues(UBound(strKeyValues) + 1)
        strKeyValues(UBound(strKeyValues)) = strComboText
        Array.Reverse(strKeyValues)
        cbItem.DataSource = strKeyValues

    End Sub
    ''' <summary>
    ''' Any failing WMI call is skipped silently under On Error Resume Next, so a bad name or ID
    ''' just leaves the collection unchanged.
    ''' </summary>
    Public Sub UpdateCollection(strCollectionName As String)

        'Purpose: Force a refresh of all machines in the collection.

        On Error Resume Next

        Dim objCollection As Object
        Dim dtmStartDate As String, dtmTimeOfDay As String
        Dim objStartDate As Object
        Dim pos As Integer
        Dim i_Start As Integer, i_End As Integer
        Dim strName2 As String

        For pos = 0 To UBound(g_strCollectionInfo)
            ' Column 0 of g_strCollectionInfo holds the collection name and column 1 holds its ID;
            ' only the first matching row is used.
            If g_strCollectionInfo(pos, 0) = strCollectionName Then

                objCollection = g_objSWbemServices.Get("SMS_Collection.CollectionID='" & g_strCollectionInfo(pos, 1) & "'")
                objStartDate = g_objSWbemServices.Get("SMS_ST_NonRecurring").SpawnInstance_

                ' Day/month/year with slashes, the form FormatMyDateTime reads.
                dtmStartDate = Format(Today, "d\/M\/yyyy")
                ' The date branch yields year, month and day digits, such as 5/3/yyyy becoming
                ' yyyy0305.
                dtmStartDate = FormatMyDateTime(dtmStartDate, True)

                ' The Date is turned into a string in the current culture's time format; for
                ' example 2:07:00 PM becomes 1407. The start time is five minutes from now.
                dtmTimeOfDay = FormatMyDateTime(DateAdd("n", 5, TimeOfDay), False)

                ' Date, hour and minute digits plus zero seconds and microseconds complete the
                ' fixed-width WMI datetime text.
                objStartDate.StartTime = dtmStartDate & dtmTimeOfDay & "00.000000+***"

                ' RefreshSchedule takes an array of schedule tokens, so the single non-recurring
                ' token is wrapped in one.
                objCollection.RefreshSchedule = New Object() {objStartDate}
                objCollection.RefreshType = 2
                ' Put_ commits the schedule to the provider before the refresh is requested;
                ' without it the changes stay only in the local object.
                objCollection.Put_
                objCollection.RequestRefresh()

                ' Each underscore sets strName2 to the text after the latest hyphen (or from the
                ' start) up to that underscore, plus ": "; the last underscore wins, so x-ab_c
                ' gives "ab: ".
                For i_Start = 1 To Len(g_strColDataFile)
                    If Mid(g_strColDataFile, i_Start, 1) = "_" Then
                        strName2 = Mid(g_strColDataFile, i_End + 1, i_Start - (i_End + 1)) & ": "

                    ElseIf Mid(g_strColDataFile, i_Start, 1) = "-" Then
                        i_End = i_Start

                    End If

                Next

                Exit For
            End If
        Next pos


    End Sub
    ''' <summary>
    ''' Date input must be d/M/yyyy and comes back as yyyyMMdd; time input must be h:mm with
    ''' optional AM/PM and comes back as HHmm. Errors are skipped, so bad input gives a partial
    ''' result instead of an exception.
    ''' </summary>
    Private Function FormatMyDateTime(ByVal strDate As String, ByVal bIsDate As Boolean) As String
        'Formats output Short Data and Time

        On Error Resume Next

        Dim strTempDate As String
        Dim strFormattedDate As String = ""
        Dim sChar As String
        Dim dateStartPos As Integer
        Dim dateEndPos As Integer
        Dim i As Integer
        Dim bIsSlash As Boolean
        Dim bIsColon As Boolean

        If bIsDate Then

            For i = 1 To Len(strDate)
                sChar = Mid$(strDate, i, 1)

                If sChar = "/" Then
                    If Not bIsSlash Then
                        ' At the first slash the day is kept, padded to two digits when the slash
                        ' is at position 2.
                        strFormattedDate = Left(strDate, i - 1)

                        If i = 2 Then
                            strFormattedDate = "0" & strFormattedDate
                        End If

                        bIsSlash = True
                        dateStartPos = i
                    Else
                        ' The month is put before the day. For 5/3/yyyy: the day becomes 05 at the
                        ' first slash, and the month 3 at the second slash gives 305, padded to
                        ' 0305.
                        strFormattedDate = Mid(strDate, dateStartPos + 1, i - (dateStartPos + 1)) & strFormattedDate

                        If (i - (dateStartPos + 1)) = 1 Then
                            strFormattedDate = "0" & strFormattedDate
                        End If

                        Exit For
                    End If
                End If
            Next

            ' The last four characters are taken as the year, so this assumes a four-digit year
            ' ends the string.
            strFormattedDate = Right(strDate, 4) & strFormattedDate

            FormatMyDateTime = strFormattedDate

        Else
            For i = 1 To Len(strDate)

                sChar = Mid$(strDate, i, 1)

                If sChar = ":" Then
                    If Not bIsColon Then
                        ' The hour is the text before the first colon, padded to two digits when
                        ' it is one digit.
                        strFormattedDate = Left(strDate, i - 1)

                        If i = 2 Then
                            strFormattedDate = "0" & strFormattedDate
                        End If

                        If Right(strDate, 2) = "PM" Then
                            ' PM hours up to 11 gain 12, so 02 becomes 14; 12 PM stays 12. The
                            ' Integer result is stored back as text.
                            If CInt(strFormattedDate) <= 11 Then
                                strFormattedDate = CInt(strFormattedDate) + 12
                            End If
                        ElseIf Right(strDate, 2) = "AM" And strFormattedDate = "12" Then
                            ' "12:xx AM" is the first hour of the day.
                            strFormattedDate = "00"
                        End If

                        bIsColon = True
                        dateStartPos = i
                    Else
                        ' The minutes between the two colons are appended; a one-digit minute gets
                        ' a zero inserted after the two hour digits.
                        strFormattedDate = strFormattedDate & Mid(strDate, dateStartPos + 1, i - (dateStartPos + 1))

                        If (i - (dateStartPos + 1)) = 1 Then
                            strFormattedDate = Left(strFormattedDate, 2) & "0" & Right(strFormattedDate, 1)
                        End If

                        Exit For
                    End If
                End If
            Next

            FormatMyDateTime = strFormattedDate
        End If
    End Function
    ''' <summary>
    ''' The server name is stored before connecting, so it is set even when the function returns
    ''' False.
    ''' </summary>
    Public Function ConnectSMSServer(strSCCMServer As String, strSiteCode As String) As Boolean
        Dim objSWbemLocator As Object
        Dim objPropertiesColl As Object
        Dim objPropertiesSource As Object
        g_strSCCMServer = strSCCMServer
        Try
            objSWbemLocator = CreateObject("WbemScripting.SWbemLocator")
            ' The first connection to root\sms is used only to find which machine hosts the
            ' provider for the site.
            g_objSWbemServices = objSWbemLocator.ConnectServer(strSCCMServer, "root\sms")

            objPropertiesColl = g_objSWbemServices.InstancesOf("SMS_ProviderLocation")

            For Each objPropertiesSource In objPropertiesColl
                If objPropertiesSource.ProviderForLocalSite = True Then
                    ' The connection is replaced by one to that machine's site namespace; if
                    ' several instances qualify, the last one wins. If none does, the root\sms
                    ' connection stays and True is still returned.
                    g_objSWbemServices = objSWbemLocator.ConnectServer(objPropertiesSource.Machine, "root\sms\site_" & strSiteCode)
                End If
            Next

        Catch
            ' Any failure while creating the locator, connecting or enumerating gives False.
            Return False
        End Try

        Return True


    End Function
    Public Sub RenameCollection(ByVal strName As String, ByVal strNewName As String, ByVal strCollID As String)
        Dim objCollection As Object

        ' The ID is placed in quotes exactly as given to form the key path.
        objCollection = g_objSWbemServices.Get("SMS_Collection.CollectionID='" & strCollID & "'")

        objCollection.Name = strNewName

        ' Put_ writes the changed name back to the provider.
        objCollection.Put_()
    End Sub
    Public Function CreateCollection(ByVal strName As String, ByVal strComment As String, ByVal strParentID As String) As String
        'Creates a new collection
        'Returns the collection ID of the new collection

        Dim objNewCollection As Object
        Dim objCollection As Object
        Dim objNewSubColl As Object

        objNewCollection = g_objSWbemServices.Get("SMS_Collection").SpawnInstance_
        objNewCollection.Comment = strComment
        objNewCollection.Name = strName
        objNewCollection.OwnedByThisSite = True
        ' The collection must be saved first, because Put_ returns the object path whose
        ' CollectionID key holds the ID the provider assigned.
        objCollection = objNewCollection.Put_

        ' A separate relationship instance links the new collection under the parent; the child ID
        ' it stores is the one returned.
        objNewSubColl = g_objSWbemServices.Get("SMS_CollectToSubCollect").SpawnInstance_
        objNewSubColl.parentCollectionID = strParentID
        objNewSubColl.subCollectionID = CStr(objCollection.Keys("CollectionID"))
        objNewSubColl.Put_

        CreateCollection = objNewSubColl.subCollectionID

    End Function
    Public Function GetCollParentFromID(strID As String) As Boolean
        'Query collection objects based on WMI Consols collection list view tool from ConfigMgr

        Dim objColl As Object
        Dim objColls As Object
        Dim strCollQuery As String

        strCollQuery = "SELECT * FROM SMS_CollectToSubCollect WHERE subCollectionID = '" & EscapeWqlString(strID) & "'"

        objColls = g_objSWbemServices.ExecQuery(strCollQuery)
        ' Only the first relationship row found is used; when none exists, False is returned and
        ' g_strParentCollID keeps its earlier value.
        For Each objColl In objColls
            If Not objColl Is Nothing Then
                g_strParentCollID = objColl.ParentCollectionID
                Return True
            End If
        Next

        Return False
    End Function
    Public Function CheckCollExists(ByVal strName As String, ByVal strParentID As String) As Boolean
        Dim objSubCollClass As Object
        Dim objSubCollObj As Object
        Dim objSubCollColl As Object
        Dim strMembersQuery As String

        strMembersQuery = "SELECT * FROM SMS_CollectToSubCollect WHERE parentCollectionID = '" & EscapeWqlString(strParentID) & "'"

        objSubCollClass = g_objSWbemServices.ExecQuery(strMembersQuery)
        ' Each child link of the parent needs its own Get to read the child's name, so the cost
        ' grows with the number of children.
        For Each objSubCollObj In objSubCollClass
            objSubCollColl = g_objSWbemServices.Get("SMS_Collection.CollectionID='" & objSubCollObj.subCollectionID & "'")
            ' The first child whose name equals strName ends the search with True.
            If objSubCollColl.Name = strName Then
                Return True
            End If

        Next

        Return False
    End Function
    Public Function GetCollectionIDFromName(ByVal strCollectionName As String) As String
        Dim objColl As Object
        Dim objColls As Object
        Dim strCollQuery As String

        On Error Resume Next


        strCollQuery = "SELECT * FROM SMS_Collection WHERE Name = '" & EscapeWqlString(strCollectionName) & "'"

        objColls = g_objSWbemServices.ExecQuery(strCollQuery)

        ' Names need not be unique; the first collection returned supplies the ID, and no match
        ' gives an empty string.
        For Each objColl In objColls
            If Not objColl Is Nothing Then
                GetCollectionIDFromName = objColl.CollectionID
                Exit Function
            End If
        Next

        GetCollectionIDFromName = ""
    End Function
    Public Function GetCollectionNameFromID(ByVal strCollectionID As String) As String

        ' Purpose: Gets the Collections Name from its ID
        'Haven't found a safe way to test for null or empty results from a WMI select string

        On Error Resume Next

        Dim objCollection As Object

        ' If Get fails, objCollection stays Nothing, reading Name errors as well, and the function
        ' returns Nothing instead of throwing.
        objCollection = g_objSWbemServices.Get("SMS_Collection.CollectionID='" & strCollectionID & "'")

        GetCollectionNameFromID = objCollection.Name

    End Function
    Public Function CreateCollectionsList() As Boolean

        Dim objSMSCollection As Object
        Dim objSMSCollections As Object
        Dim i As Integer

        FormProgBar.TimerGetCollData.Stop()

        'Get the Number of Collections to create the array
        Try
            objSMSCollections = g_objSWbemServices.ExecQuery("Select * From SMS_Collection")

            g_numCollections = objSMSCollections.Count()
            ' The arrays are sized to the count; with zero collections they are empty, so writing
            ' index 0 throws and the Catch reports failure.
            ReDim g_strCollectionNames(g_numCollections - 1)
            g_strCollectionNames(0) = "Initialised"
            ReDim g_strCollectionIDS(g_numCollections - 1)
            g_strCollectionIDS(0) = ""


        Catch
            MsgBox("Could not get collection list. You may not have the correct privileges to access the collections.")
            Return False
        End Try

        FormProgBar.pbGetCollectionData.Minimum = 1
        FormProgBar.pbGetCollectionData.Maximum = g_numCollections
        FormProgBar.pbGetCollectionData.Value = 1
        FormProgBar.pbGetCollectionData.Step = 1

        FormProgBar.lblGetCollectionData.Text = "Getting Collections Name 1 of " & g_numCollections
        FormProgBar.Refresh()

        i = 0
        ' Each collection fills index i in enumeration order, keeping g_strCollectionNames and
        ' g_strCollectionIDS parallel.
        For Each objSMSCollection In objSMSCollections
            If g_strCollectionNames(0) = "Initialised" Then
                g_strCollectionNames(0) = objSMSCollection.Name
                g_strCollectionIDS(0) = objSMSCollection.CollectionID
            Else
                g_strCollectionNames(i) = objSMSCollection.Name
                g_strCollectionIDS(i) = objSMSCollection.CollectionID
            End If
            ' The label shows i before it is incremented, so the first item reads 0 of N.
            FormProgBar.lblGetCollectionData.Text = "Getting Collections Names " & i & " of " & g_numCollections
            FormProgBar.Refresh()
            FormProgBar.pbGetCollectionData.PerformStep()
            i = i + 1
        Next


        Return True

    End Function
    Public Sub AddMachinesToCollection()
        Dim objSMSCollection As Object
        Dim objCollectionRule As Object
        Dim objSMSResources As Object
        Dim objSMSResource As Object
        Dim strResourceID As String
        Dim strline As String
        Dim i As Integer

        formAddMacsProgress.Show()

        ReDim g_strMacsAdded(0)
        g_strMacsAdded(0) = "Initialised"
        ReDim g_strMacsNotAdded(0)
        g_strMacsNotAdded(0) = "Initialised"


        ' The collection is fetched once and reused for every rule added below.
        objSMSCollection = g_objSWbemServices.Get("SMS_Collection.CollectionID=""" & g_strCollID & """")

        ' The file is read once only to count lines for the progress bar maximum; blank lines
        ' count too, although they do not step the bar.
        FileOpen(1, g_strColDataFile, OpenMode.Input)

        Do While Not EOF(1)

            ' Read in next item
            strline = LineInput(1)
            i = i + 1
        Loop

        FileClose(1)

        formAddMacsProgress.pbAddMacsProgress.Minimum = 1
        formAddMacsProgress.pbAddMacsProgress.Maximum = i
        formAddMacsProgress.pbAddMacsProgress.Step = 1

        FileOpen(1, g_strColDataFile, OpenMode.Input)

        Do While Not EOF(1)

            ' Read in next item
            strline = LineInput(1)

            If strline <> "" Then
                ' Each non-empty line is taken as a NetBIOS name and matched against system
                ' resources.
                objSMSResources = g_objSWbemServices.ExecQuery("SELECT ResourceId FROM SMS_R_System WHERE NetbiosName ='" & EscapeWqlString(strline) & "'")

                If objSMSResources.Count() >= 1 Then
                    strResourceID = 0
                    'loop through resource ids
                    For Each objSMSResource In objSMSResources
                        ' strResourceID starts as "0", and each matching resource with a nonzero
                        ' ID gets a direct rule named after the line.
                        strResourceID = objSMSResource.ResourceID
                        'if resource ID is not 0 then add to collection

                        If strResourceID <> 0 Then
                            objCollectionRule = g_objSWbemServices.Get("SMS_CollectionRuleDirect").SpawnInstance_

                            objCollectionRule.ResourceClassName = "SMS_R_System"
                            objCollectionRule.ResourceID = strResourceID
                            objCollectionRule.RuleName = strline

                            objSMSCollection.AddMembershipRule(objCollectionRule)

                            objSMSCollection.RequestRefresh(False)
                        End If
                        ' The name is recorded once per returned resource, so a name matching two
                        ' records appears twice in g_strMacsAdded.
                        If g_strMacsAdded(0) = "Initialised" Then
                            g_strMacsAdded(0) = strline
                        Else
                            ReDim Preserve g_strMacsAdded(0 To UBound(g_strMacsAdded) + 1)
                            g_strMacsAdded(UBound(g_strMacsAdded)) = strline
                        End If
                        formAddMacsProgress.lblMacNameAdded.Text = "Machine Name Added: " & strline
                        formAddMacsProgress.Refresh()
                    Next
                Else
                    ' A name with no matching resource goes to g_strMacsNotAdded, again replacing
                    ' the "Initialised" placeholder first.
                    If g_strMacsNotAdded(0) = "Initialised" Then
                        g_strMacsNotAdded(0) = strline
                    Else
                        ReDim Preserve g_strMacsNotAdded(0 To UBound(g_strMacsNotAdded) + 1)
                        g_strMacsNotAdded(UBound(g_strMacsNotAdded)) = strline
                    End If

                    formAddMacsProgress.lblMacNameAdded.Text = "Machine Name Could Not be Added: " & strline
                    formAddMacsProgress.Refresh()
                End If
                formAddMacsProgress.pbAddMacsProgress.PerformStep()
                formAddMacsProgress.Refresh()

            End If
        Loop

        FileClose(1)

        ' One final refresh request follows all the per-rule requests made inside the loop.
        objSMSCollection.RequestRefresh(True)

        formAddMacsProgress.Close()
        ' The results form is shown modally, so this routine returns only after the user closes
        ' it.
        formResults.ShowDialog()


    End Sub

End Module
