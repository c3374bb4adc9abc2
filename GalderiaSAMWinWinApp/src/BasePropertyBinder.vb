''' <summary>
''' Groups controls under string ids so that one shared ButtonProperty per id sets the visible and
''' enabled state of all its controls at once. addBinding and the ButtonProperty function both
''' create a missing entry on first use, so binding and lookup can happen in either order. Changing
''' an entry's state pushes the new value to its controls and then raises the matching event.
''' </summary>
Public Class BasePropertyBinder
    Private buttonProperties As Dictionary(Of String, ButtonProperty)
    ''' <summary>
    ''' Binds the control to the id's entry without naming any properties.
    ''' </summary>
    Public Sub addBinding(ByRef control As Object, ByVal id As String)
        addBinding(control, "", id, "")
    End Sub
    Public Sub addBinding(ByRef control As Object, ByVal ctrlProperty As String, ByVal id As String, ByVal objProperty As String)
        Dim btnProperty As ButtonProperty
        If Not buttonProperties.TryGetValue(id, btnProperty) Then
            btnProperty = New ButtonProperty
            buttonProperties.Add(id, btnProperty)
        End If

        Dim setWithReflection As Boolean = False


        If Not setWithReflection Then
            btnProperty.addControl(control)
        End If
    End Sub

    Public Sub New()
        buttonProperties = New Dictionary(Of String, ButtonProperty)
    End Sub

    ''' <summary>
    ''' Returns the same instance for the same id; an unknown id gets a new entry that starts
    ''' visible and enabled.
    ''' </summary>
    Public Function ButtonProperty(ByVal id As String) As ButtonProperty
        Dim btnProperty As ButtonProperty
        If Not buttonProperties.TryGetValue(id, btnProperty) Then
            btnProperty = New ButtonProperty
            buttonProperties.Add(id, btnProperty)
        End If
        Return btnProperty
    End Function

End Class

Public Class ButtonProperty
    Private _visible As Boolean
    Private _enabled As Boolean
    Private _controls As List(Of Object)

    Public Event VisibleChanged As EventHandler
    Public Event EnabledChanged As EventHandler

    Public Sub New()
        _controls = New List(Of Object)
        _visible = True
        _enabled = True
    End Sub

    Protected Sub OnVisibleChanged(ByVal e As System.EventArgs)
        For Each c As Object In _controls
            ' This is a late-bound assignment. A control without a settable visible member throws,
            ' and the exception is swallowed so that the remaining controls still update.
            Try
                c.visible = _visible
            Catch ex As Exception

            End Try
        Next
        RaiseEvent VisibleChanged(Me, e)
    End Sub

    Protected Sub OnEnabledChanged(ByVal e As System.EventArgs)
        For Each c As Object In _controls
            Try
                c.enabled = _enabled
            Catch ex As Exception

            End Try
        Next
        RaiseEvent EnabledChanged(Me, e)
    End Sub

    Public Property Visible() As Boolean
        Get
            Return _visible
        End Get
        Set(ByVal value As Boolean)
            ' Only a real change updates the controls and raises the event, so assigning the
            ' current value again does nothing.
            If Not value = _visible Then
                _visible = value
                OnVisibleChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Enabled() As Boolean
        Get
            Return _enabled
        End Get
        Set(ByVal value As Boolean)
            If Not value = _enabled Then
                _enabled = value
                OnEnabledChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A reference already in the list is not added twice. Either way, the current values go to
    ''' every control and both events fire, even if nothing changed.
    ''' </summary>
    Public Sub addControl(ByRef c As Object)
        If Not _controls.Contains(c) Then
            _controls.Add(c)

        End If
        OnEnabledChanged(EventArgs.Empty)
        OnVisibleChanged(EventArgs.Empty)
    End Sub
End Class
