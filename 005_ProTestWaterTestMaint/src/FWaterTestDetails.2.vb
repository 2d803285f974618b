Partial Public Class FWaterTestDetails
    Inherits System.Windows.Forms.Form

End Class
