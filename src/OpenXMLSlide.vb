' Wraps a presentation slide as a list of shape wrappers, each exposing the ID, Name and lock
' flags of one XML shape element through properties that raise change events. OpenXmlSlide walks
' the slide's shape tree and keeps only the elements whose wrapper recognised a supported local
' name. Replacing the slide or its inner XML clears the list and rebuilds it. OpenXmlShape picks
' the non-visual drawing properties and the locks element that match its element's kind, creating
' an empty locks element when none exists, so building a wrapper can change the document. Lock
' flags are read and written by reflection, so one set of properties covers every locks type.
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Presentation
Imports Drawing = DocumentFormat.OpenXml.Drawing
Imports Office2010Drawing = DocumentFormat.OpenXml.Office2010.Drawing
Imports System.ComponentModel

''' <summary>
''' The list holds one wrapper per supported top-level element of the slide's shape tree, in
''' document order. It is rebuilt only through the Slide and Xml setters, so edits made elsewhere
''' appear only after one of those runs.
''' </summary>
Public Class OpenXmlSlide : Inherits Generic.List(Of OpenXmlShape) : Implements INotifyPropertyChanged

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Property Slide() As Slide
        Get
            Return mSlide
        End Get
        Set(ByVal Value As Slide)
            mSlide = Value
            ' The list is rebuilt before the event is raised, so handlers that read the list see
            ' the wrappers for the new slide.
            reset()
            RaisePropertyChanged("Slide")
        End Set
    End Property
    Dim mSlide As Slide
    Public Property Xml() As String
        Get
            Return mSlide.InnerXml
        End Get
        Set(ByVal Value As String)
            ' Like the Slide setter, this rebuilds the list, so its wrappers point at the new
            ' elements.
            mSlide.InnerXml = Value
            reset()
            RaisePropertyChanged("Xml")
        End Set
    End Property
    ''' <summary>
    ''' Fills the list once from the given slide, and every wrapper it creates may add locks
    ''' elements to that slide.
    ''' </summary>
    Sub New(ByRef xmlSlide As Slide)
        mSlide = xmlSlide
        additems(mSlide)
    End Sub
    Private Sub additems(ByRef xmlSlide As Slide)
        ' Only direct children of the tree are scanned. A group becomes a single entry, and shapes
        ' nested inside it are not wrapped on their own. The tree's own non-visual and group
        ' property children have other local names, so they fall through as unsupported.
        Dim tree As ShapeTree = xmlSlide.CommonSlideData.ShapeTree
        For Each s As OpenXmlElement In tree.Elements
            'Add each XML shape in the presentation slide to the internal collection
            'Only supported shape elements are kept
            Dim mytmpshape As New OpenXmlShape(s)
            ' A wrapper's Shape is Nothing when the constructor reached Case Else, and that is how
            ' unsupported elements are dropped.
            If mytmpshape.Shape IsNot Nothing Then
                Add(mytmpshape)
            End If
        Next
    End Sub
    'If values change in the Shape it should automatically reflect it
    Private Sub reset()
        ' Old wrappers are discarded from the list, but any caller still holding one keeps a
        ' reference to its element.
        Me.Clear()
        Additems(mSlide)
    End Sub
End Class
''' <summary>
''' Binds to one shape element and holds three references taken in the constructor: the element, its
''' non-visual drawing properties and its kind-specific locks element. ID and Name go through the
''' drawing properties, and every lock flag goes through the locks element.
''' </summary>
Public Class OpenXmlShape : Implements INotifyPropertyChanged

    Public Sub New(ByRef XmlShape As OpenXmlElement)
        ' When a late-bound step fails, its variable stays Nothing and construction goes on. Shape
        ' can therefore be set while the drawing properties or the locks are still Nothing.
        On Error Resume Next
        ' Typed as Object so that the same variable can reach the differently named property
        ' chains of each element kind through late binding.
        Dim myShape As Object = XmlShape
        Dim myLocks As Object = Nothing
        Dim mynvdp As NonVisualDrawingProperties = Nothing

        'Determine Shape Type - Each type has a seperate set of Locks possible. 
        'Assign these to My Locks Variable
        Select Case XmlShape.LocalName
            Case Is = "cxnSp"
                mynvdp = myShape.NonVisualConnectionShapeProperties.NonVisualDrawingProperties
                Dim mynvcsdp = myShape.NonVisualConnectionShapeProperties.NonVisualConnectorShapeDrawingProperties
                ' A missing locks element is created and attached here, so the lock setters always
                ' have a target. Merely wrapping a shape can therefore add an empty locks child to
                ' the slide.
                If mynvcsdp.ConnectionShapeLocks Is Nothing Then
                    mynvcsdp.ConnectionShapeLocks = New Drawing.ConnectionShapeLocks
                End If
                myLocks = mynvcsdp.ConnectionShapeLocks
            Case Is = "contentPart"
                mynvdp = myShape.NonVisualContentPartProperties.NonVisualDrawingProperties
                Dim mynvcpdp = myShape.NonVisualContentPartProperties.NonVisualInkContentPartProperties
                If mynvcpdp.ContentPartLocks Is Nothing Then
                    ' Content parts take their locks type from the Office 2010 drawing namespace,
                    ' while every other case uses the main drawing namespace.
                    mynvcpdp.ContentPartLocks = New Office2010Drawing.ContentPartLocks
                End If
                myLocks = mynvcpdp.ContentPartLocks
            Case Is = "graphicFrame"
                mynvdp = myShape.NonVisualGraphicFrameProperties.NonVisualDrawingProperties
                Dim mygfdp = myShape.NonVisualGraphicFrameProperties.NonVisualGraphicFrameDrawingProperties
                If mygfdp.GraphicFrameLocks Is Nothing Then
                    mygfdp.GraphicFrameLocks = New Drawing.GraphicFrameLocks
                End If
                myLocks = mygfdp.GraphicFrameLocks
            Case Is = "grpSp"
                mynvdp = myShape.NonVisualGroupShapeProperties.NonVisualDrawingProperties
                Dim myg = myShape.NonVisualGroupShapeProperties.NonVisualGroupShapeDrawingProperties
                If myg.GroupShapeLocks Is Nothing Then
                    myg.GroupShapeLocks = New Drawing.GroupShapeLocks
                End If
                myLocks = myg.GroupShapeLocks
            Case Is = "pic"
                mynvdp = myShape.NonVisualPictureProperties.NonVisualDrawingProperties
                Dim mypicdp = myShape.NonVisualPictureProperties.NonVisualPictureDrawingProperties
                If mypicdp.PictureLocks Is Nothing Then
                    mypicdp.PictureLocks = New Drawing.PictureLocks
                End If
                myLocks = mypicdp.PictureLocks
            Case Is = "sp"
                mynvdp = myShape.NonVisualShapeProperties.NonVisualDrawingProperties
                Dim mynvsdp = myShape.NonVisualShapeProperties.NonVisualShapeDrawingProperties
                If mynvsdp.ShapeLocks Is Nothing Then
                    mynvsdp.ShapeLocks = New Drawing.ShapeLocks
                End If
                myLocks = mynvsdp.ShapeLocks
            Case Else
                ' Nulling the element marks the wrapper as unsupported. Drawing properties and
                ' locks stay Nothing as well.
                myShape = Nothing
        End Select
        'Assign Our Variables
        mShape = myShape
        m_NonVisualDrawingProperties = mynvdp
        m_Locks = myLocks
    End Sub
