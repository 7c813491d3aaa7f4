' Handles the add-in's Startup and Shutdown events with empty handlers, so neither event does any
' work.
Partial Public Class ThisAddIn

    Private Sub ThisAddIn_Startup() Handles Me.Startup

    End Sub

    Private Sub ThisAddIn_Shutdown() Handles Me.Shutdown

    End Sub

End Class
