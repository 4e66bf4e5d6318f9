''' <summary>
''' Shows the logs that frmMain writes into TextBox_Log. OK returns DialogResult.OK, on which the
''' caller clears the logs; Close only closes.
''' </summary>
Public Class frmLogs

End Class
