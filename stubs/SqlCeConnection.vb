' Stand-in for SQL Server Compact's SqlCeConnection (System.Data.SqlServerCe), which no registry serves here: PuzzleForm only declares a field of this type.
Namespace System.Data.SqlServerCe
Public Class SqlCeConnection
End Class
End Namespace
