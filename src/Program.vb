Module Program

    Sub Main()
        'RUN THE DEFAULT INSTANCE, WHICH THE DIALOGS AND MY.FORMS REFER TO.
        Application.Run(frmMainPage)
    End Sub

End Module
