''' <summary>
''' Checks that GroupByEnumConverter names Employee "Employees" and gives "Functions" both for
''' Function and for NotSet.
''' </summary>
Public Class EnumeratorsTests

    <Fact>
    Public Sub GroupByConverterNamesEmployeesAndFallsBackToFunctions()
        Assert.Equal("Employees", Enumerators.GroupByEnumConverter(Enumerators.GroupByEnum.Employee))
        Assert.Equal("Functions", Enumerators.GroupByEnumConverter(Enumerators.GroupByEnum.Function))
        Assert.Equal("Functions", Enumerators.GroupByEnumConverter(Enumerators.GroupByEnum.NotSet))
    End Sub

End Class
