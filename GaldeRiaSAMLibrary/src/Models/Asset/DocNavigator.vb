' Pages through a list of documents one at a time, downloading each one's image from the server at
' the stored size and exposing it for data binding. The constructor, NextImage, PreviuosImage and
' Reload each set the index and then call refresh, which loads the image, recomputes the next and
' previous flags and raises PropertyChanged.
Imports System.ComponentModel
Imports System.Drawing
Imports GaldeRia.SAM.Library.Models.BaseModel

Namespace Models.Asset
Public Class DocNavigator
    Implements INotifyPropertyChanged
    Dim _currentImage As Image
    Dim _images As List(Of baseModelDocument)
    Dim _current As Integer
    Dim _size As Size
    Dim _hasNextImage As Boolean
    Dim _hasPreviousImage As Boolean
    Dim _server As Server

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Protected Sub RaisePropertyChanged(ByVal [propertyName] As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs([propertyName]))
    End Sub


    Public ReadOnly Property CurrentImage As Image
        Get
            Return _currentImage
        End Get
    End Property
    Public ReadOnly Property HasNextImage As Boolean
        Get
            Return _hasNextImage
        End Get
    End Property

    Public ReadOnly Property HasPreviousImage As Boolean
        Get
            Return _hasPreviousImage
        End Get
    End Property

    Public Sub New(ByRef server As Server, ByRef images As List(Of baseModelDocument))
        _images = images
        _current = 0
        _server = server
        refresh()
    End Sub

    ''' <summary>
    ''' This only affects later downloads: the constructor's first refresh runs before it can be
    ''' set, so it uses the default empty size.
    ''' </summary>
    Public WriteOnly Property PictureBoxSize As Size
        Set(ByVal value As Size)
            _size = value
        End Set
    End Property

    Public Sub NextImage()
        ' The index advances only while another item remains; with 3 images it stops at 2.
        If _images.Count - 1 > _current Then
            _current += 1
            refresh()
        End If

    End Sub


    Public Sub PreviuosImage()
        If _current > 0 Then
            _current -= 1
            refresh()
        End If
    End Sub

    Public Sub Reload(ByRef images As List(Of baseModelDocument))
        _images = images
        _current = 0
        refresh()
    End Sub

    Private Sub refresh()
        Dim im As IO.MemoryStream = Nothing
        If _images.Count > 0 Then
            Dim d = _images(_current)
            ' When DownloadImage returns False or gives an empty stream, the previous image stays,
            ' CurrentImage is not raised, and the flags below still update.
            If _server.DownloadImage(d.FileName, _size, im, "") AndAlso im.Length > 0 Then
                Dim oldImage As Image = _currentImage
                _currentImage = Image.FromStream(im)
                RaisePropertyChanged("CurrentImage")
                ' The old image is disposed only after listeners are told of the new one, so bound
                ' controls switch to it before it is released.
                If oldImage IsNot Nothing Then oldImage.Dispose()
            End If

            If _current > 0 Then
                _hasPreviousImage = True
            Else
                _hasPreviousImage = False
            End If

            If _current < _images.Count - 1 Then
                _hasNextImage = True
            Else
                _hasNextImage = False
            End If
        Else
            _hasNextImage = False
            _hasPreviousImage = False
        End If

        ' Both flags are announced on every refresh, even when unchanged or when the list is
        ' empty.
        RaisePropertyChanged("HasPreviousImage")
        RaisePropertyChanged("HasNextImage")
    End Sub

End Class
End Namespace
