' Holds one field's value together with the value it was loaded with, so callers can tell whether
' it was edited. SetValue loads a value and makes it the baseline. The Value setter applies edits:
' it raises the cancelable BeforeFieldChange, then AfterFieldChange, and recomputes IsChanged
' against the baseline. Saved makes the current value the new baseline, and Reset goes back to it.
' For list fields both setters turn string input into a list id through BaseListItem.ConvertId.
' Visible and ReadOnly also take the permissions object into account.
Imports BelmeDex.AldeNor.Library.Definitions.Base


Namespace Data.Fields

    Public Class BaseDataField
        Inherits BelmeDex.AldeNor.Library.Definitions.Base.BaseField

#Region "Members"

        Protected _listItemFilters As New List(Of BaseListItem)
        Protected _value As Object
        Protected _oriValue As Object
        Private _isChanged As Boolean
        ''' <summary>
        ''' Visible and ReadOnly read its View and Edit flags on every get.
        ''' </summary>
        Public permissions As New BelmeDex.AldeNor.Library.Data.Authorisations.BasePermissions

#End Region

#Region "Events"
        Public Class ItemNotInListEventArgs
            Inherits EventArgs

            Public invalidValue As String

            Public Sub New(ByVal invalidValue As String)
                Me.invalidValue = invalidValue
            End Sub
        End Class

        Public Class BeforeFieldChangeEventArgs
            Inherits System.ComponentModel.CancelEventArgs

            Public NewValue, OldValue As Object
            Public DoNotFireAfterFieldChangeEvent As Boolean

            Public Sub New(ByRef newValue As Object, ByRef oldValue As Object)
                Me.NewValue = newValue
                Me.OldValue = oldValue
            End Sub
        End Class

        Public Event ItemNotInList(ByVal sender As Object, ByVal e As ItemNotInListEventArgs)
        Public Event BeforeFieldChange(ByVal sender As Object, ByVal e As BeforeFieldChangeEventArgs)
        Public Event AfterFieldChange(ByVal sender As Object, ByVal e As EventArgs)
#End Region

#Region "Properties"
        Public ReadOnly Property IsChanged As Boolean
            Get
                Return _isChanged
            End Get
        End Property

        Public ReadOnly Property OriValue As Object
            Get
                Return _oriValue
            End Get
        End Property

        ''' <summary>
        ''' With no baseline, any later edit that gets through the Value setter marks the field as
        ''' changed.
        ''' </summary>
        Public Sub ClearOriValue()
            _oriValue = Nothing
            _isChanged = True
        End Sub

        Overridable Property Value As Object
            Get
                Return _value
            End Get
            Set(ByVal Value As Object)
                Dim eBefore As BeforeFieldChangeEventArgs
                Dim oldValue As Object

                Try
                    oldValue = _value
                    ' The string-to-id conversion runs whenever a value is given.
                    ' An assignment to an empty list field is converted as well.
                    If Me.DataType = FieldTypeEnum.List And Me.ListItems.Count > 0 And Value IsNot Nothing Then
                        If TypeOf (Value) Is String Then
                            _value = BelmeDex.AldeNor.Library.Definitions.Base.BaseListItem.ConvertId(Value)
                        Else
                            _value = Value
                        End If
                    Else
                        _value = Value
                    End If

                    ' Events fire only when the value really differs: Nothing to a value, or an
                    ' old value that is not Equals the new one. Assigning the same value changes
                    ' nothing, not even IsChanged.
                    If (oldValue Is Nothing And _value IsNot Nothing) OrElse (oldValue IsNot Nothing AndAlso Not oldValue.Equals(_value)) Then
                        'fire the validation event before the field value is really changed
                        eBefore = New BeforeFieldChangeEventArgs(_value, oldValue)
                        RaiseEvent BeforeFieldChange(Me, eBefore)

                        If Not eBefore.Cancel Then
                            'verify if the original value exists
                            If _oriValue IsNot Nothing AndAlso eBefore.NewValue IsNot Nothing AndAlso _oriValue.GetType Is eBefore.NewValue.GetType Then
                                If _oriValue.Equals(eBefore.NewValue) Then
                                    _isChanged = False
                                Else
                                    _isChanged = True
                                End If
                                'our object type are not defined i.e real date or real integer but it suits most cases, so under some circonstancies the objet type are not the same and so we transform them to String
                            ElseIf _oriValue IsNot Nothing AndAlso eBefore.NewValue IsNot Nothing AndAlso _oriValue.ToString = eBefore.NewValue.ToString Then
                                _isChanged = False
                            Else
                                _isChanged = True
                            End If

                            _value = eBefore.NewValue
                            If Not eBefore.DoNotFireAfterFieldChangeEvent Then
                                RaiseEvent AfterFieldChange(Me, New EventArgs())
                            End If
                        Else
                            ' A cancelled change restores the previous value and leaves IsChanged
                            ' untouched; no AfterFieldChange is raised.
                            _value = oldValue
                        End If
                    End If

                Catch ex As Exception
                    ' Errors thrown by event handlers are wrapped as well, with the original kept
                    ' as inner exception.
                    Throw New Exception("ALTALIX.AldeNor.Library.BaseDataField.Value error: " & ex.Message, ex)

                End Try
            End Set
        End Property

        WriteOnly Property SetValue As Object
            Set(ByVal Value As Object)
                Try
                    ' Loads a baseline without raising BeforeFieldChange. Nothing or DBNull
                    ' becomes DefaultValue, and value and baseline become equal with IsChanged
                    ' False.
                    If Value Is Nothing Or Value Is DBNull.Value Then
                        _value = DefaultValue
                        _oriValue = _value
                        _isChanged = False
                    Else
                        _value = Value
                        _oriValue = _value
                        _isChanged = False
                    End If

                    If Me.DataType = FieldTypeEnum.List And Me.ListItems.Count > 0 And _value IsNot Nothing Then
                        If TypeOf (_value) Is String Then
                            _value = BelmeDex.AldeNor.Library.Definitions.Base.BaseListItem.ConvertId(_value)
                        End If
                        ' The baseline holds the converted id too, so later comparisons in the
                        ' Value setter are made between ids.
                        _oriValue = _value
                        'value zero doesn't exists in the list, so it must be the -I not found
                        If _value = 0 Then
                            ' The value falls back to DefaultValue while the baseline keeps 0, so
                            ' the field reports a change until Saved or Reset is called.
                            _value = DefaultValue
                            _isChanged = True
                        End If
                    End If

                    ' AfterFieldChange fires on every load, even when nothing differs.
                    RaiseEvent AfterFieldChange(Me, New EventArgs())
                Catch ex As Exception
                    Throw New Exception("ALTALIX.AldeNor.Library.BaseDataField.SetValue error: " & ex.Message, ex)
                End Try
            End Set
        End Property

        Overrides Property Visible As Boolean
            Get
                ' Visible only when the View permission and the base flag both allow it; setting
                ' True cannot make up for a missing View permission.
                Return permissions.View And MyBase.Visible
            End Get
            Set(value As Boolean)
                MyBase.Visible = value
            End Set
        End Property

        Overrides Property [ReadOnly] As Boolean
            Get
                ' Read-only when the Edit permission is missing or the base flag is set; setting
                ' False does not grant edit rights.
                Return Not permissions.[Edit] Or MyBase.ReadOnly
            End Get
            Set(value As Boolean)
                MyBase.ReadOnly = value
            End Set
        End Property

        Public ReadOnly Property DBValue() As String
            Get
                ' Needs a value: on Nothing, ToString raises a NullReferenceException.
                Return _value.ToString
            End Get
        End Property

        Sub Saved()
            ' Called once the value is stored, so the current value becomes the baseline;
            ' listeners are told through AfterFieldChange.
            _oriValue = _value
            _isChanged = False
            RaiseEvent AfterFieldChange(Me, New EventArgs())
        End Sub

        Sub ItemIsNotInList(ByVal value As String)
            RaiseEvent ItemNotInList(Me, New ItemNotInListEventArgs(value))
        End Sub

        Sub Reset()
            ' Restores the baseline without raising any event.
            _value = _oriValue
            _isChanged = False
        End Sub
#End Region

    End Class

End Namespace
