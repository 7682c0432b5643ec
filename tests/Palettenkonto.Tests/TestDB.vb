Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Sets the language file once and connects the program to a newly created SQLite database.
''' </summary>
Public Module TestDB

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "pkto_tests_" & Process.GetCurrentProcess.Id)

    Public Sub InitLanguage()
        ml.setFile(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Language.txt"), True)
    End Sub

    ''' <summary>
    ''' A new SQLite database made by the program's create script, connected as the program does.
    ''' </summary>
    Public Function ConnectNewSQLite(Optional ByVal Name As String = "") As String
        InitLanguage()
        Directory.CreateDirectory(Folder)
        Dim file As String = Path.Combine(Folder, If(Name = "", Guid.NewGuid.ToString("N"), Name) & ".db")
        Dim log As String = ""
        Assert.True(New clsDatenbank(clsDatenbank.DBTypes.SQLite, file).DBSpecial.DBCreate(log))
        Assert.Equal("", log)
        Assert.True(ConnectToDatabase(clsDatenbank.DBTypes.SQLite, file, "", "", "", "", True))
        Return file
    End Function

    ''' <summary>
    ''' The PostgreSQL server .ci/run starts; PKTO_PG* point the tests at another one.
    ''' </summary>
    Public Function PGSetting(ByVal Name As String, ByVal DefaultValue As String) As String
        Return If(Environment.GetEnvironmentVariable("PKTO_PG" & Name), DefaultValue)
    End Function
End Module
