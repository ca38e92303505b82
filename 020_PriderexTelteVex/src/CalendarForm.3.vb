Partial Public Class CalendarForm
    Inherits Priderex.Control.FormBase

#Region " Windows Form Designer generated code "

#End Region

End Class
