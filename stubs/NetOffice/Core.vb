' Stand-in for PowerPoint behind NetOffice's API: the base object, the add-in base class and shared helpers.
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports NetOffice.Tools

Namespace NetOffice

    ''' <summary>Base of every wrapper. Two wrappers are equal when they are the same object.</summary>
    Public MustInherit Class COMObject
        Public Shared Operator =(a As COMObject, b As COMObject) As Boolean
            Return a Is b
        End Operator

        Public Shared Operator <>(a As COMObject, b As COMObject) As Boolean
            Return a IsNot b
        End Operator
    End Class

    ''' <summary>A collection of wrappers: indexes from 1, counts, enumerates a snapshot (so items may be deleted while enumerating).</summary>
    Public MustInherit Class COMList(Of T As Class)
        Inherits COMObject
        Implements IEnumerable(Of T)

        Friend Items As New List(Of T)

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Object) As T
            Get
                Return Items(Position(index))
            End Get
        End Property

        ''' <summary>Finds an item by name; collections whose items have no name find none.</summary>
        Friend Overridable Function Named(name As String) As T
            Return Nothing
        End Function

        ''' <summary>The 0-based position of a 1-based index or of a name.</summary>
        Friend Function Position(index As Object) As Integer
            If TypeOf index Is String Then
                Dim found As T = Named(CStr(index))
                If found Is Nothing Then Throw Fail("The item with the specified name wasn't found: " & CStr(index))
                Return Items.IndexOf(found)
            End If
            Dim i As Integer = CInt(index)
            If i < 1 OrElse i > Items.Count Then Throw Fail("Integer out of range. " & i & " is not in the valid range of 1 to " & Items.Count & ".")
            Return i - 1
        End Function

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return Items.ToList().GetEnumerator()
        End Function

        Private Function GetObjectEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Friend Module Helpers
        ''' <summary>The error PowerPoint raises for an invalid request (HRESULT 0x80048240).</summary>
        Friend Function Fail(message As String) As COMException
            Return New COMException(message, &H80048240)
        End Function

        ''' <summary>Points to pixels at 96 dpi.</summary>
        Friend Function Pixels(points As Single) As Integer
            Return Math.Max(1, CInt(Math.Round(points * 96 / 72)))
        End Function
    End Module

    ''' <summary>Keeps what Copy and Save hand out under a token, so Paste and Open can read it back.</summary>
    Friend Module Store
        Private ReadOnly Kept As New Dictionary(Of String, Object)

        Friend Function Put(value As Object) As String
            Dim token As String = Guid.NewGuid().ToString("N")
            SyncLock Kept
                Kept(token) = value
            End SyncLock
            Return token
        End Function

        Friend Function Take(token As String) As Object
            Dim value As Object = Nothing
            If token Is Nothing Then Return Nothing
            SyncLock Kept
                Kept.TryGetValue(token.Trim().TrimEnd(ChrW(0)), value)
            End SyncLock
            Return value
        End Function
    End Module

    ''' <summary>
    ''' Deep copy of an object graph of this assembly's classes. Seeds map objects that stay outside the copy
    ''' (parents, the application) to what the copy refers to instead.
    ''' </summary>
    Friend NotInheritable Class Cloner
        Private Shared ReadOnly ShallowCopy As MethodInfo = GetType(Object).GetMethod("MemberwiseClone", BindingFlags.Instance Or BindingFlags.NonPublic)
        Private ReadOnly _map As New Dictionary(Of Object, Object)(New SameObject())

        Friend Shared Function Copy(Of T)(source As T, ParamArray seeds() As Object) As T
            Dim c As New Cloner()
            For i As Integer = 0 To seeds.Length - 2 Step 2
                If seeds(i) IsNot Nothing Then c._map(seeds(i)) = seeds(i + 1)
            Next
            Return DirectCast(c.Clone(source), T)
        End Function

        Private Function Clone(value As Object) As Object
            If value Is Nothing Then Return Nothing
            Dim t As Type = value.GetType()
            If t.IsValueType OrElse TypeOf value Is String OrElse TypeOf value Is [Delegate] Then Return value
            Dim found As Object = Nothing
            If _map.TryGetValue(value, found) Then Return found
            If t.IsArray Then
                Dim arr As Array = DirectCast(DirectCast(value, Array).Clone(), Array)
                _map(value) = arr
                For i As Integer = 0 To arr.Length - 1
                    arr.SetValue(Clone(arr.GetValue(i)), i)
                Next
                Return arr
            End If
            If t.IsGenericType AndAlso t.GetGenericTypeDefinition() Is GetType(List(Of )) Then
                Dim list As IList = DirectCast(Activator.CreateInstance(t), IList)
                _map(value) = list
                For Each entry As Object In DirectCast(value, IList)
                    list.Add(Clone(entry))
                Next
                Return list
            End If
            If t.Assembly IsNot GetType(Cloner).Assembly Then Return value
            Dim result As Object = ShallowCopy.Invoke(value, Nothing)
            _map(value) = result
            Dim level As Type = t
            Do While level IsNot Nothing AndAlso level.Assembly Is t.Assembly
                For Each f As FieldInfo In level.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                    f.SetValue(result, Clone(f.GetValue(value)))
                Next
                level = level.BaseType
            Loop
            Return result
        End Function

        Private NotInheritable Class SameObject
            Implements IEqualityComparer(Of Object)

            Public Overloads Function Equals(x As Object, y As Object) As Boolean Implements IEqualityComparer(Of Object).Equals
                Return x Is y
            End Function

            Public Overloads Function GetHashCode(obj As Object) As Integer Implements IEqualityComparer(Of Object).GetHashCode
                Return RuntimeHelpers.GetHashCode(obj)
            End Function
        End Class
    End Class

End Namespace

Namespace NetOffice.Tools

    Public Enum ext_ConnectMode
        ext_cm_AfterStartup = 0
        ext_cm_Startup = 1
        ext_cm_External = 2
        ext_cm_CommandLine = 3
        ext_cm_Solution = 4
        ext_cm_UISetup = 5
    End Enum

    Public Enum ext_DisconnectMode
        ext_dm_HostShutdown = 0
        ext_dm_UserClosed = 1
        ext_dm_UISetupComplete = 2
        ext_dm_SolutionClosed = 3
    End Enum

    Public Enum ErrorMethodKind
        OnConnection = 0
        OnDisconnection = 1
        OnStartupComplete = 2
        OnAddInsUpdate = 3
        OnBeginShutdown = 4
        GetCustomUI = 5
    End Enum

    Public Enum RegisterErrorMethodKind
        Register = 0
        UnRegister = 1
    End Enum

    ''' <summary>Marks the shared method that handles errors while the add-in registers or unregisters.</summary>
    <AttributeUsage(AttributeTargets.Method)>
    Public NotInheritable Class RegisterErrorHandlerAttribute
        Inherits Attribute
    End Class

    Public Delegate Sub OnStartupCompleteEventHandler(ByRef custom As Array)
    Public Delegate Sub OnDisconnectionEventHandler(RemoveMode As ext_DisconnectMode, ByRef custom As Array)

    ''' <summary>The calls an Office host makes on a COM add-in.</summary>
    Public Interface IDTExtensibility2
        Sub OnConnection(application As Object, connectMode As ext_ConnectMode, addInInst As Object, ByRef custom As Array)
        Sub OnDisconnection(removeMode As ext_DisconnectMode, ByRef custom As Array)
        Sub OnAddInsUpdate(ByRef custom As Array)
        Sub OnStartupComplete(ByRef custom As Array)
        Sub OnBeginShutdown(ByRef custom As Array)
    End Interface

End Namespace

Namespace NetOffice.PowerPointApi.Tools

    ''' <summary>
    ''' Base of a PowerPoint add-in. The host connects it through IDTExtensibility2: OnConnection makes the passed
    ''' Application the active instance; OnStartupComplete and OnDisconnection raise the events of the same names.
    ''' An exception from a handler goes to OnError, wrapped the way a reflective call would wrap it.
    ''' </summary>
    Public MustInherit Class COMAddin
        Implements IDTExtensibility2

        Public Event OnStartupComplete As OnStartupCompleteEventHandler
        Public Event OnDisconnection As OnDisconnectionEventHandler

        Public Sub New()
        End Sub

        Public Overridable Function GetCustomUI(RibbonID As String) As String
            Return Nothing
        End Function

        Protected Overridable Sub OnError(methodKind As ErrorMethodKind, exception As Exception)
        End Sub

        Private Sub Connect(application As Object, connectMode As ext_ConnectMode, addInInst As Object, ByRef custom As Array) Implements IDTExtensibility2.OnConnection
            Dim app As Application = TryCast(application, Application)
            If app IsNot Nothing Then Application.SetActiveInstance(app)
        End Sub

        Private Sub StartupComplete(ByRef custom As Array) Implements IDTExtensibility2.OnStartupComplete
            Try
                RaiseEvent OnStartupComplete(custom)
            Catch ex As Exception
                OnError(ErrorMethodKind.OnStartupComplete, New TargetInvocationException(ex))
            End Try
        End Sub

        Private Sub Disconnect(removeMode As ext_DisconnectMode, ByRef custom As Array) Implements IDTExtensibility2.OnDisconnection
            Try
                RaiseEvent OnDisconnection(removeMode, custom)
            Catch ex As Exception
                OnError(ErrorMethodKind.OnDisconnection, New TargetInvocationException(ex))
            End Try
        End Sub

        Private Sub AddInsUpdate(ByRef custom As Array) Implements IDTExtensibility2.OnAddInsUpdate
        End Sub

        Private Sub BeginShutdown(ByRef custom As Array) Implements IDTExtensibility2.OnBeginShutdown
        End Sub
    End Class

End Namespace
