Imports BelvoDex.Data
Imports Xunit

<Trait("Category", "Database")>
Public Class TableTests

    ''' <summary>
    ''' A Shared constructor runs once, before the class is first used, so every test here shares
    ''' one freshly created BelvoDexDataTests catalog.
    ''' </summary>
    Shared Sub New()
        TestDatabase.Create("BelvoDexDataTests")
    End Sub

    <Fact>
    Public Sub CashTableInsertReadsBackIdentityThenUpdatesAndDeletesByIt()
        Dim table As New CashTable
        ' Insert returns the model with the identity the database assigned. The two rows must get
        ' different IDs, both above 0.
        Dim first = table.Insert(New CashTable.Model With {.Total = 125.5D, .UserName = "Anna"})
        Dim second = table.Insert(New CashTable.Model With {.Total = 10D})
        Assert.True(first.ID > 0)
        Assert.NotEqual(first.ID, second.ID)
        Assert.Equal("Anna", table.Get(first.ID).UserName)

        first.Total = 99D
        table.Update(first)
        ' Total is nullable, hence .Value. The second row keeping 10 shows that Update changed
        ' only the row with first's ID.
        Assert.Equal(99D, table.Get(first.ID).Total.Value)
        Assert.Equal(10D, table.Get(second.ID).Total.Value)

        table.Delete(first.ID)
        Assert.Null(table.Get(first.ID))
        ' The String overload of Get takes a filter and returns rows; exactly one row is left.
        Assert.Single(table.Get("ID = " & second.ID))
    End Sub

    <Fact>
    Public Sub AccountTableGetsAndDeletesAnAccountByItsNumber()
        Dim accounts As New AccountTable
        accounts.Insert(New AccountTable.Model With {.Number = 3051, .Name = "Försäljning 25 %"})
        ' Get by number takes a Short (3051S), while Delete takes a Long (3051L).
        Assert.Equal("Försäljning 25 %", accounts.Get(3051S).Name)
        accounts.Delete(3051L)
        Assert.Null(accounts.Get(3051S))
    End Sub

    ''' <summary>Each table class, through its own Insert, Get(id), Update and Delete(id), on the schema's table.</summary>
    <Fact>
    Public Sub EveryTableClassInsertsReadsUpdatesAndDeletesARow()
        Dim failures As New List(Of String)
        ' Takes every TableBase subclass in the data assembly except DB and CashTable, which has
        ' its own test above.
        For Each table In GetType(DB).Assembly.GetTypes().Where(Function(t) t.IsSubclassOf(GetType(TableBase)) AndAlso t IsNot GetType(DB) AndAlso t IsNot GetType(CashTable))
            Try
                Dim target = Activator.CreateInstance(table)
                ' The Insert whose parameter is not generic is the single-model overload, and its
                ' parameter type gives the model class. Single throws when there is none or more
                ' than one, and that lands in failures.
                Dim insert = table.GetMethods().Single(Function(m) m.Name = "Insert" AndAlso Not m.GetParameters()(0).ParameterType.IsGenericType)
                Dim model = insert.GetParameters()(0).ParameterType
                ' The model must have exactly one property marked Key.
                Dim key = model.GetProperties().Single(Function(p) p.IsDefined(GetType(ComponentModel.DataAnnotations.KeyAttribute), True))
                Dim row = Activator.CreateInstance(model)
                ' The first writable non-key property typed String, Integer? or Decimal? carries
                ' the check value. put converts 1 or 2 to its underlying type; for a String that
                ' is "1", which Convert.ToDecimal later reads back as 1D.
                Dim column = model.GetProperties().First(Function(p) p IsNot key AndAlso p.CanWrite AndAlso {GetType(String), GetType(Integer?), GetType(Decimal?)}.Contains(p.PropertyType))
                Dim put = Sub(v As Integer) column.SetValue(row, Convert.ChangeType(v, If(Nullable.GetUnderlyingType(column.PropertyType), column.PropertyType)))
                ' A key the database does not make is given the value the first identity gets.
                If Not key.IsDefined(GetType(ComponentModel.DataAnnotations.Schema.DatabaseGeneratedAttribute), True) Then key.SetValue(row, Convert.ChangeType(1, key.PropertyType))
                put(1)
                insert.Invoke(target, {row})
                ' The Get with one parameter that is not a String is the by-key overload. read
                ' converts the key to that parameter's type on every call.
                Dim [get] = table.GetMethods().Single(Function(m) m.Name = "Get" AndAlso m.GetParameters().Length = 1 AndAlso m.GetParameters()(0).ParameterType IsNot GetType(String))
                Dim read = Function() [get].Invoke(target, {Convert.ChangeType(key.GetValue(row), [get].GetParameters()(0).ParameterType)})
                Assert.Equal(1D, Convert.ToDecimal(column.GetValue(read())))
                put(2)
                table.GetMethod("Update").Invoke(target, {row})
                Assert.Equal(2D, Convert.ToDecimal(column.GetValue(read())))
                ' Delete is looked up by its Long overload, so the key is converted with ToInt64.
                table.GetMethod("Delete", {GetType(Long)}).Invoke(target, {Convert.ToInt64(key.GetValue(row))})
                Assert.Null(read())
            Catch ex As Exception
                ' Invoke wraps errors in TargetInvocationException, so the inner message is kept.
                ' Collecting failures lets one run name every failing table.
                failures.Add(table.Name & ": " & If(ex.InnerException, ex).Message)
            End Try
        Next
        Assert.Empty(failures)
    End Sub

    <Fact>
    Public Sub UpgradeDatabaseVersionRunsTheHigherUpdateFoldersAndStoresTheVersion()
        Dim settings As New SettingsTable
        ' 1=1 matches every settings row, so a single row at version 63 is left.
        settings.Delete("1=1")
        settings.Insert(New SettingsTable.Model With {.DatabaseVersion = 63})
        ' Folder 64 adds ArticlesTable.UnitCode, which the new database already has: that counts as done.
        Call New DB().UpgradeDatabaseVersion()
        Assert.Equal(64, settings.Get().Single().DatabaseVersion.Value)
    End Sub

End Class
