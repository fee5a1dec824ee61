' Holds six process-wide string settings, each backed by a private field that starts as Nothing.
' Every setter passes the new value through SetIfChanged and raises the private PropertyChanged
' event with the property name and new value only when the stored value actually changed. Outside
' code hears of changes only through callbacks registered with SubscribeToPropertyChanged, so it
' must register before the assignments it needs to see.
Option Explicit On
Option Infer Off


Public Module GlobalVariables


    Private Delegate Sub PropertyChangedHandler(propertyName As String, propertyValue As Object)
    ''' <summary>
    ''' Being private, the event cannot be handled directly from outside this module;
    ''' SubscribeToPropertyChanged is the only way to attach to it.
    ''' </summary>
    Private Event PropertyChanged As PropertyChangedHandler

    Private _strClientName As String = Nothing
    Public Property strClientName As String
        Get
            Return _strClientName
        End Get
        Set
            ' Assigning an equal string again, or Nothing when the field is already Nothing,
            ' raises no event.
            If SetIfChanged(Value, _strClientName) Then
                RaiseEvent PropertyChanged("strClientName", Value)
            End If
        End Set
    End Property

    Private _strSMEs As String = Nothing
    Public Property strSMEs As String
        Get
            Return _strSMEs
        End Get
        Set
            If SetIfChanged(Value, _strSMEs) Then
                RaiseEvent PropertyChanged("strSMEs", Value)
            End If
        End Set
    End Property

    Private _strSharePointSubfolder As String = Nothing
    Public Property strSharePointSubfolder As String
        Get
            Return _strSharePointSubfolder
        End Get
        Set
            If SetIfChanged(Value, _strSharePointSubfolder) Then
                RaiseEvent PropertyChanged("strSharePointSubfolder", Value)
            End If
        End Set
    End Property

    Private _strOffice365CredentialsName As String = Nothing
    Public Property strOffice365CredentialsName As String
        Get
            Return _strOffice365CredentialsName
        End Get
        Set
            If SetIfChanged(Value, _strOffice365CredentialsName) Then
                RaiseEvent PropertyChanged("strOffice365CredentialsName", Value)
            End If
        End Set
    End Property

    Private _strDriveName As String = Nothing
    Public Property strDriveName As String
        Get
            Return _strDriveName
        End Get
        Set
            If SetIfChanged(Value, _strDriveName) Then
                RaiseEvent PropertyChanged("strDriveName", Value)
            End If
        End Set
    End Property

    Private _strAppID As String = Nothing
    Public Property strAppID As String
        Get
            Return _strAppID
        End Get
        Set
            If SetIfChanged(Value, _strAppID) Then
                RaiseEvent PropertyChanged("strAppID", Value)
            End If
        End Set
    End Property


    Friend Function SetIfChanged(Of T)(value As T, ByRef field As T) As Boolean
        ' Object.Equals counts two Nothing values as equal and compares strings by content,
        ' case-sensitively, so "abc" over "abc" returns False while "ABC" over "abc" stores the
        ' new value and returns True.
        If Not Object.Equals(value, field) Then
            field = value
            Return True
        End If
        Return False
    End Function

    Friend Sub SubscribeToPropertyChanged(callback As Action(Of String, Object))
        ' Each call adds a new wrapper handler, so subscribing the same callback twice runs it
        ' twice per change, and the wrapper is not kept, so it cannot be removed later.
        AddHandler PropertyChanged, Sub(name, value) callback(name, value)
    End Sub

End Module
