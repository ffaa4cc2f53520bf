Friend Module dataReaderExtensions

    ''' <summary>
    ''' Reads a data field from the database, and always returns a String value, 
    ''' even if the field value is DBNull. When the field value is DBNull, 
    ''' this method returns an empty String. Otherwise, the actual field value 
    ''' is returned.
    ''' </summary>

    Public Function ReadNullAsEmptyString(ByVal reader As System.Data.IDataReader, ByVal fieldName As String) As String
        If IsDBNull(reader(fieldName)) Then
            Return String.Empty
        End If

        Return CType(reader(fieldName), String)
    End Function

    Public Function ReadString(ByVal reader As System.Data.IDataReader,
                               ByVal fieldOrdinal As Integer) As String

        If IsDBNull(reader(fieldOrdinal)) Then
            Return ""
        End If

        Return CType(reader(fieldOrdinal), String)

    End Function

    Public Function PrepMySQLString(ByVal str As String)

        If String.IsNullOrEmpty(str) Then
            str = String.Empty
        End If

        Return str

    End Function

End Module
