''' <summary>
''' Die Lizenz des Programms. Sie steht kodiert in My.Settings.Licence und in .licpkt3-Dateien.
''' Das Verfahren, mit dem eine kodierte Lizenz geprüft wird, und sein Schlüssel gehören nicht zu
''' diesen Quellen; daher ist keine Lizenz gültig und das Programm läuft als Light-Version.
''' </summary>
Public Class clsLicence

    Private _CodedString As String = ""

    Public Property CodedString As String
        Get
            Return _CodedString
        End Get
        Set(value As String)
            _CodedString = If(value, "")
        End Set
    End Property

    ''' <summary>
    ''' Ohne Prüfverfahren verifiziert keine kodierte Lizenz.
    ''' </summary>
    Public ReadOnly Property Valid As Boolean
        Get
            Return False
        End Get
    End Property

    Public Sub load()
        CodedString = My.Settings.Licence
    End Sub

    Public Sub Clean()
        CodedString = ""
    End Sub

    Public Function IsVersionLight() As Boolean
        Return Not Valid
    End Function

    ''' <summary>
    ''' Anzahl der Lizenzplätze; 0 ohne gültige Lizenz
    ''' </summary>
    Public ReadOnly Property LicenceNo As Integer
        Get
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Nothing, wenn die Lizenz kein Ablaufdatum hat
    ''' </summary>
    Public ReadOnly Property EndDate As Date
        Get
            Return Nothing
        End Get
    End Property

    Public Function IsExpired() As Boolean
        Return EndDate <> Nothing AndAlso EndDate < Today
    End Function

    Public Function RemainingDays() As Long
        If EndDate = Nothing Then Return 0
        Return DateDiff(DateInterval.Day, Today, EndDate)
    End Function

End Class
