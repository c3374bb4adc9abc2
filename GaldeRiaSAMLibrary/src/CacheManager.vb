Public Class CacheItem

    Public cachedAt As DateTime
    Public value As Object
    Public tag As String
    Public key As String
    Public neverExpire As Boolean

    ''' <summary>
    ''' The age counts from construction, not from when the item is added to a collection.
    ''' </summary>
    Public Sub New(ByVal value As Object)
        Me.value = value
        cachedAt = DateTime.Now
    End Sub

    Public Sub New(ByVal value As Object, ByVal tag As String)
        Me.value = value
        Me.tag = tag
        cachedAt = DateTime.Now
    End Sub

End Class

Public Class CacheCollection
    Inherits Dictionary(Of String, CacheItem)

    ''' <summary>
    ''' Given in minutes. While it is 0 or less, Add silently drops items, so caching stays off.
    ''' </summary>
    Public Property CacheTime As Integer

    Public Sub New()
        CacheTime = 0
    End Sub

    ''' <summary>
    ''' A duplicate key throws here, as Dictionary.Add does.
    ''' </summary>
    Public Overloads Sub Add(ByVal key As String, ByVal value As CacheItem)
        If CacheTime > 0 Then
            value.key = key
            MyBase.Add(key, value)
        End If
    End Sub

    Public Sub ClearWithTag(ByVal tag As String)
        ' Values are copied first because removing entries while enumerating the dictionary
        ' throws.
        Dim delArray(Count - 1) As CacheItem
        Values.CopyTo(delArray, 0)
        For Each ci As CacheItem In delArray
            If ci.tag = tag Or (ci.cachedAt.AddMinutes(CacheTime) < Date.Now And Not ci.neverExpire) Then
                Remove(ci.key)
            End If
        Next
    End Sub

    Private Sub ClearExpired()
        Dim delArray(Count - 1) As CacheItem
        Dim ci As CacheItem
        Values.CopyTo(delArray, 0)
        For Each ci In delArray
            If ci.cachedAt.AddMinutes(CacheTime) < Date.Now And Not ci.neverExpire Then
                Remove(ci.key)
            End If
        Next
    End Sub
    Public Function ContainsValidKey(ByVal key As String) As Boolean
        Dim ci As CacheItem
        If ContainsKey(key) Then
            ci = Item(key)
            ' With CacheTime 10, an item cached at 9:00 is valid until 9:10.
            If ci.cachedAt.AddMinutes(CacheTime) > Date.Now Or ci.neverExpire Then
                Return True
            Else
                ' On an expired hit, every expired item is purged, not just this one.
                ClearExpired()
                Return False

            End If
        Else
            Return False
        End If
    End Function

    Public Function ContainsValidKey(ByVal key As String, ByVal tag As String) As Boolean
        Dim ci As CacheItem
        If ContainsKey(key) Then
            ci = Item(key)

            If (ci.cachedAt.AddMinutes(CacheTime) > Date.Now Or ci.neverExpire) And ci.tag = tag Then
                Return True
            Else
                ' A fresh entry under another tag is still removed. A tag of Nothing equals an
                ' empty tag here.
                If Not ci.tag = tag Then
                    Remove(key)
                End If
                ClearExpired()
                Return False

            End If
        Else
            Return False
        End If
    End Function
End Class
