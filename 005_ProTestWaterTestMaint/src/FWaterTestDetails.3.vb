Partial Public Class FWaterTestDetails
    Inherits System.Windows.Forms.Form

#Region "Tabpage3 controls"
#End Region

End Class
