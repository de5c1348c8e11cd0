''' <summary>
''' Session globals. In the product the menu program sets them after login, before it opens a
''' screen of this module; here the example host (or a test) does.
''' </summary>
Public Module Globals
    Public sComponentPath As String
    Public sMenudesc As String
    Public sCompName As String
    Public sUserId As String
    Public sAccess As String
    Public sIsErrors As Integer
    Public sErrMessage As String
    Public dsnCompType As String
    Public dsnCompStr As String
End Module
