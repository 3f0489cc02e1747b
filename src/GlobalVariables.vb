' Keeps two module-wide string settings and announces only real changes. Setters store through
' SetIfChanged and raise PropertyChanged with the property name and new value only when the value
' differs. Outside code listens through SubscribeToPropertyChanged because the event is private.
Imports System.Collections.Generic

Public Module GlobalVariables
    ' Properties
    Private _strTenantID As String = Nothing
    Private _strSupportTeam As String = Nothing

    Public Property strTenantID As String
        Get
            Return _strTenantID
        End Get
        Set(value As String)
            ' Assigning an equal value, such as Nothing over Nothing, raises no event.
            If SetIfChanged(Of String)(value, _strTenantID) Then
                RaiseEvent PropertyChanged("strTenantID", value)
            End If
        End Set
    End Property

    Public Property strSupportTeam As String
        Get
            Return _strSupportTeam
        End Get
        Set(value As String)
            If SetIfChanged(Of String)(value, _strSupportTeam) Then
                RaiseEvent PropertyChanged("strSupportTeam", value)
            End If
        End Set
    End Property

    ' Events
    Private Delegate Sub PropertyChangedHandler(ByVal propertyName As String, ByVal propertyValue As Object)

    Private Event PropertyChanged As PropertyChangedHandler

    ' ----------------------------------------------------------------------
    Friend Function SetIfChanged(Of T)(value As T, ByRef storage As T) As Boolean
        ' For String the default comparer is ordinal and case-sensitive, so "a" replacing "A"
        ' counts as a change.
        If Not EqualityComparer(Of T).Default.Equals(value, storage) Then
            storage = value
            Return True
        Else
            Return False
        End If
    End Function

    ' ----------------------------------------------------------------------
    Friend Sub SubscribeToPropertyChanged(ByVal callback As Action(Of String, Object))
        ' Each call adds another handler, so subscribing twice runs the callback twice per change.
        AddHandler PropertyChanged, Sub(name, value) callback(name, value)
    End Sub
End Module
