' Stand-in for the GMap.NET map library (not served by any registry): the observable list that
' holds an overlay's markers, routes and polygons, and its change event.
Namespace GMap.NET.ObjectModel

    Public Class NotifyCollectionChangedEventArgs
        Inherits EventArgs

        ''' <summary>The items added (add, replace), else Nothing.</summary>
        Public ReadOnly Property NewItems As Global.System.Collections.IList
        ''' <summary>The items removed (remove, replace, and every item a Clear removed), else Nothing.</summary>
        Public ReadOnly Property OldItems As Global.System.Collections.IList

        Public Sub New(ByVal newItems As Global.System.Collections.IList, ByVal oldItems As Global.System.Collections.IList)
            Me.NewItems = newItems
            Me.OldItems = oldItems
        End Sub
    End Class

    ''' <summary>
    ''' A list that raises CollectionChanged after every Add, Insert, Remove, RemoveAt, Clear and
    ''' Item assignment.
    ''' </summary>
    Public Class ObservableCollection(Of T)
        Inherits Global.System.Collections.ObjectModel.Collection(Of T)

        Public Event CollectionChanged(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            MyBase.InsertItem(index, item)
            RaiseEvent CollectionChanged(Me, New NotifyCollectionChangedEventArgs(New List(Of T) From {item}, Nothing))
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Dim item As T = Me(index)
            MyBase.RemoveItem(index)
            RaiseEvent CollectionChanged(Me, New NotifyCollectionChangedEventArgs(Nothing, New List(Of T) From {item}))
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As T)
            Dim old As T = Me(index)
            MyBase.SetItem(index, item)
            RaiseEvent CollectionChanged(Me, New NotifyCollectionChangedEventArgs(New List(Of T) From {item}, New List(Of T) From {old}))
        End Sub

        Protected Overrides Sub ClearItems()
            Dim old As New List(Of T)(Me)
            MyBase.ClearItems()
            RaiseEvent CollectionChanged(Me, New NotifyCollectionChangedEventArgs(Nothing, old))
        End Sub
    End Class

End Namespace
