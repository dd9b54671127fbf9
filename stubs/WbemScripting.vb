' Stand-in for the WMI scripting interface (WbemScripting) as an SCCM site's SMS Provider answers it.
' There is no COM and no site server here: CreateObject("WbemScripting.SWbemLocator") finds this class
' by its full name, and late binding reaches the members below by name. The site is read from a
' plain-text data file (SmsSite.txt) and every change is written back to it.
Namespace WbemScripting

    Public Class SWbemLocator

        ''' <summary>
        ''' The data file named by SMS_PROVIDER_DATA, else the copy of SmsSite.txt beside the program.
        ''' </summary>
        Public Shared Function DataFile() As String
            Dim strFile As String = Environment.GetEnvironmentVariable("SMS_PROVIDER_DATA")
            If String.IsNullOrEmpty(strFile) Then
                strFile = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SmsSite.txt")
            End If
            Return strFile
        End Function

        ''' <summary>
        ''' Serves root\sms and root\sms\site_(code) on the machine of a provider in the data file.
        ''' </summary>
        Public Function ConnectServer(ByVal strServer As String, ByVal strNamespace As String) As SWbemServices
            Dim objServices As New SWbemServices(DataFile())
            For Each objProvider As SWbemObject In objServices.InstancesOf("SMS_ProviderLocation")
                If SWbemServices.SameText(objProvider.Properties("Machine"), strServer) _
                    And (SWbemServices.SameText(strNamespace, "root\sms") _
                         Or SWbemServices.SameText(strNamespace, "root\sms\site_" & objProvider.Properties("SiteCode"))) Then
                    Return objServices
                End If
            Next
            Throw New COMException("The RPC server is unavailable: \\" & strServer & "\" & strNamespace)
        End Function

    End Class

    Public Class SWbemServices

        Private ReadOnly m_strDataFile As String
        Private ReadOnly m_strComments As New List(Of String)
        Friend ReadOnly Instances As New List(Of SWbemObject)

        ''' <summary>
        ''' Each line of the data file is a class name and then Property=Value pairs, split by tabs.
        ''' Lines that start with # are kept as they are.
        ''' </summary>
        Friend Sub New(ByVal strDataFile As String)
            m_strDataFile = strDataFile
            For Each strLine As String In File.ReadAllLines(strDataFile)
                If strLine.StartsWith("#") Then
                    m_strComments.Add(strLine)
                ElseIf strLine <> "" Then
                    Dim strFields() As String = strLine.Split(vbTab)
                    Dim objInstance As New SWbemObject(Me, strFields(0))
                    For Each strField As String In strFields.Skip(1)
                        Dim pos As Integer = strField.IndexOf("=")
                        objInstance.Properties(strField.Substring(0, pos)) = strField.Substring(pos + 1)
                    Next
                    Instances.Add(objInstance)
                End If
            Next
        End Sub

        Friend Shared Function SameText(ByVal strA As String, ByVal strB As String) As Boolean
            Return String.Equals(strA, strB, StringComparison.OrdinalIgnoreCase)
        End Function

        Friend Sub Save()
            File.WriteAllLines(m_strDataFile, m_strComments.Concat(Instances.Select(Function(o) o.ClassName & String.Concat(o.Properties.Select(Function(p) vbTab & p.Key & "=" & Convert.ToString(p.Value))))))
        End Sub

        Public Function InstancesOf(ByVal strClass As String) As List(Of SWbemObject)
            Return Instances.Where(Function(o) SameText(o.ClassName, strClass)).ToList()
        End Function

        ''' <summary>
        ''' WQL of the forms SELECT ... FROM class, and SELECT ... FROM class WHERE property = 'value'
        ''' with \\ and \' escapes in the value. Every property of each instance found is returned.
        ''' </summary>
        Public Function ExecQuery(ByVal strQuery As String) As List(Of SWbemObject)
            Dim m As Match = Regex.Match(strQuery, "^\s*SELECT\s+.+?\s+FROM\s+(\w+)(?:\s+WHERE\s+(\w+)\s*=\s*'((?:[^'\\]|\\.)*)')?\s*$", RegexOptions.IgnoreCase)
            If Not m.Success Then
                Throw New COMException("Invalid query: " & strQuery)
            End If
            Return Where(m.Groups(1).Value, m.Groups(2), Regex.Replace(m.Groups(3).Value, "\\(.)", "$1"))
        End Function

        Private Function Where(ByVal strClass As String, ByVal objProperty As Group, ByVal strValue As String) As List(Of SWbemObject)
            Return InstancesOf(strClass).Where(Function(o) Not objProperty.Success OrElse (o.Properties.ContainsKey(objProperty.Value) AndAlso SameText(o.Properties(objProperty.Value), strValue))).ToList()
        End Function

        ''' <summary>
        ''' A class name alone gives that class, to spawn instances of; Class.Key='value' (or "value")
        ''' gives that instance, and an instance that isn't there throws.
        ''' </summary>
        Public Function [Get](ByVal strPath As String) As SWbemObject
            Dim m As Match = Regex.Match(strPath, "^(\w+)(?:\.(\w+)=(['""])(.*)\3)?$")
            If Not m.Groups(2).Success Then
                Return New SWbemObject(Me, m.Groups(1).Value)
            End If
            For Each objInstance As SWbemObject In Where(m.Groups(1).Value, m.Groups(2), m.Groups(4).Value)
                Return objInstance
            Next
            Throw New COMException("Not found: " & strPath)
        End Function

    End Class

    ''' <summary>
    ''' A class or an instance. Its WMI properties are read and written by name, whatever the case.
    ''' </summary>
    Public Class SWbemObject
        Inherits DynamicObject

        Private ReadOnly m_objServices As SWbemServices
        Friend ReadOnly ClassName As String
        Friend ReadOnly Properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(ByVal objServices As SWbemServices, ByVal strClass As String)
            m_objServices = objServices
            ClassName = strClass
        End Sub

        Public Overrides Function TryGetMember(ByVal binder As GetMemberBinder, ByRef result As Object) As Boolean
            Return Properties.TryGetValue(binder.Name, result)
        End Function

        Public Overrides Function TrySetMember(ByVal binder As SetMemberBinder, ByVal value As Object) As Boolean
            Properties(binder.Name) = value
            Return True
        End Function

        Public Function SpawnInstance_() As SWbemObject
            Return New SWbemObject(m_objServices, ClassName)
        End Function

        ''' <summary>
        ''' Stores the object; a new SMS_Collection gets the next free ID of the site's code.
        ''' </summary>
        Public Function Put_() As SWbemObjectPath
            If Not m_objServices.Instances.Contains(Me) Then
                If ClassName = "SMS_Collection" And Not Properties.ContainsKey("CollectionID") Then
                    Dim strSiteCode As String = m_objServices.InstancesOf("SMS_ProviderLocation")(0).Properties("SiteCode")
                    Dim numLast As Integer = m_objServices.InstancesOf(ClassName).Select(Function(o) CStr(o.Properties("CollectionID"))) _
                        .Where(Function(s) s.StartsWith(strSiteCode)).Select(Function(s) Convert.ToInt32(s.Substring(strSiteCode.Length), 16)).DefaultIfEmpty(0).Max()
                    Properties("CollectionID") = strSiteCode & (numLast + 1).ToString("X5")
                End If
                m_objServices.Instances.Add(Me)
            End If
            m_objServices.Save()
            Return New SWbemObjectPath(Me)
        End Function

        ''' <summary>
        ''' Stores the direct rule for this collection, as an SMS_CollectionRuleDirect line with its
        ''' CollectionID.
        ''' </summary>
        Public Sub AddMembershipRule(ByVal objRule As SWbemObject)
            Dim objStored As New SWbemObject(m_objServices, objRule.ClassName)
            objStored.Properties("CollectionID") = Properties("CollectionID")
            For Each objProperty As KeyValuePair(Of String, Object) In objRule.Properties
                objStored.Properties(objProperty.Key) = objProperty.Value
            Next
            m_objServices.Instances.Add(objStored)
            m_objServices.Save()
        End Sub

        ''' <summary>
        ''' Membership is not evaluated here: there are no clients to evaluate.
        ''' </summary>
        Public Sub RequestRefresh(Optional ByVal bIncludeSubcollections As Boolean = False)
        End Sub

    End Class

    Public Class SWbemObjectPath

        Private ReadOnly m_objInstance As SWbemObject

        Friend Sub New(ByVal objInstance As SWbemObject)
            m_objInstance = objInstance
        End Sub

        Public ReadOnly Property Keys(ByVal strName As String) As Object
            Get
                Return m_objInstance.Properties(strName)
            End Get
        End Property

    End Class

End Namespace