#Region "Property Implementation"
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
#End Region
#Region "Property Access"
    Public Property Shape() As Object
        Get
            Return mShape
        End Get
        Set(ByVal Value As Object)
            ' Only the element reference changes here. ID, Name and the lock flags still act on
            ' the drawing properties and locks of the element read at construction.
            mShape = Value
            RaisePropertyChanged("Shape")
        End Set
    End Property
    Dim mShape As Object
    Dim m_Locks As Object
    Dim m_NonVisualDrawingProperties As NonVisualDrawingProperties
    Dim m_OuterXml As String
    ''' <summary>
    ''' Reads and writes the id attribute's Value directly, so the attribute must already exist on
    ''' the drawing properties.
    ''' </summary>
    Public Property ID() As Integer
        Get
            Return m_NonVisualDrawingProperties.Id.Value
        End Get
        Set(ByVal Value As Integer)
            m_NonVisualDrawingProperties.Id.Value = Value
            RaisePropertyChanged("ID")
        End Set
    End Property
    ''' <summary>
    ''' Like ID, this needs an existing name attribute on the drawing properties.
    ''' </summary>
    Public Property Name() As String
        Get
            Return m_NonVisualDrawingProperties.Name.Value
        End Get
        Set(ByVal Value As String)
            m_NonVisualDrawingProperties.Name.Value = Value
            RaisePropertyChanged("Name")
        End Set
    End Property

    ''' <summary>
    ''' All lock properties behave alike. The getter gives Nothing when this shape's locks type has
    ''' no such property and False when the attribute is absent. Setting False or Nothing removes
    ''' the attribute instead of writing false. The change event is raised even when the locks type
    ''' has no such property.
    ''' </summary>
    Public Property NoAdjustHandles() As Boolean?
        Get
            Return GetObjProperty(m_Locks, "NoAdjustHandles")
        End Get
        Set(ByVal Value As Boolean?)
            SetObjProperty(m_Locks, "NoAdjustHandles", Value)
            RaisePropertyChanged("NoAdjustHandles")
        End Set
    End Property
    Public Property NoChangeArrowheads() As Boolean?
        Get
            Return GetObjProperty(m_Locks, "NoChangeArrowheads")
        End Get
        Set(ByVal Value As Boolean?)
            SetObjProperty(m_Locks, "NoChangeArrowheads", Value)
            RaisePropertyChanged("NoChangeArrowheads")
        End Set
    End Property
    Public Property NoChangeAspect() As Boolean?
        Get
            Return GetObjProperty(m_Locks, "NoChangeAspect")
        End Get
        Set(ByVal Value As Boolean?)
            SetObjProperty(m_Locks, "NoChangeAspect", Value)
            RaisePropertyChanged("NoChangeAspect")
        End Set
    End Property
    Public Property NoChangeShapeType() As Boolean?
        Get
            Return GetObjProperty(m_Locks, "NoChangeShapeType")
        End Get
        Set(ByVal Value As Boolean?)
            SetObjProperty(m_Locks, "NoChangeShapeType", Value)
            RaisePropertyChanged("NoChangeShapeType")
        End Set
    End Property
    Public Property NoEditPoints() As Boolean?
        Get
            Return GetObjProperty(m_Locks, "NoEditPoints")
        End Get
        Set(ByVal Value As Boolean?)
            SetObjProperty(m_Locks, "NoEditPoints", Value)
            RaisePropertyChanged("NoEditPoints")
        End Set
    End Property
    Public Property NoGrouping() As Boolean?
        Get
            Return GetObjProperty(m_Locks, "NoGrouping")
        End Get
        Set(ByVal Value As Boolean?)
            SetObjProperty(m_Locks, "NoGrouping", Value)
            RaisePropertyChanged("NoGrouping")
        End Set
    End Property
    Public Property NoTextEdit() As Boolean?
        Get
            Return GetObjProperty(m_Locks, "NoTextEdit")
        End Get
        Set(ByVal Value As Boolean?)
            SetObjProperty(m_Locks, "NoTextEdit", Value)
            RaisePropertyChanged("NoTextEdit")
        End Set
    End Property
    Public Property NoUngrouping() As Boolean?
        Get
            Return GetObjProperty(m_Locks, "NoUngrouping")
        End Get
        Set(ByVal Value As Boolean?)
            SetObjProperty(m_Locks, "NoUngrouping", Value)
            RaisePropertyChanged("NoUngrouping")
        End Set
    End Property
    Public Property NoDrilldown() As Boolean?
        Get
            Return GetObjProperty(m_Locks, "NoDrilldown")
        End Get
        Set(ByVal Value As Boolean?)
            SetObjProperty(m_Locks, "NoDrilldown", Value)
            RaisePropertyChanged("NoDrilldown")
        End Set
    End Property
    Public Property NoMove() As Boolean?
        Get
            Return GetObjProperty(m_Locks, "NoMove")
        End Get
        Set(ByVal Value As Boolean?)
            SetObjProperty(m_Locks, "NoMove", Value)
            RaisePropertyChanged("NoMove")
        End Set
    End Property
    Public Property NoResize() As Boolean?
        Get
            Return GetObjProperty(m_Locks, "NoResize")
        End Get
        Set(ByVal Value As Boolean?)
            SetObjProperty(m_Locks, "NoResize", Value)
            RaisePropertyChanged("NoResize")
        End Set
    End Property
    Public Property NoRotation() As Boolean?
        Get
            Return GetObjProperty(m_Locks, "NoRotation")
        End Get
        Set(ByVal Value As Boolean?)
            SetObjProperty(m_Locks, "NoRotation", Value)
            RaisePropertyChanged("NoRotation")
        End Set
    End Property
    Public Property NoSelection() As Boolean?
        Get
            Return GetObjProperty(m_Locks, "NoSelection")
        End Get
        Set(ByVal Value As Boolean?)
            SetObjProperty(m_Locks, "NoSelection", Value)
            RaisePropertyChanged("NoSelection")
        End Set
    End Property
    ''' <summary>
    ''' Serialises the current element, so lock changes made through the setters appear in the
    ''' result.
    ''' </summary>
    Public ReadOnly Property OuterXml() As String
        Get
            Return mShape.OuterXml
        End Get
    End Property
#End Region
#Region "Module Level Private Subroutines"
    ' Make a true boolean value or nothing
    Shared Function BooleanValueToTrueOrNothing(ByVal value As BooleanValue)
        If (value.Value) Then
            Return value
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Finds the named property on the runtime type of the locks object, so one helper serves every
    ''' locks type. When the property holds a BooleanValue, its Value is read through late binding.
    ''' The property is fetched twice: once for the null test and once for the read.
    ''' </summary>
    Shared Function GetObjProperty(ByVal obj As Object, ByVal propertyName As String) As Boolean?
        Dim pi As System.Reflection.PropertyInfo = obj.GetType().GetProperty(propertyName)
        If pi IsNot Nothing Then
            If pi.GetValue(obj, Nothing) IsNot Nothing Then
                Return pi.GetValue(obj, Nothing).Value
            Else
                Return False
            End If
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' When the locks type has no property of that name, nothing is written and no error is raised.
    ''' Otherwise the property receives either a true BooleanValue or Nothing.
    ''' </summary>
    Shared Sub SetObjProperty(ByVal obj As Object, ByVal propertyName As String, ByVal propertyValue As Boolean?)
        Dim pi As System.Reflection.PropertyInfo = obj.GetType().GetProperty(propertyName)
        If pi IsNot Nothing Then
            pi.SetValue(obj, BooleanValueToTrueOrNothing(propertyValue.GetValueOrDefault), Nothing)
        End If
    End Sub
#End Region
End Class
