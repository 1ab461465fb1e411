Partial Public Class Collector
    Inherits System.Windows.Forms.Form

End Class
