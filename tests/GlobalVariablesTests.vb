''' <summary>
''' Checks that gb_Config notifies subscribers once per newly assigned instance, not when the same
''' dictionary is reassigned or edited, and that SetIfChanged writes and returns True only for a
''' different value.
''' </summary>
Public Class GlobalVariablesTests

    <Fact>
    Public Sub ReplacingTheConfigNotifiesOnce()
        Dim seen As New List(Of Tuple(Of String, Object))
        SubscribeToPropertyChanged(Sub(name, value) seen.Add(Tuple.Create(name, value)))
        Dim config As New Dictionary(Of String, Object)
        gb_Config = config
        Assert.Same(config, gb_Config)
        ' Reassigning the identical instance must add nothing to seen, so Assert.Single holds.
        gb_Config = config
        config("depth") = 3
        Assert.Single(seen)
        Assert.Equal("gb_Config", seen(0).Item1)
        Assert.Same(config, seen(0).Item2)
    End Sub

    <Fact>
    Public Sub SetIfChangedOverwritesOnlyADifferentValue()
        Dim field = 1
        Assert.False(SetIfChanged(1, field))
        Assert.Equal(1, field)
        Assert.True(SetIfChanged(2, field))
        Assert.Equal(2, field)
    End Sub

End Class
