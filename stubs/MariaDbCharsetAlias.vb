' Part of the MariaDB stand-in for the SQL Server database: lets MySql.Data 6.9 read the charset name utf8mb3
' that MariaDB gives for information_schema and SHOW WARNINGS, by aliasing it to utf8. Listed under
' <entityFramework><interceptors> in App.config, it is made before the first connection and intercepts nothing.
Imports System.Collections
Imports System.Data.Entity.Infrastructure.Interception
Imports System.Reflection
Imports System.Runtime.CompilerServices

Public Class MariaDbCharsetAlias
    Implements IDbInterceptor

    Public Sub New()
        Dim charSetMap = GetType(MySql.Data.MySqlClient.MySqlConnection).Assembly.GetType("MySql.Data.MySqlClient.CharSetMap")
        RuntimeHelpers.RunClassConstructor(charSetMap.TypeHandle)
        Dim mapping = CType(charSetMap.GetField("mapping", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), IDictionary)
        If Not mapping.Contains("utf8mb3") Then mapping("utf8mb3") = mapping("utf8")
    End Sub

End Class
