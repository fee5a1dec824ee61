' The module's state and handlers are process-wide: each test sets its own property and
' listens only for that one.
Public Class GlobalVariablesTests

    <Fact>
    Public Sub ChangeIsHeardOnceAfterTheFieldIsWritten()
        Dim heard As New List(Of String)
        ' The handler reads strSMEs itself, so "Ann/Ann" shows the field already holds the new
        ' value when the notification arrives.
        SubscribeToPropertyChanged(Sub(name, value) If name = "strSMEs" Then heard.Add(value & "/" & strSMEs))
        strSMEs = "Ann"
        Assert.Equal({"Ann/Ann"}, heard)
    End Sub

    <Fact>
    Public Sub OnlyRealChangesAreHeard()
        Dim heard As New List(Of Object)
        SubscribeToPropertyChanged(Sub(name, value) If name = "strSharePointSubfolder" Then heard.Add(value))
        strSharePointSubfolder = "abc"
        ' Repeating the same value is expected to be silent, while "ABC" after "abc" is heard, so
        ' the comparison is case-sensitive.
        strSharePointSubfolder = "abc"
        strSharePointSubfolder = "ABC"
        strSharePointSubfolder = Nothing
        ' A second Nothing is also silent: Nothing counts as equal to Nothing.
        strSharePointSubfolder = Nothing
        Assert.Equal(New Object() {"abc", "ABC", Nothing}, heard)
    End Sub

    <Fact>
    Public Sub CallbackRegisteredTwiceRunsTwice()
        Dim count As Integer = 0
        Dim callback As Action(Of String, Object) = Sub(name, value) If name = "strDriveName" Then count += 1
        SubscribeToPropertyChanged(callback)
        ' The same delegate is registered twice, and the test expects both registrations to fire
        ' on one change.
        SubscribeToPropertyChanged(callback)
        strDriveName = "D"
        Assert.Equal(2, count)
    End Sub

    <Fact>
    Public Sub SetIfChangedWritesOnlyDifferentValues()
        Dim field As String = Nothing
        ' The return value reports whether the field was written; the field is passed by
        ' reference.
        Assert.False(SetIfChanged(Nothing, field))
        Assert.True(SetIfChanged("a", field))
        Assert.Equal("a", field)
        Assert.False(SetIfChanged("a", field))
        Assert.True(SetIfChanged(Nothing, field))
        Assert.Null(field)
    End Sub

End Class
