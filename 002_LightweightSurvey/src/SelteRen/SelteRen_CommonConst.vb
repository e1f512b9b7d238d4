Namespace SelteRen
Module SelteRen_CommonConst

    ''' <summary>
    ''' Both the database and the connection constants below are fixed here. The server side holds
    ''' the values that take effect.
    ''' </summary>
    Public Const DBName As String = "SelteRen_License"
    '############################################################################################################################
    '## Do not modify these variable. Changes have to be made on the server ONLY By SelteRen. Modification arent taken in count. ##
    '############################################################################################################################
    'Constant used to connect to our server
    Public Const DBUserID As String = "<DB_USER_ID>"
    Public Const DBPassword As String = "<DB_PASSWORD>"

    Public Const LicenseProductKeyMask As String = "AAAAAA-AAAAAA-AAAAAA-AAAAAAaaaaa"

    'Constant related to the web url where we can verify the licence
    Public Const SelteRenSqlServerURL As String = "license-server.example"
    Public Const SelteRenDomain As String = "www.softwarevendor.example"

    ''' <summary>
    ''' Counted in days, as the trailing comment states.
    ''' </summary>
    Public Const OfflineLicenseDuration As Integer = 7 ' In days

End Module
End Namespace
