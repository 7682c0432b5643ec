Imports System.IO
Imports Npgsql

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
    ''' An open main window of an earlier test lets its database go first, as the program does.
    ''' </summary>
    Public Sub ReleaseMainWindow()
        For Each main As frmMain In Application.OpenForms.OfType(Of frmMain).ToList
            main.SetDBStatus(False)
        Next
    End Sub

    ''' <summary>
    ''' A new SQLite database made by the program's create script, connected as the program does.
    ''' </summary>
    Public Function ConnectNewSQLite(Optional ByVal Name As String = "") As String
        InitLanguage()
        ReleaseMainWindow()
        Directory.CreateDirectory(Folder)
        Dim file As String = Path.Combine(Folder, If(Name = "", Guid.NewGuid.ToString("N"), Name) & ".db")
        Dim log As String = ""
        Assert.True(New clsDatenbank(clsDatenbank.DBTypes.SQLite, file).DBSpecial.DBCreate(log))
        Assert.Equal("", log)
        Assert.True(ConnectToDatabase(clsDatenbank.DBTypes.SQLite, file, "", "", "", "", True))
        Return file
    End Function

    ''' <summary>
    ''' The program's main window, shown and started, connected to a new SQLite database.
    ''' </summary>
    Public Function OpenMain() As frmMain
        Dim main As frmMain = Palettenkonto_v3.My.MyProject.Forms.frmMain
        If Not main.Visible Then
            Dim shown As Boolean = False
            AddHandler main.Shown, Sub() shown = True
            main.Show()
            Do Until shown
                Application.DoEvents()
            Loop
        End If
        main.SetDBStatus(False)
        ConnectNewSQLite()
        main.SetDBStatus(True)
        Return main
    End Function

    Public Sub Pump(Optional ByVal Milliseconds As Integer = 700)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Do While sw.ElapsedMilliseconds < Milliseconds
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' The PostgreSQL server .ci/run starts; PKTO_PG* point the tests at another one.
    ''' </summary>
    Public Function PGSetting(ByVal Name As String, ByVal DefaultValue As String) As String
        Return If(Environment.GetEnvironmentVariable("PKTO_PG" & Name), DefaultValue)
    End Function

    ''' <summary>
    ''' A new PostgreSQL database, connected by building the database object itself: the light
    ''' licence refuses PostgreSQL in ConnectToDatabase.
    ''' </summary>
    Public Function ConnectNewPostgreSQL() As String
        InitLanguage()
        ReleaseMainWindow()
        Dim name As String = "pkto_test_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim log As String = ""
        Assert.True(New clsDatenbank(clsDatenbank.DBTypes.PostgreSQL, name, PGSetting("HOST", "127.0.0.1"), PGSetting("PORT", "5432"),
                                     PGSetting("USER", "pkto"), PGSetting("PASSWORD", "pkto")).DBSpecial.DBCreate(log))
        Assert.Equal("", log)
        Database = New clsDatenbank(clsDatenbank.DBTypes.PostgreSQL, name, PGSetting("HOST", "127.0.0.1"), PGSetting("PORT", "5432"),
                                    PGSetting("USER", "pkto"), PGSetting("PASSWORD", "pkto"))
        Database.LoadSystemSettings()
        Database.DBBenutzer = Login()
        Database.InitDB()
        Return name
    End Function

    Public Sub DropPostgreSQL(ByVal Name As String)
        Database = Nothing
        NpgsqlConnection.ClearAllPools()
        Using con As New NpgsqlConnection("Host=" & PGSetting("HOST", "127.0.0.1") & ";Port=" & PGSetting("PORT", "5432") &
                                          ";Username=" & PGSetting("USER", "pkto") & ";Password=" & PGSetting("PASSWORD", "pkto") & ";Database=postgres")
            con.Open()
            Using cmd As New NpgsqlCommand("DROP DATABASE IF EXISTS " & Name & " WITH (FORCE)", con)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
End Module

''' <summary>
''' Answers the program's modal dialogs from a timer: the handler gets each open modal form and
''' returns True once it has answered it.
''' </summary>
Public Class DialogAnswerer
    Implements IDisposable
    Private ReadOnly t As New Timer With {.Interval = 100}

    Public Sub New(ByVal Handler As Func(Of Form, Boolean))
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If f.Modal AndAlso f.Visible Then Handler(f)
                               Next
                           End Sub
        t.Start()
    End Sub

    Public Shared Sub Login(ByVal f As Form, ByVal Name As String, ByVal Kennwort As String)
        f.Controls("tbName").Text = Name
        f.Controls("tbKennwort").Text = Kennwort
        DirectCast(f.Controls("btnOK"), Button).PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        t.Stop()
        t.Dispose()
    End Sub
End Class
