Imports System.Windows.Forms

Module main
    Sub Main()
        ' Application.Run pumps messages on this thread until mainApp closes.
        Dim mainApp As New MainFormA
        Application.Run(mainApp)
    End Sub
End Module
