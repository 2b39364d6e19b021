Imports System.Collections.Specialized
Imports System.Net
Imports System.Xml

Public Class webdata

    Private Sub webdata_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        'COMMENTS: EACH SHOWDIALOG RUNS THE STATEMENT, THEN THE DIALOG CLOSES ITSELF.
        If Me.Visible Then
            ' ShowDialog returns to its caller only after this query has run, so each caller reads
            ' webdata_rowcnt and webdata_fields right after showing the form.
            Call run_query()
            ' Close is queued with BeginInvoke, so it runs after this handler has returned rather
            ' than in the middle of the form being shown.
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
        End If
    End Sub

    Private Sub run_query()
        'COMMENTS: SEND WEBDATA_SQL WITH THE MAIN FORM'S SITE ID TO THE DATA SERVICE AND KEEP ITS ROWS.
        Dim request_values As New NameValueCollection
        Dim response_xml As New XmlDocument
        Dim row_nodes As XmlNodeList
        Dim row, column As Integer
        '-
        webdata_rowcnt = 0
        ' The results are reset before the request, so a failed call leaves zero rows and a 1 by 1
        ' empty array, never the rows of the last query.
        ReDim webdata_fields(0, 0)
        Try
            request_values.Add("sid", frmMainPage.i_site_id.Text)
            request_values.Add("sql", webdata_sql)
            For Each parameter As KeyValuePair(Of String, String) In webdata_parameters
                request_values.Add("@" & parameter.Key, parameter.Value)
            Next
            Using client As New WebClient
                client.Encoding = System.Text.Encoding.UTF8
                response_xml.LoadXml(System.Text.Encoding.UTF8.GetString(client.UploadValues(webdata_url, "POST", request_values)))
            End Using
            row_nodes = response_xml.DocumentElement.SelectNodes("row")
            ' More than one row is needed because row 0 carries only the column names, so a header
            ' alone counts as no rows; a header with 3 result rows gives webdata_rowcnt 4.
            If row_nodes.Count > 1 Then
                ' The number of columns is taken from the header row.
                ReDim webdata_fields(row_nodes.Count - 1, row_nodes(0).ChildNodes.Count - 1)
                For row = 0 To row_nodes.Count - 1
                    For column = 0 To row_nodes(row).ChildNodes.Count - 1
                        webdata_fields(row, column) = row_nodes(row).ChildNodes(column).InnerText
                    Next column
                Next row
                webdata_rowcnt = row_nodes.Count
            End If
        Catch ex As Exception
            ' The logged statement has each mdp_ prefix replaced with table_name_.
            Call mdp_log(product_id & ", Web Data", "ERROR:  " & ex.Message & " / " & Replace(webdata_sql, "mdp_", "table_name_"))
        End Try
        ' The parameters are cleared even after a failure, so a caller must add them again before
        ' each ShowDialog.
        webdata_parameters.Clear()
    End Sub

End Class
