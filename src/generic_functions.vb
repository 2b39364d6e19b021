Imports System.IO

Module generic_functions

#Region "Shared Values"
    'PRODUCT NAME THAT STARTS EVERY LOG SECTION.
    Public Const product_id As String = "DShuttle"
    '-
    'COLOURS THAT THE BUTTONS AND THE STATUS STRIP SWITCH BETWEEN WHILE WORK RUNS.
    Public button_background_normal As Color = SystemColors.Control
    Public button_background_updated As Color = Color.LightGreen
    Public panel_background_normal As Color = SystemColors.Control
    '-
    'THE LOG IS CUT BACK TO ITS NEWEST HALF ONCE IT PASSES THIS SIZE.
    Private Const log_file_limit As Long = 2097152
#End Region

#Region "Log Methods"

    Private Function log_file_name() As String
        Return Application.StartupPath & "\DShuttle.log"
    End Function

    Public Sub obreren_log(ByVal section As String, ByVal message As String)
        'COMMENTS: APPEND ONE TIME-STAMPED LINE TO THE LOG FILE BESIDE THE PROGRAM.
        Try
            File.AppendAllText(log_file_name(), Format(Now(), "yyyy-MM-dd HH:mm:ss") & "  " & section & "  " & message & vbCrLf)
        Catch ex As Exception
            'DO NOTHING: A LOG THAT CAN'T BE WRITTEN STOPS NO ROUTINE.
        End Try
    End Sub

    Public Sub mdp_log(ByVal section As String, ByVal message As String)
        Call obreren_log(section, message)
    End Sub

    Public Sub trim_log_file()
        'COMMENTS: KEEP THE NEWEST HALF OF A LOG THAT HAS PASSED ITS LIMIT.
        Dim log_text As String
        '-
        Try
            If File.Exists(log_file_name()) AndAlso New FileInfo(log_file_name()).Length > log_file_limit Then
                log_text = File.ReadAllText(log_file_name())
                log_text = log_text.Substring(log_text.Length - log_file_limit \ 2)
                log_text = log_text.Substring(log_text.IndexOf(vbLf) + 1)
                File.WriteAllText(log_file_name(), log_text)
            End If
        Catch ex As Exception
            Call obreren_log(product_id & ", Trim Log File", "ERROR:  " & ex.Message)
        End Try
    End Sub

#End Region

#Region "Input Methods"

    Public Sub sanitize_data(ByRef value As String, ByVal mode As Integer)
        'COMMENTS: THE VALUE GOES BETWEEN SINGLE QUOTES INTO A STATEMENT, SO EACH QUOTE IS DOUBLED
        'AND THE VALUE IS STORED AS IT WAS TYPED.  MODES: 1 TEXT, 3 E-MAIL ADDRESS OR USER ID, 4 FILE NAME.
        If value Is Nothing Then
            value = ""
        End If
        If mode = 3 Then
            value = Trim(value)
        End If
        value = Replace(value, "'", "''")
    End Sub

#End Region

End Module
