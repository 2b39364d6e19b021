' STAND-IN for the program that reads the folder structure of a Box.com account. Box is a
' sign-in service and is not rebuilt: this stand-in reaches no account and finds no folder, so
' its caller reports the account as missing the MyDocPublisher folder.

Namespace BoxSync.GetFolderStructureApp

    Public Class Program

        Public Shared Sub Main()
            'NO ACCOUNT IS REACHED, SO NO FOLDER IS FOUND.
        End Sub

    End Class

End Namespace
