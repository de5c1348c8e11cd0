Imports MySqlConnector

''' <summary>Reads for the screens of this module, from the database that dsnCompType/dsnCompStr name.</summary>
Public Module HMWebAPIs
    ''' <summary>
    ''' consid and consname of the consultants whose code is consid (0: any) and whose name contains
    ''' findText, in code order.
    ''' </summary>
    Public Function hmconsultants_getdata(ByVal consid As String, ByVal findText As String) As DataTable
        Dim mQuery As String
        mQuery = "Select consid, consname From HMConsultants "
        mQuery = mQuery & "Where (@consid = 0 Or consid = @consid) And Instr(IfNull(consname, ''), @findtext) > 0 "
        mQuery = mQuery & "Order By consid"
        Return DBFunctions.getdata(dsnCompType, dsnCompStr, mQuery, New MySqlParameter("@consid", Val(consid)), New MySqlParameter("@findtext", findText))
    End Function
End Module
