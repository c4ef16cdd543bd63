''' <summary>
''' Checks that compareDate compares only calendar days, and that Clean_DB_Name replaces quote,
''' percent, underscore and opening bracket but keeps slashes and backslashes.
''' </summary>
Public Class AllgemeinTests

    <Fact>
    Public Sub compareDateVergleichtNurDieTage()
        Assert.Equal(-1, compareDate(#12/15/2026 11:00:00 PM#, #12/16/2026#))
        Assert.Equal(0, compareDate(#12/16/2026 11:00:00 PM#, #12/16/2026#))
        Assert.Equal(1, compareDate(#1/2/2027#, #12/16/2026#))
    End Sub

    <Fact>
    Public Sub Clean_DB_NameErsetztWasSqlUndLikeStoertUndLaesstOrdnerTrenner()
        ' The closing bracket stays because only "[" is replaced, so "[Live]" becomes " Live]".
        Assert.Equal("It s 100  Live] Mix", Clean_DB_Name("It's 100%[Live]_Mix", " "))
        Assert.Equal("C:\Musik\Rock n Roll/Pop", Clean_DB_Name("C:\Musik\Rock'n'Roll/Pop", " "))
    End Sub
End Class
