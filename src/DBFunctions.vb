Imports MySqlConnector

''' <summary>
''' Database access for the module. dsnCompType names the kind of database; MariaDB (MySQL) is the
''' one served, through MySqlConnector.
''' </summary>
Public Module DBFunctions
    ''' <summary>Runs a query and returns its rows. Values for parameters in the SQL are passed at the end.</summary>
    Public Function getdata(ByVal mCompType As String, ByVal mConnStr As String, ByVal mQuery As String, ByVal ParamArray mParams() As MySqlParameter) As DataTable
        Dim mData As New DataTable
        Using mConn As New MySqlConnection(mConnStr), mCmd As New MySqlCommand(mQuery, mConn)
            mCmd.Parameters.AddRange(mParams)
            Using mAdapter As New MySqlDataAdapter(mCmd)
                mAdapter.Fill(mData)
            End Using
        End Using
        Return mData
    End Function

    ''' <summary>Runs a statement. Returns "" on success, else the error's message.</summary>
    Public Function Exec_SQL(ByVal mCompType As String, ByVal mConnStr As String, ByVal mQuery As String) As String
        Try
            Using mConn As New MySqlConnection(mConnStr), mCmd As New MySqlCommand(mQuery, mConn)
                mConn.Open()
                mCmd.ExecuteNonQuery()
            End Using
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
End Module
