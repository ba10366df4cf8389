' Wraps one numbered entry of a PowerPoint shape's adjustments collection as an item that a view
' can bind to. Reads of Value go straight to the wrapped collection. Writes are handed to the
' owning parent object, and then PropertyChanged fires so a bound view reads the value again.
Imports System.ComponentModel
Imports NetOffice.PowerPointApi

Public Class Adjustment
    Implements INotifyPropertyChanged
    Private _id As Integer
    Private _adjustments As NetOffice.PowerPointApi.Adjustments
    Private _parent As Adjustments
    Public ReadOnly Property Adjustments As NetOffice.PowerPointApi.Adjustments
        Get
            Return _adjustments
        End Get
    End Property
    Public ReadOnly Property ID As Integer
        Get
            Return _id
        End Get
    End Property
    Public Property Value As Single
        Get
            Return _adjustments.Item(_id)
        End Get
        Set(value As Single)
            ' The write goes through the parent, not through _adjustments. The getter still reads
            ' back from _adjustments, so the two must refer to the same shape's adjustments.
            _parent.SetAdjustmentValue(value, _id)
            OnPropertyChanged("Value")
        End Set
    End Property

    Public Sub New(parent As Adjustments, adjuestments As NetOffice.PowerPointApi.Adjustments, id As Integer)
        _parent = parent
        _adjustments = adjuestments
        _id = id
    End Sub
    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub OnPropertyChanged(info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub
    Public Overrides Function ToString() As String
        ' The display text is the live value read from PowerPoint, so it follows each change.
        Return Value.ToString()
    End Function
End Class
