''' <summary>
''' Shows a table, such as the list of a database's tables, in dgTable.
''' </summary>
Public Class FTable

End Class
