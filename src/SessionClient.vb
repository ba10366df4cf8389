' Gathers a description of the client machine into a SessionClient: the OS name and bitness, the
' running PowerPoint release and bitness, the assembly version and the screen sizes. ToString
' serializes all these properties to JSON. CreateClient fills the machine fields and leaves time
' and cmds for a subclass such as SessionLogin. Commands is a list of CommandItem dictionaries
' keyed by ParameterType, so it serializes as a JSON array of objects.
Imports System.Windows.Forms.Screen
Imports Newtonsoft.Json

Public Class SessionClient
    Public Shared Function CreateClient() As SessionClient
        Dim ret As New SessionClient
        With ret
            .os_ver = GetOSFullname()
            .office_ver = GetOfficeVersion()
            .client_ver = Reflection.Assembly.GetExecutingAssembly.GetName().Version.ToString
            .display = GetDisplayResolution()
        End With
        Return ret
    End Function


    Private Shared Function GetOSFullname() As String
        Dim result As String = ""
        Dim info As New Microsoft.VisualBasic.Devices.ComputerInfo
        result += info.OSFullName
        If Environment.Is64BitOperatingSystem Then
            result += " x64"
        Else
            result += " x86"
        End If

        Return result
    End Function


    ''' <summary>
    ''' Builds text such as "Office 2010 x64". A version or binary type outside the listed cases
    ''' adds nothing. Any error shows a message box and returns Nothing, so office_ver may be empty.
    ''' </summary>
    Private Shared Function GetOfficeVersion() As String
        Try
            Dim activeApp As NetOffice.PowerPointApi.Application
            activeApp = NetOffice.PowerPointApi.Application.GetActiveInstance()

            Dim outputStr As String = "Office "
            ' Val reads the leading number of the version text, so "15.0" gives 15.
            Select Case Val(activeApp.Version)
                Case 11
                    outputStr &= "2003 "
                Case 12
                    outputStr &= "2007 "
                Case 14
                    outputStr &= "2010 "
                Case 15
                    outputStr &= "2013 "
            End Select

            Dim imageType As Integer
            ' GetBinaryType writes a code for the executable. 0 marks a 32-bit and 6 a 64-bit
            ' Windows program, and if the call fails no bitness is added.
            Dim result As Boolean = SessionClient.GetBinaryType(IO.Path.Combine(activeApp.Path, "POWERPNT.EXE"), imageType)
            If result Then
                Select Case imageType
                    Case 0
                        outputStr &= "x86"
                    Case 6
                        outputStr &= "x64"
                End Select
            End If

            Return outputStr

        Catch e As Exception
            MsgBox(e.Source & e.Message)
            Return Nothing
        End Try

    End Function


    Private Shared Function GetDisplayResolution() As String
        ' Each screen gives "widthxheight", joined by commas. Two screens of 1920×1080 and
        ' 1280×1024 give "1920x1080,1280x1024".
        Dim DisplayArray = (From userScreen As System.Windows.Forms.Screen In AllScreens
                    Select userScreen.Bounds.Width() & "x" & userScreen.Bounds.Height()).ToArray()
        Return Join(DisplayArray, ",")
    End Function


    Public Property time As Long
    Public Property cmds As Commands
    Public Property os_ver As String
    Public Property client_ver As String
    Public Property office_ver As String
    Public Property display As String

    Public Overrides Function ToString() As String
        Return JsonConvert.SerializeObject(Me)
    End Function

    ''' <summary>
    ''' This uses the ANSI entry point, so the path is passed as an ANSI string.
    ''' </summary>
    Declare Function GetBinaryType Lib "kernel32.dll" Alias "GetBinaryTypeA" (ByVal lpApplicationName As String,
                                                ByRef lpBinaryType As Integer) As Boolean

End Class

Public Class Commands
    Inherits List(Of CommandItem)

    Public Function ToJsonString() As String
        Return JsonConvert.SerializeObject(Me)
    End Function
End Class

Public Class CommandItem
    Inherits Dictionary(Of ParameterType, String)
End Class
