Imports System.Windows.Forms

Module main
    Sub Main()
        ' Application.Run pumps messages on this thread until the form closes.
        Application.Run(New MainFormA)
    End Sub
End Module
