''' <summary>
''' Module members are shared, so each setting holds one value for the whole application.
''' </summary>
Public Module GlobalVariables
    ' Raised after a property has changed.
    Private Event PropertyChanged As PropertyChangedHandler

    Private Delegate Sub PropertyChangedHandler(propertyName As String, propertyValue As Object)

    ' Implementation for the strTenantID property.
    Private _strTenantID As String = Nothing
    Public Property strTenantID As String
        Set
            ' Assigning the current value again, including Nothing over Nothing, raises no event.
            If SetIfChanged(Value, _strTenantID) Then
                ' Subscribers receive this literal name, so it must match the property name if
                ' either is renamed.
                RaiseEvent PropertyChanged("strTenantID", Value)
            End If
        End Set
        Get
            Return _strTenantID
        End Get
    End Property

    ' Implementation for the strSupportTeam property.
    Private _strSupportTeam As String = Nothing
    Public Property strSupportTeam As String
        Set
            If SetIfChanged(Value, _strSupportTeam) Then
                RaiseEvent PropertyChanged("strSupportTeam", Value)
            End If
        End Set
        Get
            Return _strSupportTeam
        End Get
    End Property

    ' Implementation for the strAppID property.
    Private _strAppID As String = Nothing
    Public Property strAppID As String
        Set
            If SetIfChanged(Value, _strAppID) Then
                RaiseEvent PropertyChanged("strAppID", Value)
            End If
        End Set
        Get
            Return _strAppID
        End Get
    End Property

    ' Implementation for the strDriveName property.
    Private _strDriveName As String = Nothing
    Public Property strDriveName As String
        Set
            If SetIfChanged(Value, _strDriveName) Then
                RaiseEvent PropertyChanged("strDriveName", Value)
            End If
        End Set
        Get
            Return _strDriveName
        End Get
    End Property

    ' Implementation for the strAppSecretCredentialName property.
    Private _strAppSecretCredentialName As String = Nothing
    Public Property strAppSecretCredentialName As String
        Set
            If SetIfChanged(Value, _strAppSecretCredentialName) Then
                RaiseEvent PropertyChanged("strAppSecretCredentialName", Value)
            End If
        End Set
        Get
            Return _strAppSecretCredentialName
        End Get
    End Property

    ' Implementation for the strSiteUrl property.
    Private _strSiteUrl As String = Nothing
    Public Property strSiteUrl As String
        Set
            If SetIfChanged(Value, _strSiteUrl) Then
                RaiseEvent PropertyChanged("strSiteUrl", Value)
            End If
        End Set
        Get
            Return _strSiteUrl
        End Get
    End Property

    ' A generic method that sets a value if it has been changed.
    Friend Function SetIfChanged(Of T)(value As T, ByRef backingField As T) As Boolean
        ' Object.Equals treats two Nothing values as equal and compares strings ordinally and
        ' case-sensitively, so a change of case alone counts as a change.
        If Not Object.Equals(value, backingField) Then
            ' The caller's backing field is written before True is returned, so a subscriber
            ' reading the property sees the new value.
            backingField = value
            Return True
        Else
            Return False
        End If
    End Function

    Friend Sub SubscribeToPropertyChanged(callback As Action(Of String, Object))
        ' Each call adds another handler, so a callback registered twice runs twice. Handlers run
        ' synchronously, in subscription order, on the thread that set the property.
        AddHandler PropertyChanged, Sub(name, value) callback.Invoke(name, value)
    End Sub
End Module
