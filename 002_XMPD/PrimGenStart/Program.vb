''' <summary>
''' Starts the primitive generator window of XMPD.
''' </summary>
Module Program
    Sub Main()
        System.Windows.Forms.Application.Run(New XMPD.PrimGen.MainWindow)
    End Sub
End Module
