Module webdata_functions

#Region "Shared Values"
    'THE STATEMENT TO RUN; IT NAMES THE SITE AS '[SID]'.
    Public webdata_sql As String = ""
    'VALUES THAT A STATEMENT NAMES AS @NAME, HANDED TO THE SERVICE AS PARAMETERS AND CLEARED AFTER EACH CALL.
    Public webdata_parameters As New Dictionary(Of String, String)
    'THE DATA SERVICE: THE PRODUCTION ADDRESS UNLESS THE DSHUTTLE_WEBDATA_URL SETTING NAMES ANOTHER.
    Public webdata_url As String = If(Environment.GetEnvironmentVariable("DSHUTTLE_WEBDATA_URL"), "http://www.PriveLio.com/dbquery/dbquery_mdp.aspx")
    '0 WHEN NO ROW CAME BACK; ELSE THE ROWS PLUS ONE: ROW 0 HOLDS THE COLUMN NAMES, ROWS 1 TO WEBDATA_ROWCNT - 1 THE VALUES.
    Public webdata_rowcnt As Integer = 0
    Public webdata_fields(0, 0) As String
    Private random_numbers As New Random()
#End Region

#Region "Query Methods"

    Public Function get_column_id(ByVal column_name As String) As Integer
        'COMMENTS: THE POSITION OF A COLUMN IN THE LAST RESULT, -1 WHEN IT ISN'T THERE.
        Dim i As Integer
        '-
        For i = 0 To webdata_fields.GetUpperBound(1)
            If LCase(webdata_fields(0, i)) = LCase(column_name) Then
                Return i
            End If
        Next i
        Return -1
    End Function

    Public Function random_and_for_query() As String
        'COMMENTS: A CONDITION THAT IS ALWAYS TRUE AND DIFFERS FROM CALL TO CALL, SO THAT NO CACHE ANSWERS A REPEATED STATEMENT.
        Dim n As Integer = random_numbers.Next(1, 999999999)
        Return "(" & n & " = " & n & ")"
    End Function

#End Region

End Module
