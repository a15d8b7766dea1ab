''' <summary>
''' Stores the first command-line argument, when given, as the list file for Form2, then runs Form2
''' as the application's main window.
''' </summary>
Module Program
    Sub Main(args As String())
        If args.Length > 0 Then GlobalVariables.fichero = args(0)
        Application.Run(New Form2())
    End Sub
End Module
