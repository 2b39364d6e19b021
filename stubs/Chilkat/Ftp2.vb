' STAND-IN for Chilkat.Ftp2, the commercial FTP client that no package registry serves.
' It keeps only the members that DShuttle calls and does real FTP through the framework's
' FtpWebRequest. Its licence unlock stays in force: UnlockComponent accepts no code, so only a
' test's own call of AllowForTest opens it.
Imports System.IO
Imports System.Net

Namespace Chilkat

    Public Class Ftp2

        Private Shared test_unlocked As Boolean = False
        Private unlocked As Boolean = False
        Private remote_dir As String = ""
        Private binary_mode As Boolean = True

        Public Property Hostname As String = ""
        Public Property Username As String = ""
        Public Property Password As String = ""

        ''' <summary>For tests only: lets the next UnlockComponent calls pass.</summary>
        Public Shared Sub AllowForTest(ByVal allow As Boolean)
            test_unlocked = allow
        End Sub

        ''' <summary>
        ''' The code is ignored here, and the result is only the flag that AllowForTest set, unlike
        ''' Chilkat, which checks the code it is given.
        ''' </summary>
        Public Function UnlockComponent(ByVal unlock_code As String) As Boolean
            unlocked = test_unlocked
            Return unlocked
        End Function

        Private Function remote_uri(ByVal path As String) As String
            If Not path.StartsWith("/") Then
                path = remote_dir.TrimEnd("/"c) & "/" & path
            End If
            Return "ftp://" & Hostname & "/" & path.TrimStart("/"c)
        End Function

        Private Function create_request(ByVal path As String, ByVal method As String) As FtpWebRequest
            Dim request As FtpWebRequest = CType(WebRequest.Create(remote_uri(path)), FtpWebRequest)
            '-
            If Not unlocked Then
                Throw New InvalidOperationException("The component is not unlocked.")
            End If
            request.Method = method
            request.Credentials = New NetworkCredential(Username, Password)
            request.UseBinary = binary_mode
            request.UsePassive = True
            request.KeepAlive = False
            Return request
        End Function

        Private Function send(ByVal path As String, ByVal method As String) As FtpWebResponse
            Return CType(create_request(path, method).GetResponse(), FtpWebResponse)
        End Function

        Public Function Connect() As Boolean
            Try
                send("/", WebRequestMethods.Ftp.PrintWorkingDirectory).Close()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Unlike Chilkat, which sends the change to the server and fails on a missing folder, this
        ''' stub only records the path and always returns True.
        ''' </summary>
        Public Function ChangeRemoteDir(ByVal path As String) As Boolean
            remote_dir = If(path.StartsWith("/"), path, remote_dir.TrimEnd("/"c) & "/" & path)
            Return True
        End Function

        Public Sub SetTypeAscii()
            binary_mode = False
        End Sub

        Public Sub SetTypeBinary()
            binary_mode = True
        End Sub

        Public Function PutFile(ByVal local_path As String, ByVal remote_path As String) As Boolean
            Dim content As Byte()
            '-
            Try
                content = File.ReadAllBytes(local_path)
                Dim request As FtpWebRequest = create_request(remote_path, WebRequestMethods.Ftp.UploadFile)
                Using upload As Stream = request.GetRequestStream()
                    upload.Write(content, 0, content.Length)
                End Using
                request.GetResponse().Close()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Function GetTextDirListing(ByVal path As String) As String
            'THE SERVER'S LISTING AS TEXT, EMPTY WHEN NOTHING MATCHES.
            Try
                Using response As FtpWebResponse = send(path, WebRequestMethods.Ftp.ListDirectoryDetails)
                    Using reader As New StreamReader(response.GetResponseStream())
                        Return reader.ReadToEnd()
                    End Using
                End Using
            Catch ex As Exception
                Return ""
            End Try
        End Function

        Public Function DeleteRemoteFile(ByVal path As String) As Boolean
            Try
                send(path, WebRequestMethods.Ftp.DeleteFile).Close()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Nothing is closed here, because each request uses its own connection; only the
        ''' remembered folder is reset.
        ''' </summary>
        Public Function Disconnect() As Boolean
            remote_dir = ""
            Return True
        End Function

    End Class

End Namespace
