' STAND-IN for the site's dbquery web service (dbquery/dbquery_mdp.aspx), serving
' http://localhost:7749/dbquery/dbquery_mdp.aspx over PostgreSQL. A POST carries sid (the site
' id that replaces '[SID]'), sql (a SQL Server statement) and @name values for the statement's
' parameters. It rewrites only what PostgreSQL can't run of the given statements and answers
' <dbquery> with one <row> of column names and one <row> a result row, each value a <c>.
' The DBQUERY_CONNECTION setting names the database (see start.sh).
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Web
Imports System.Xml
Imports Npgsql

Module dbquery

    Sub Main()
        Dim listener As New HttpListener
        Dim connection_string As String = If(Environment.GetEnvironmentVariable("DBQUERY_CONNECTION"),
                                              "Host=127.0.0.1;Port=55432;Username=postgres;Database=dshuttle;Pooling=false")
        '-
        listener.Prefixes.Add("http://localhost:7749/dbquery/")
        listener.Start()
        Console.WriteLine("dbquery stand-in listening on http://localhost:7749/dbquery/dbquery_mdp.aspx")
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Dim answer As Byte() = Encoding.UTF8.GetBytes(run_query(context.Request, connection_string))
                context.Response.ContentType = "text/xml; charset=utf-8"
                context.Response.OutputStream.Write(answer, 0, answer.Length)
            Catch ex As Exception
                Dim message As Byte() = Encoding.UTF8.GetBytes(ex.Message)
                Console.WriteLine("ERROR: " & ex.Message)
                context.Response.StatusCode = 500
                context.Response.OutputStream.Write(message, 0, message.Length)
            End Try
            context.Response.Close()
        Loop
    End Sub

    Function rewrite_sql(ByVal sql As String, ByVal site_id As String) As String
        'COMMENTS: ONLY WHAT POSTGRESQL CAN'T RUN OF THE GIVEN SQL SERVER STATEMENTS IS REWRITTEN.
        sql = sql.Replace("[SID]", site_id.Replace("'", "''"))
        sql = Regex.Replace(sql, "TOP\s*\(\s*100\s*\)\s*PERCENT", "", RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "^\s*delete\s+(?!from\s)", "delete from ", RegexOptions.IgnoreCase)
        Return sql.Replace("[content]", "content")
    End Function

    Function run_query(ByVal request As HttpListenerRequest, ByVal connection_string As String) As String
        Dim form As Specialized.NameValueCollection
        Dim answer As New StringBuilder
        Dim column As Integer
        '-
        Using reader As New StreamReader(request.InputStream, Encoding.UTF8)
            form = HttpUtility.ParseQueryString(reader.ReadToEnd(), Encoding.UTF8)
        End Using
        Using connection As New NpgsqlConnection(connection_string)
            connection.Open()
            Using command As New NpgsqlCommand(rewrite_sql(form("sql"), If(form("sid"), "")), connection)
                For Each key As String In form.AllKeys
                    If key.StartsWith("@") Then command.Parameters.AddWithValue(key.Substring(1), form(key))
                Next
                Using rows As NpgsqlDataReader = command.ExecuteReader()
                    Using writer As XmlWriter = XmlWriter.Create(answer, New XmlWriterSettings With {.CheckCharacters = False, .OmitXmlDeclaration = True})
                        writer.WriteStartElement("dbquery")
                        If rows.FieldCount > 0 Then
                            writer.WriteStartElement("row")
                            For column = 0 To rows.FieldCount - 1
                                writer.WriteElementString("c", rows.GetName(column).ToLowerInvariant())
                            Next
                            writer.WriteEndElement()
                            Do While rows.Read()
                                writer.WriteStartElement("row")
                                For column = 0 To rows.FieldCount - 1
                                    writer.WriteElementString("c", as_text(rows.GetValue(column)))
                                Next
                                writer.WriteEndElement()
                            Loop
                        End If
                        writer.WriteEndElement()
                    End Using
                End Using
            End Using
        End Using
        Return answer.ToString()
    End Function

    Function as_text(ByVal value As Object) As String
        'DATES GO OUT IN ISO FORM, WHICH THE CLIENT READS IN ANY CULTURE.
        If TypeOf value Is DBNull Then Return ""
        If TypeOf value Is Date Then Return CDate(value).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        If TypeOf value Is DateOnly Then Return CType(value, DateOnly).ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
        Return Convert.ToString(value, CultureInfo.InvariantCulture)
    End Function

End Module
