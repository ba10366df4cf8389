' Code-behind for a control that lists adjustment values. When the control initializes, it builds
' the item collection, wraps it in a view sorted by ascending ID and gives that view to the list.
' Setting Shapes stores the range, passes it to Adjustments.Reset and raises PropertyChanged.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows.Data
Imports NetOffice.PowerPointApi

Public Class AdjustmentsEditor
    Implements INotifyPropertyChanged

    Private Shps As ShapeRange
    Private Sh As Shape
    Private AdjustmentsCollection As New ObservableCollection(Of Adjustment)
    Public listDataView As ListCollectionView
    Public listViewSource As CollectionViewSource
    Public Property Shapes As ShapeRange
        Get
            Return Shps
        End Get
        Set(value As ShapeRange)
            Shps = value
            Adjustments.Reset(value)
            RaisePropertyChanged("Shapes")
        End Set
    End Property


    Private Sub UserControlAdjustmentsEditor_Initialized(sender As Object, e As EventArgs) Handles UserControlAdjustmentsEditor.Initialized
        ' This replaces the empty collection the field started with. An Adjustments object can be
        ' assigned here, so it is an ObservableCollection(Of Adjustment).
        AdjustmentsCollection = New Adjustments
        listViewSource = New CollectionViewSource()
        listViewSource.Source = AdjustmentsCollection
        ' Rows show in index order whatever order the items are added in. The string must match
        ' the Adjustment.ID property name exactly.
        listViewSource.SortDescriptions.Add(New SortDescription("ID", ListSortDirection.Ascending))
        ListViewShape.ItemsSource = listViewSource.View
    End Sub

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Protected Overridable Sub RaisePropertyChanged(ByVal propertyName As String)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub


End Class
