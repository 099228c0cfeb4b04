Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Openen"

#End Region

End Class
