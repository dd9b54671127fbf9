''' <summary>
''' Declares the constants and mutable globals shared across the program: registry key names, two
''' registry key handles, and the strings, arrays, count and untyped object that describe
''' collections, the server and MAC address results. Nothing here assigns the variables, so until
''' other code sets them the arrays and objects are Nothing and the count is zero.
''' </summary>
Module Declares

#Region "Constants"

    Public Const COMPANY_NAME As String = "Melreren"
    Public Const PRODUCT_ROOT_KEY As String = "SCCMAddMacColl"
    Public Const SERVER_NAMES_KEY As String = "SCCMServerNames"
    Public Const SITE_NAMES_KEY As String = "SCCMSiteNames"

#End Region

#Region "Global Variables"

    Public g_strCollectionInfo(,) As String

    Public g_strCollectionNames() As String
    Public g_strSCCMServer As String
    Public g_objSWbemServices As Object
    Public g_strColDataFile As String
    Public g_strParentCollID As String
    Public g_strCollID As String
    Public g_strCollectionIDS() As String
    Public g_strMacsAdded() As String
    Public g_strMacsNotAdded() As String

    Public g_numCollections As Integer

#End Region

#Region "Registry Variables"

    Public g_ServerRegKey As Microsoft.Win32.RegistryKey
    Public g_SiteRegKey As Microsoft.Win32.RegistryKey

#End Region

#Region "Enumerations"

#End Region

End Module
