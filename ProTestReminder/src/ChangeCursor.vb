''' <summary>
''' Sets the current Windows Forms cursor to the wait cursor or back to the default cursor.
''' </summary>
Public Class ChangeCursor
    Public Shared Sub PlsWait()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
    End Sub

    Public Shared Sub NoWait()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

End Class
