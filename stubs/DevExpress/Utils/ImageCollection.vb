' Stand-in for DevExpress.Utils.ImageCollection (a component holding a keyed list of images),
' its Images list and ImageCollectionStreamer.

Imports System.ComponentModel

Namespace DevExpress.Utils

    ''' <summary>The images of an ImageCollection, by index or by key name.</summary>
    Public Class ImageCollectionImages
        Implements IEnumerable(Of Image)

        Private ReadOnly _images As New List(Of Image)
        Private ReadOnly _keys As New List(Of String)

        Default Public Property Item(index As Integer) As Image
            Get
                ' The designers' image streams are not in the source (their .resx entries are absent),
                ' so an index past the images stands for a missing picture, as the blank placeholders do.
                Return If(index >= 0 AndAlso index < _images.Count, _images(index), Nothing)
            End Get
            Set(value As Image)
                _images(index) = value
            End Set
        End Property

        Default Public ReadOnly Property Item(key As String) As Image
            Get
                Dim i As Integer = _keys.IndexOf(key)
                Return If(i >= 0, _images(i), Nothing)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _images.Count
            End Get
        End Property

        Public ReadOnly Property Keys As IList(Of String)
            Get
                Return _keys.AsReadOnly()
            End Get
        End Property

        Public Function Add(image As Image) As Integer
            Return Add(image, "")
        End Function

        Public Function Add(image As Image, key As String) As Integer
            _images.Add(image)
            _keys.Add(If(key, ""))
            Return _images.Count - 1
        End Function

        Public Sub Insert(index As Integer, image As Image, key As String)
            index = Math.Max(0, Math.Min(index, _images.Count))
            _images.Insert(index, image)
            _keys.Insert(index, If(key, ""))
        End Sub

        Public Sub SetKeyName(index As Integer, name As String)
            If index >= 0 AndAlso index < _keys.Count Then _keys(index) = If(name, "")
        End Sub

        Public Function IndexOfKey(key As String) As Integer
            Return _keys.IndexOf(key)
        End Function

        Public Sub RemoveAt(index As Integer)
            _images.RemoveAt(index)
            _keys.RemoveAt(index)
        End Sub

        Public Sub Clear()
            _images.Clear()
            _keys.Clear()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of Image) Implements IEnumerable(Of Image).GetEnumerator
            Return _images.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _images.GetEnumerator()
        End Function
    End Class

    ''' <summary>The serialized image list a designer assigns to ImageStream.</summary>
    <Serializable>
    Public Class ImageCollectionStreamer
        Public ReadOnly Property Images As New List(Of Image)
        Public ReadOnly Property ImageSize As Size

        Public Sub New()
            ImageSize = New Size(16, 16)
        End Sub

        Public Sub New(images As IEnumerable(Of Image), imageSize As Size)
            Me.Images.AddRange(images)
            Me.ImageSize = imageSize
        End Sub
    End Class

    ''' <summary>A component that holds images for other controls.</summary>
    Public Class ImageCollection
        Inherits Component
        Implements ISupportInitialize

        Public ReadOnly Property Images As New ImageCollectionImages()
        Public Property ImageSize As Size = New Size(16, 16)
        Public Property TransparentColor As Color = Color.Transparent

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        ''' <summary>Replaces the images with those of a streamer.</summary>
        Public Property ImageStream As ImageCollectionStreamer
            Get
                Return New ImageCollectionStreamer(Images, ImageSize)
            End Get
            Set(value As ImageCollectionStreamer)
                Images.Clear()
                If value Is Nothing Then Return
                ImageSize = value.ImageSize
                For Each img As Image In value.Images
                    Images.Add(img)
                Next
            End Set
        End Property

        Public Sub AddImage(image As Image)
            Images.Add(image)
        End Sub

        Public Sub AddImage(image As Image, name As String)
            Images.Add(image, name)
        End Sub

        ''' <summary>Puts an image at an index under a name (the resource type only says where it came from).</summary>
        Public Sub InsertImage(image As Image, name As String, resourceType As Type, index As Integer)
            Images.Insert(index, image, name)
        End Sub

        Public Sub InsertGalleryImage(name As String, image As Image, index As Integer)
            Images.Insert(index, image, name)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
