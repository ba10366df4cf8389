' Stands in for PowerPoint: opens a presentation in the NetOffice stand-in, loads the add-in by its ProgId and calls it as the host does.
Imports System.Reflection
Imports NetOffice.OfficeApi
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports NetOffice.Tools

Module Program

    ''' <summary>
    ''' PowerPointHost [--server http://127.0.0.1:PORT/] [CONTROL-ID ...]: starts the add-in, clicks each ribbon control named
    ''' and prints the presentation after each click. With --server the add-in's ServerUrl, AuthUrl and StatisticsUrl point
    ''' at a ContentServer on that address.
    ''' </summary>
    <STAThread>
    Function Main(args As String()) As Integer
        Dim ids As New List(Of String)(args)
        Dim at As Integer = ids.IndexOf("--server")
        Dim server As String = Nothing
        If at >= 0 AndAlso at + 1 < ids.Count Then server = ids(at + 1) : ids.RemoveRange(at, 2)

        ' PowerPoint with one presentation: three slides of shapes, a few with an entrance effect; slide 1's shapes selected.
        Dim app As New Application()
        Dim pres As Presentation = app.Presentations.Add()
        For i As Integer = 1 To 3
            Dim sld As Slide = pres.Slides.Add(i, PpSlideLayout.ppLayoutBlank)
            For j As Integer = 1 To 4 - i
                Dim shp As Shape = sld.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, 60 * j + 20 * i, 40 * j, 100, 50 + 10 * i)
                If j = 1 Then sld.TimeLine.MainSequence.AddEffect(shp, MsoAnimEffect.msoAnimEffectFade)
            Next
        Next
        For Each shp As Shape In pres.Slides(1).Shapes
            shp.Select(MsoTriState.msoFalse)
        Next

        ' The add-in, as PowerPoint creates it: by its ProgId, from the assembly beside this program.
        Dim addInAssembly As Assembly = Assembly.Load("Fenvolix.Tools")
        If server IsNot Nothing Then
            Dim settings = CType(addInAssembly.GetType("Fenvolix.Tools.My.MySettings").GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)
            settings("ServerUrl") = server & "files/{0}"
            settings("AuthUrl") = server & "api/{0}"
            settings("StatisticsUrl") = server & "api/{0}"
        End If
        Dim addIn As Object
        Try
            addIn = CreateObject("Fenvolix.Tools")
        Catch ex As Exception
            Dim cause As Exception = If(TypeOf ex Is TargetInvocationException, ex.InnerException, ex)
            Console.Error.WriteLine("The add-in could not be created: " & cause.GetType().Name & ": " & cause.Message)
            Console.Error.WriteLine("ThisAddIn has fields of WPF types, which load only on Windows with .NET Framework 4.8; run this host there.")
            Return 3
        End Try

        ' Connect, start up, load the ribbon, then show the window and its selection to the add-in.
        Dim host As IDTExtensibility2 = addIn
        Dim custom As Array = New Object() {}
        host.OnConnection(app, ext_ConnectMode.ext_cm_Startup, addIn, custom)
        host.OnAddInsUpdate(custom)
        host.OnStartupComplete(custom)
        Dim ribbon As XDocument = XDocument.Parse(addIn.GetCustomUI("Microsoft.PowerPoint.Presentation"))
        CallByName(addIn, CStr(ribbon.Root.Attribute("onLoad")), CallType.Method, New IRibbonUI())
        app.ActiveWindow.Activate()
        app.RaiseWindowSelectionChange()
        Report(pres, "Before")

        For Each id As String In ids
            Dim control As XElement = ribbon.Descendants().FirstOrDefault(Function(e) CStr(e.Attribute("id")) = id)
            If control Is Nothing OrElse control.Attribute("onAction") Is Nothing Then
                Console.WriteLine(id & ": no such control with an onAction in the ribbon")
                Continue For
            End If
            Dim arguments As New List(Of Object) From {New IRibbonControl(id, If(CStr(control.Attribute("tag")), ""))}
            If control.Name.LocalName = "toggleButton" Then arguments.Add(True)
            CallByName(addIn, CStr(control.Attribute("onAction")), CallType.Method, arguments.ToArray())
            Report(pres, "After " & id)
        Next

        host.OnBeginShutdown(custom)
        host.OnDisconnection(ext_DisconnectMode.ext_dm_HostShutdown, custom)
        Return 0
    End Function

    ''' <summary>Stands in for COM's activation by ProgId: creates the loaded class whose ProgId attribute is progId.</summary>
    Private Function CreateObject(progId As String) As Object
        For Each asm As Assembly In AppDomain.CurrentDomain.GetAssemblies()
            Dim types As Type()
            Try
                types = asm.GetTypes()
            Catch ex As ReflectionTypeLoadException
                types = ex.Types.Where(Function(t) t IsNot Nothing).ToArray()
            End Try
            For Each t As Type In types
                Dim attr = t.GetCustomAttribute(Of Runtime.InteropServices.ProgIdAttribute)()
                If attr IsNot Nothing AndAlso attr.Value = progId Then Return Activator.CreateInstance(t)
            Next
        Next
        Throw New TypeLoadException("No class has the ProgId " & progId)
    End Function

    Private Sub Report(pres As Presentation, title As String)
        Console.WriteLine(title & ": " & pres.Slides.Count & " slides")
        For Each sld As Slide In pres.Slides
            Console.WriteLine("  slide " & sld.SlideIndex & ": " & sld.Shapes.Count & " shapes, " & sld.TimeLine.MainSequence.Count & " effects")
            For Each shp As Shape In sld.Shapes
                Console.WriteLine(String.Format("    {0} at ({1}, {2}) size {3} x {4}", shp.Name, shp.Left, shp.Top, shp.Width, shp.Height))
            Next
        Next
    End Sub
End Module
