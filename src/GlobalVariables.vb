''' <summary>
''' Keeps a shared configuration dictionary whose setter uses SetIfChanged to store a new value and
''' raise a private change event only when that value differs; callers receive the property name and
''' new value by registering through SubscribeToPropertyChanged.
''' </summary>
Public Module GlobalVariables

    Private Delegate Sub PropertyChangedHandler(propertyName As String, propertyValue As Object)

    Private Event PropertyChanged As PropertyChangedHandler

    Private _gb_Config As Dictionary(Of String, Object) = Nothing

    Public Property gb_Config As Dictionary(Of String, Object)
        Get
            Return _gb_Config
        End Get
        Set(value As Dictionary(Of String, Object))
            If SetIfChanged(value, _gb_Config) Then
                RaiseEvent PropertyChanged("gb_Config", value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' backingField is overwritten by reference only when the two values differ.
    ''' </summary>
    Friend Function SetIfChanged(Of T)(value As T, ByRef backingField As T) As Boolean
        Dim changed As Boolean
        ' For the dictionary property this compares references, so reassigning the same instance
        ' after mutating it raises no event; two Nothing values also count as equal.
        If Not Object.Equals(value, backingField) Then
            backingField = value
            changed = True
        Else
            changed = False
        End If
        Return changed
    End Function

    Friend Sub SubscribeToPropertyChanged(callback As Action(Of String, Object))
        ' Each call wraps the callback in a new handler, so subscribing the same callback twice
        ' makes it run twice per change.
        AddHandler PropertyChanged, Sub(name As String, value As Object) callback(name, value)
    End Sub

End Module
