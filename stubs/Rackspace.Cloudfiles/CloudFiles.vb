' STAND-IN for the Rackspace Cloud Files client library, which no package registry serves.
' It keeps only the members that DShuttle calls and does the real work in a folder: the
' RACKSPACE_CLOUDFILES_ROOT setting names it (the system's temporary folder\cloudfiles when
' unset), a container is a subfolder and an object a file in it.
Imports System.Collections.Generic
Imports System.IO

Namespace Rackspace.Cloudfiles

    Public Class UserCredentials
        Friend ReadOnly user_name As String
        Friend ReadOnly api_key As String

        Public Sub New(ByVal user_name As String, ByVal api_key As String)
            Me.user_name = user_name
            Me.api_key = api_key
        End Sub
    End Class

    Public Class CF_Client
    End Class

    Public MustInherit Class Connection
        Friend root_folder As String = ""

        Public MustOverride Sub Authenticate()
    End Class

    Public Class CF_Connection
        Inherits Connection

        Private ReadOnly credentials As UserCredentials

        Public Sub New(ByVal credentials As UserCredentials, ByVal client As CF_Client)
            Me.credentials = credentials
        End Sub

        ''' <summary>
        ''' Unlike the library, which checks the name and key with the Cloud Files service, this
        ''' stub accepts any pair that is not empty and only picks the local root folder.
        ''' </summary>
        Public Overrides Sub Authenticate()
            If String.IsNullOrEmpty(credentials.user_name) Or String.IsNullOrEmpty(credentials.api_key) Then
                Throw New UnauthorizedAccessException("The user name and API key are required.")
            End If
            root_folder = Environment.GetEnvironmentVariable("RACKSPACE_CLOUDFILES_ROOT")
            If String.IsNullOrEmpty(root_folder) Then
                root_folder = Path.Combine(Path.GetTempPath(), "cloudfiles")
            End If
        End Sub
    End Class

    Public Class CF_Account
        Private ReadOnly connection As Connection

        Public Sub New(ByVal connection As Connection, ByVal client As CF_Client)
            Me.connection = connection
        End Sub

        Public Function GetContainers(ByVal detailed As Boolean) As List(Of Container)
            Dim containers As New List(Of Container)
            '-
            If Directory.Exists(connection.root_folder) Then
                For Each folder As String In Directory.GetDirectories(connection.root_folder)
                    containers.Add(New Container With {.Name = Path.GetFileName(folder)})
                Next
            End If
            Return containers
        End Function
    End Class

    Public Class Container
        Public Property Name As String
    End Class

    Public Class CF_Container
        Inherits Container

        Friend ReadOnly folder As String

        Public Sub New(ByVal connection As Connection, ByVal client As CF_Client, ByVal container_name As String)
            Name = container_name
            folder = Path.Combine(connection.root_folder, container_name)
        End Sub

        Public Function GetObjectList(ByVal detailed As Boolean) As List(Of Dictionary(Of String, String))
            'OBJECTS ARE LISTED IN NAME ORDER, AS AN OBJECT STORE LISTS THEM.
            Dim objects As New List(Of Dictionary(Of String, String))
            Dim object_files As String() = Directory.GetFiles(folder)
            '-
            Array.Sort(object_files, StringComparer.Ordinal)
            For Each object_file As String In object_files
                objects.Add(New Dictionary(Of String, String) From {{"name", Path.GetFileName(object_file)}})
            Next
            Return objects
        End Function

        Public Sub DeleteObject(ByVal object_name As String)
            File.Delete(Path.Combine(folder, object_name))
        End Sub
    End Class

    Public Class CF_Object
        Private ReadOnly object_path As String

        Public Sub New(ByVal connection As Connection, ByVal container As CF_Container, ByVal client As CF_Client, ByVal object_name As String)
            object_path = Path.Combine(container.folder, object_name)
        End Sub

        Public Sub WriteFromFile(ByVal file_path As String)
            File.Copy(file_path, object_path, True)
        End Sub
    End Class

End Namespace
