Imports System.ComponentModel

''' <summary>
''' Macht einen Index einer indizierten Eigenschaft (z.B. userfield_name(2)) als einfache
''' Eigenschaft MapValue bindbar.
''' </summary>
Public Class BindingMap
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Raised only by the MapValue setter, so changes made straight on the source property are not
    ''' reported.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private ReadOnly _Source As Object
    Private ReadOnly _PropertyName As String
    Private ReadOnly _Index As Integer

    Public Sub New(ByVal Source As Object, ByVal PropertyName As String, ByVal Index As Integer)
        _Source = Source
        _PropertyName = PropertyName
        _Index = Index
    End Sub

    Public Property MapValue As Object
        Get
            ' The stored index is passed as the property argument, e.g. Source.userfield_name(2).
            Return CallByName(_Source, _PropertyName, CallType.Get, _Index)
        End Get
        Set(value As Object)
            ' CallType.Let assigns through the indexed property; the event follows the write.
            CallByName(_Source, _PropertyName, CallType.Let, _Index, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("MapValue"))
        End Set
    End Property
End Class
