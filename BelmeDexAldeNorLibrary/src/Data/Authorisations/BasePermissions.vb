Namespace Data.Authorisations

    ''' <summary>
    ''' Each permission is a tri-state integer: 0 is unset, 1 is granted, -1 is denied.
    ''' </summary>
    Public Class BasePermissions

#Region "Members"
        ''' <summary>
        ''' Integer fields start at 0 (unset), so a new object already reports View and Edit as
        ''' True.
        ''' </summary>
        Private _view As Integer
        Private _edit As Integer
#End Region

#Region "Properties"
        Public Property View() As Boolean
            Get
                ' Unset counts as allowed for View and Edit (0 >= 0). Add, Rename and Delete need
                ' an explicit grant (> 0).
                Return _view >= 0
            End Get
            Set(ByVal Value As Boolean)
                ' Setting True only moves 0 to 1. A denial (-1) is never lifted by a later True,
                ' so denials win regardless of the order of calls.
                If Value Then
                    If _view = 0 Then
                        _view = 1
                    End If
                Else
                    _view = -1
                End If
            End Set
        End Property

        ''' <summary>
        ''' Edit follows the same rules as View. For example, setting False and then True leaves
        ''' _edit at -1, so the getter returns False.
        ''' </summary>
        Public Property [Edit]() As Boolean
            Get
                Return _edit >= 0
            End Get
            Set(ByVal Value As Boolean)
                If Value Then
                    If _edit = 0 Then
                        _edit = 1
                    End If
                Else
                    _edit = -1
                End If
            End Set
        End Property

#End Region

        ''' <summary>
        ''' BaseEntityPermissions inherits View and Edit, where unset counts as allowed, and adds
        ''' three permissions where unset counts as refused.
        ''' </summary>
        Public Class BaseEntityPermissions
            Inherits BasePermissions

#Region "Members"
            ''' <summary>
            ''' All three fields start at 0, so a new instance reports Add, Delete and Rename as
            ''' False until each is set True. No member of these classes moves a value back to 0.
            ''' </summary>
            Private _add As Integer
            Private _delete As Integer
            Private _rename As Integer
#End Region

#Region "Properties"
            ''' <summary>
            ''' For example, Add = True turns 0 into 1 and reads True. Add = False then stores -1,
            ''' and a later Add = True keeps -1, so Add stays False.
            ''' </summary>
            Public Property Add() As Boolean
                Get
                    Return _add > 0
                End Get
                Set(ByVal Value As Boolean)
                    If Value Then
                        If _add = 0 Then
                            _add = 1
                        End If
                    Else
                        _add = -1
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Rename uses the same three states and setter rules as Add.
            ''' </summary>
            Public Property Rename() As Boolean
                Get
                    Return _rename > 0
                End Get
                Set(ByVal Value As Boolean)
                    If Value Then
                        If _rename = 0 Then
                            _rename = 1
                        End If
                    Else
                        _rename = -1
                    End If
                End Set
            End Property

            ''' <summary>
            ''' Delete needs an explicit grant, like Add and Rename, and one False denies it for
            ''' good.
            ''' </summary>
            Public Property [Delete]() As Boolean
                Get
                    Return _delete > 0
                End Get
                Set(ByVal Value As Boolean)
                    If Value Then
                        If _delete = 0 Then
                            _delete = 1
                        End If
                    Else
                        _delete = -1
                    End If
                End Set
            End Property
#End Region

        End Class

    End Class

End Namespace
