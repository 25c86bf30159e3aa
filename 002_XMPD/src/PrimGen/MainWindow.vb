' Defines MainWindow, a form that adds nothing beyond what frmPrimGenWindow provides.
Namespace PrimGen

    Public Class MainWindow
        Inherits frmPrimGenWindow

#Region " Windows Form Designer generated code "

        Public Sub New()
            MyBase.New()
        End Sub

#End Region

    End Class

End Namespace
