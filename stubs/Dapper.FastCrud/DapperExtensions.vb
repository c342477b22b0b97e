' Stand-in for Dapper.FastCrud (not served on NuGet): the Insert and Update extension methods that
' BelvoDex.Data calls. Each builds its SQL Server statement from the model's [Table], [Key] and
' [DatabaseGenerated] attributes and runs it through Dapper.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Runtime.CompilerServices

Public Module DapperExtensions

    Private Class EntityMap
        Public Table As String
        Public Keys As New List(Of PropertyInfo)
        Public Generated As New List(Of PropertyInfo)
        Public Identity As PropertyInfo
        Public Columns As New List(Of PropertyInfo)
    End Class

    Private ReadOnly Maps As New ConcurrentDictionary(Of Type, EntityMap)

    ''' <summary>Inserts the entity; a database-generated key is read back into it.</summary>
    <Extension>
    Public Sub Insert(Of TEntity)(connection As IDbConnection, entityToInsert As TEntity)
        Dim map = GetMap(GetType(TEntity))
        Dim cols = map.Columns.Where(Function(p) Not map.Generated.Contains(p)).ToList()
        ' The statement is always in SQL Server syntax, whatever the connection, while
        ' Dapper.FastCrud picks its SQL dialect from its configuration.
        Dim sql = String.Format("INSERT INTO {0} ({1}) VALUES ({2})", map.Table,
                                String.Join(",", cols.Select(Function(p) Quote(p.Name))),
                                String.Join(",", cols.Select(Function(p) "@" & p.Name)))
        ' Only the identity property is read back after the insert, so any other
        ' database-generated or computed column keeps the value it had on the entity;
        ' Dapper.FastCrud refreshes every database-generated property.
        Dim identity = map.Identity
        If identity Is Nothing Then
            SqlMapper.Execute(connection, sql, entityToInsert)
            Return
        End If
        Dim value = SqlMapper.ExecuteScalar(connection, sql & "; SELECT SCOPE_IDENTITY()", entityToInsert)
        If value IsNot Nothing AndAlso Not IsDBNull(value) Then
            Dim target = If(Nullable.GetUnderlyingType(identity.PropertyType), identity.PropertyType)
            identity.SetValue(entityToInsert, Convert.ChangeType(value, target))
        End If
    End Sub

    ''' <summary>Updates the row matched by the entity's keys; False when no row matched.</summary>
    <Extension>
    Public Function Update(Of TEntity)(connection As IDbConnection, entityToUpdate As TEntity) As Boolean
        Dim map = GetMap(GetType(TEntity))
        If map.Keys.Count = 0 Then Throw New InvalidOperationException(map.Table & " has no [Key] property.")
        Dim cols = map.Columns.Where(Function(p) Not map.Keys.Contains(p) AndAlso Not map.Generated.Contains(p))
        Dim sql = String.Format("UPDATE {0} SET {1} WHERE {2}", map.Table,
                                String.Join(",", cols.Select(Function(p) Quote(p.Name) & "=@" & p.Name)),
                                String.Join(" AND ", map.Keys.Select(Function(p) Quote(p.Name) & "=@" & p.Name)))
        Return SqlMapper.Execute(connection, sql, entityToUpdate) > 0
    End Function

    Private Function Quote(name As String) As String
        Return "[" & name.Replace("]", "]]") & "]"
    End Function

    Private Function GetMap(entityType As Type) As EntityMap
        Return Maps.GetOrAdd(entityType,
            Function(t)
                Dim map As New EntityMap
                Dim table = t.GetCustomAttribute(Of TableAttribute)()
                map.Table = If(table Is Nothing, Quote(t.Name), If(String.IsNullOrEmpty(table.Schema), "", Quote(table.Schema) & ".") & Quote(table.Name))
                For Each p In t.GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                    If Not p.CanRead OrElse Not p.CanWrite OrElse p.GetIndexParameters().Length > 0 OrElse Not IsSimple(p.PropertyType) Then Continue For
                    If p.GetCustomAttribute(Of NotMappedAttribute)() IsNot Nothing Then Continue For
                    map.Columns.Add(p)
                    If p.GetCustomAttribute(Of KeyAttribute)() IsNot Nothing Then map.Keys.Add(p)
                    Dim generated = p.GetCustomAttribute(Of DatabaseGeneratedAttribute)()
                    If generated IsNot Nothing AndAlso generated.DatabaseGeneratedOption <> DatabaseGeneratedOption.None Then map.Generated.Add(p)
                    If generated IsNot Nothing AndAlso generated.DatabaseGeneratedOption = DatabaseGeneratedOption.Identity Then map.Identity = p
                Next
                Return map
            End Function)
    End Function

    Private Function IsSimple(t As Type) As Boolean
        t = If(Nullable.GetUnderlyingType(t), t)
        Return t.IsPrimitive OrElse t.IsEnum OrElse t Is GetType(String) OrElse t Is GetType(Decimal) OrElse t Is GetType(Date) OrElse
            t Is GetType(DateTimeOffset) OrElse t Is GetType(TimeSpan) OrElse t Is GetType(Guid) OrElse t Is GetType(Byte())
    End Function

End Module
