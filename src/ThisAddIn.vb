' Hosts a COM add-in for PowerPoint built on NetOffice. It writes its own registry entries,
' supplies ribbon XML chosen by host version, and answers the ribbon callbacks for labels, images,
' enabled, visible and pressed state. Window-activate events keep the current presentation and
' window in fields that several commands read. Selection-change events refresh a shared shape
' count that the enabled callback tests against formulas stored in control tags. Most click
' handlers either run a command directly or open a MahApps Metro window, then report the control
' id through the shared Statistics object. Settings live in the per-user VB settings section, and
' temporary files share one folder under the system temp path that is emptied on disconnection.
Imports NetOffice
Imports NetOffice.Tools
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports NetOffice.OfficeApi
Imports NetOffice.OfficeApi.Enums
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.IO
Imports System.Globalization
Imports System.Threading
Imports System.Windows.Interop
Imports MahApps.Metro.Controls
Imports Microsoft.Win32
Imports Newtonsoft.Json

''' <summary>
''' The GUID becomes the CLSID key written by RegisterFunction. The ProgId here must stay equal to
''' _progId, because the Office add-in key is named from that constant while COM resolves the class
''' through this attribute.
''' </summary>
<ComVisible(True)>
<ProgId("Fenvolix.Tools")>
<Guid("DCB9B137-D581-40B9-A091-8C12B47AB687")>
Public Class ThisAddIn
    Inherits NetOffice.PowerPointApi.Tools.COMAddin

#Region "Const"
    ''' <summary>
    ''' Path relative to HKEY_CURRENT_USER. RegisterFunction appends _progId to it to form the
    ''' add-in key that PowerPoint reads.
    ''' </summary>
    Private Const _addinOfficeRegistryKey As String = "Software\\Microsoft\\Office\\PowerPoint\\AddIns\\"

    ''' <summary>
    ''' Kept in step with the ProgId attribute on the class; both the registration and
    ''' unregistration paths build the add-in key from this value.
    ''' </summary>
    Private Const _progId As String = "Fenvolix.Tools"
    Private Const _addinFriendlyName As String = "Fenvolix Tools"
    Private Const _addinDescription As String = "Fenvolix Tools，让PPT变得简单起来！"

#End Region ' Const

#Region "Const Values"

    Public Const APP_NAME = "Fenvolix Tools"
    Public Const APP_SECTION = "Fenvolix Tools"
    ''' <summary>
    ''' These file names are combined both with the server URL format and with TempFolder, so each
    ''' download has one fixed local path.
    ''' </summary>
    Public Const UPDATE_JSON = "update.json"
    Public Const COLORLAB_JSON = "cololab.json"
    Public Const TUTORIALS_JSON = "tutorial.json"

#End Region

#Region "Properties"

    ''' <summary>
    ''' Set only in App_WindowActivateEvent, so they stay Nothing until a document window has been
    ''' activated. The animation-removal, position copy-paste and save-as-image commands read them
    ''' directly.
    ''' </summary>
    Dim Wnd As NetOffice.PowerPointApi.DocumentWindow
    Dim Pres As NetOffice.PowerPointApi.Presentation

    ''' <summary>
    ''' Created once in Addin_OnStartupComplete. PostFunctionData calls into it on every reported
    ''' click, so it must exist before any ribbon command runs.
    ''' </summary>
    Public Shared Statistics As Statistics

    ''' <summary>
    ''' Filled by an OrientationCopyPaste click made while shapes are selected, and read by later
    ''' clicks made with no shapes selected. It keeps the recorded shapes until the next copy
    ''' replaces the list.
    ''' </summary>
    Private originShapes As List(Of OrientationCopiedShape)

#End Region ' Properties

#Region "Window"

    ''' <summary>
    ''' Each toggle window keeps an instance field used for closing it, plus a shared flag that its
    ''' getPressed callback returns. The Show and Close helpers below set the window and the flag
    ''' together.
    ''' </summary>
    Private AlignWindow As AlignmentToolWindow
    Public Shared ToggleButtonAlignmentToolPressed As Boolean

    Private AdjustmentEditor As AdjustmentEditorWindow
    Public Shared ToggleButtonAdjustmentsEditorPressed As Boolean

    Private ColorPickerWindow As ColorPickerWindow
    Public Shared ToggleButtonColorPickerPressed As Boolean

    Private ColorLab As ColorLabWindow
    Public Shared ToggleButtonColorLabPressed As Boolean

#End Region

#Region "ZoomIt"

    ''' <summary>
    ''' Unlike the window flags, this one is per instance. ZoomItProcess_HasExited clears it when
    ''' the external process ends, including when it is closed outside the ribbon.
    ''' </summary>
    Public ToggleButtonZoomItPressed As Boolean
    Private ZoomItProcess As Process

#End Region

#Region "Export Images"

    ''' <summary>
    ''' Written by ExportImages. imgList holds the PNG paths in slide order, and SaveAsImagePPT
    ''' reads it right after the export finishes.
    ''' </summary>
    Private tmpImagesFolder As String
    Private tmpImagesPreviewFile As String
    Private imgList As List(Of String)

#End Region ' Export Images

#Region "Show Metro Window"

    ''' <summary>
    ''' A field initializer, so it runs before the constructor body. It reads the stored edition
    ''' name with Basic as the default, and Enum.Parse turns it back into the enum, for example
    ''' "Pro" becomes EditionType.Pro. Stored text that is not a member name makes Enum.Parse throw
    ''' while the add-in is being constructed.
    ''' </summary>
    Private m_UserCurrentEdition As EditionType = [Enum].Parse(GetType(EditionType), GetSetting(APP_SECTION, APP_SECTION, "Edition", EditionType.Basic))

#End Region

#Region "Constructor"

    ''' <summary>
    ''' The temp folder is created before anything downloads or exports into it. The two handlers
    ''' connect startup and unload to the add-in lifetime.
    ''' </summary>
    Public Sub New()
        If Not Directory.Exists(TempFolder) Then Directory.CreateDirectory(TempFolder)
        AddHandler OnStartupComplete, AddressOf Addin_OnStartupComplete
        AddHandler OnDisconnection, AddressOf Addin_OnDisconnection
    End Sub

#End Region ' Constructor

#Region "Addin Express Default Implementation"

    ''' <summary>
    ''' On unload, DeleteTempFolders empties the temp folder. The folder itself and any top-level
    ''' .exe files are kept.
    ''' </summary>
    Private Sub Addin_OnDisconnection(ByVal RemoveMode As NetOffice.Tools.ext_DisconnectMode, ByRef custom As System.Array)
        If Directory.Exists(TempFolder) Then DeleteTempFolders()
    End Sub

    ''' <summary>
    ''' Runs after the host has finished starting. If either event subscription fails, the remaining
    ''' steps in the Try are skipped and only a message is shown. In that case Statistics can stay
    ''' Nothing, and later PostFunctionData calls depend on it.
    ''' </summary>
    Private Sub Addin_OnStartupComplete(ByRef custom As System.Array)
        Try
            AddHandler App.WindowActivateEvent, New NetOffice.PowerPointApi.Application_WindowActivateEventHandler(AddressOf App_WindowActivateEvent)
            AddHandler App.WindowSelectionChangeEvent, New NetOffice.PowerPointApi.Application_WindowSelectionChangeEventHandler(AddressOf App_WindowSelectionChangeEvent)
            Statistics = Fenvolix.Tools.Statistics.Create()
        Catch ex As Exception
            MsgBox("Start Up Error: " & ex.Message, MsgBoxStyle.Information, "Fenvolix Tools")
        End Try
    End Sub

    ''' <summary>
    ''' The parameters shadow the fields of the same names, so Me is needed to store them.
    ''' </summary>
    Private Sub App_WindowActivateEvent(ByVal Pres As Presentation, ByVal Wnd As DocumentWindow)
        Me.Wnd = Wnd
        Me.Pres = Pres
    End Sub

    ''' <summary>
    ''' The count and edit state are refreshed first, and only then is the whole ribbon invalidated.
    ''' This way getEnabledCallback reads the new values when the ribbon re-queries its controls.
    ''' </summary>
    Private Sub App_WindowSelectionChangeEvent(ByVal Sel As Selection)
        InvalidateShapesCountAndCanEdit(Sel)
        RibbonUI.Invalidate()
    End Sub

    ''' <summary>
    ''' The two Try blocks are independent. A selection with no shape range, such as slide
    ''' thumbnails or an empty selection, sets ShapesCount to 0 without affecting CanEdit.
    ''' </summary>
    Private Sub InvalidateShapesCountAndCanEdit(ByVal Sel As Selection)
        Try
            ShapesCount = Sel.ShapeRange.Count
        Catch ex As Exception
            ShapesCount = 0
        End Try
        Try
            ' ReadOnly is a tri-state, so it is compared with msoFalse. For example, a writable
            ' presentation with 3 slides gives True. If Pres is still Nothing or the call fails,
            ' the Catch sets False.
            CanEdit = Pres.ReadOnly = MsoTriState.msoFalse And Pres.Slides.Count > 0
        Catch ex As Exception
            CanEdit = False
        End Try
    End Sub


#End Region ' Addin Express Default Implementation

#Region "COM Registration"

    ''' <summary>
    ''' The Office add-in entry goes under HKEY_CURRENT_USER, so the add-in is registered for the
    ''' current user only.
    ''' </summary>
    Private Shared ReadOnly _addinRegisterLocation As RegistryKey = Registry.CurrentUser
    ''' <summary>
    ''' String.Format fills the {0} placeholder in the ServerUrl setting with the file name. For
    ''' example, a setting ending in "/{0}" yields a URL ending in "/update.json".
    ''' </summary>
    Public Shared ReadOnly UPDATE_JSON_URL As String = String.Format(My.Settings.ServerUrl, UPDATE_JSON)
    Public Shared ReadOnly COLORLAB_JSON_URL As String = String.Format(My.Settings.ServerUrl, COLORLAB_JSON)
    Public Shared ReadOnly TUTORIALS_JSON_URL As String = String.Format(My.Settings.ServerUrl, TUTORIALS_JSON)

    ''' <summary>
    ''' The system temp path plus APP_NAME. The three Temp* paths below are the fixed local targets
    ''' for the downloaded JSON files.
    ''' </summary>
    Public Shared ReadOnly TempFolder As String = IO.Path.Combine(IO.Path.GetTempPath, APP_NAME)
    Public Shared ReadOnly TempUpdateJson As String = IO.Path.Combine(TempFolder, UPDATE_JSON)
    Public Shared ReadOnly TempColorLabJson As String = IO.Path.Combine(TempFolder, COLORLAB_JSON)
    Public Shared ReadOnly TempTutorialsJson As String = IO.Path.Combine(TempFolder, TUTORIALS_JSON)

    ''' <summary>
    ''' Shared state refreshed on each selection change. ShapesCount is the left operand of the
    ''' enablement formulas in getEnabledCallback.
    ''' </summary>
    Private Shared ShapesCount As Integer = 0
    Private Shared CanEdit As Boolean = True

    ''' <summary>
    ''' Called during COM registration of the assembly because of the ComRegisterFunction attribute.
    ''' Any failure is reported in a message box instead of being raised.
    ''' </summary>
    <ComRegisterFunction()> _
    Public Shared Sub RegisterFunction(ByVal type As Type)
        Try
            'Destination: HK_CLASS_ROOT
            Dim _assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
            Dim _regRoot As RegistryKey
            Dim _regOffice As RegistryKey

            _regRoot = Registry.ClassesRoot.CreateSubKey("CLSID\\{" & type.GUID.ToString.ToUpper & "}" & "\\InprocServer32\\" & _
                                                         _assembly.GetName.Version.ToString)
            _regRoot.SetValue("CodeBase", _assembly.CodeBase)
            _regRoot.Close()
            _regRoot = Registry.ClassesRoot.CreateSubKey("CLSID\\{" & type.GUID.ToString.ToUpper & "}" & "\\InprocServer32")
            _regRoot.SetValue("CodeBase", _assembly.CodeBase)
            _regRoot.Close()
            Registry.ClassesRoot.CreateSubKey("CLSID\{" & type.GUID.ToString.ToUpper & "}" & "\Programmable")

            ' The default value is written only when none exists, so an existing value set by
            ' something else is left untouched.
            _regRoot = Registry.ClassesRoot.CreateSubKey("Interface\\{000C0601-0000-0000-C000-000000000046}")
            Dim _s As String = _regRoot.GetValue("")
            If IsNothing(_s) Then
                _regRoot.SetValue("", "Office .NET Framework Lockback Bypass Key")
            End If
            _regRoot.Close()

            ' The key is created first and then reopened writable to set its values. LoadBehavior
            ' 3 makes PowerPoint load the add-in at startup. FriendlyName and Description are what
            ' the host lists for it.
            _addinRegisterLocation.CreateSubKey(_addinOfficeRegistryKey & _progId)

            _regOffice = Registry.CurrentUser.OpenSubKey(_addinOfficeRegistryKey & _progId, True)
            _regOffice.SetValue("LoadBehavior", 3)
            _regOffice.SetValue("FriendlyName", _addinFriendlyName)
            _regOffice.SetValue("Description", _addinDescription)

            _regOffice.Close()

        Catch ex As Exception
            ' Argument {1} is the newline. The text becomes "Details:" surrounded by blank lines,
            ' followed by the exception message, and is appended after "An error occured.".
            Dim _message As String = String.Format("{1}{1}Details:{1}{1}{0}", ex.Message, Environment.NewLine)
            MsgBox("An error occured." & _message, MsgBoxStyle.Critical, "Register " & _progId)
        End Try
    End Sub

    ''' <summary>
    ''' Passing False to DeleteSubKey suppresses the error when a key is already gone, so
    ''' unregistering twice only removes what is still there.
    ''' </summary>
    <ComUnregisterFunction()> _
    Public Shared Sub UnregisterFunction(ByVal type As Type)
        Try
            Registry.ClassesRoot.DeleteSubKey("CLSID\\{" & type.GUID.ToString.ToUpper & "}" & "\\Programmable", False)
            _addinRegisterLocation.DeleteSubKey(_addinOfficeRegistryKey & _progId, False)
        Catch ex As Exception
            Dim _message As String = String.Format("{1}{1}Details:{1}{1}{0}", ex.Message, Environment.NewLine)
            MsgBox("An error occured." & _message, MsgBoxStyle.Critical, "Unregister " & _progId)
        End Try
    End Sub

#End Region ' COM Registration

#Region "ErrorHandling"

    ''' <summary>
    ''' NetOffice calls this when registration or unregistration fails. The ?. operator turns a
    ''' missing inner exception into empty text rather than throwing.
    ''' </summary>
    <RegisterErrorHandler()>
    Public Shared Sub RegisterErrorHandler(ByVal methodKind As RegisterErrorMethodKind, ByVal exception As Exception)
        MsgBox("Error: " & methodKind.ToString & vbNewLine & exception.InnerException?.ToString & vbNewLine & exception.Message)
    End Sub

    ''' <summary>
    ''' Called by the NetOffice base class for errors in add-in methods. It formats its message the
    ''' same way as RegisterErrorHandler.
    ''' </summary>
    Protected Overrides Sub OnError(ByVal methodKind As ErrorMethodKind, ByVal exception As System.Exception)
        MsgBox("Error: " & methodKind.ToString & vbNewLine & exception.InnerException?.ToString & vbNewLine & exception.Message)
    End Sub

#End Region ' ErrorHandling

#Region "Load Ribbon UI"

    ''' <summary>
    ''' The version is read numerically: "12.0" gives 12, below 14, so the older ribbon XML is used;
    ''' "16.0" gives 16, so the newer XML is used. After an exception the function ends without a
    ''' Return, so it yields Nothing and no custom ribbon is supplied.
    ''' </summary>
    Public Overrides Function GetCustomUI(RibbonID As String) As String
        Try
            If (AppVersionValue < 14) Then
                Return GetResourceText("Fenvolix.Tools.Ribbon07.xml")
            Else
                Return GetResourceText("Fenvolix.Tools.Ribbon10.xml")
            End If
        Catch ex As Exception
            MsgBox("Get Ribbon UI Error: " & ex.Message, MsgBoxStyle.Information, "Fenvolix Tools")
        End Try
    End Function

    ''' <summary>
    ''' Stored once in OnLoadRibonUI. It is shared so that shared members such as the Update setter
    ''' and RefreshUILanguage can invalidate controls.
    ''' </summary>
    Private Shared _ribbonUI As IRibbonUI

    Public Shared Property RibbonUI As IRibbonUI
        Get
            Return _ribbonUI
        End Get
        Private Set(value As IRibbonUI)
            _ribbonUI = value
        End Set
    End Property

    ''' <summary>
    ''' Both flags are stored as the text "True" or "False". A missing value defaults to "True", so
    ''' the welcome window and the update check run on first use.
    ''' </summary>
    Private ReadOnly Property ShouldShowWelcome As Boolean
        Get
            Return GetSetting(APP_SECTION, APP_SECTION, "ShowWelcome", "True").Equals("True")
        End Get
    End Property

    Private ReadOnly Property ShouldCheckUpdateStart As Boolean
        Get
            Return GetSetting(APP_SECTION, APP_SECTION, "CheckUpdateStart", "True").Equals("True")
        End Get
    End Property

    Private Shared _update As Update

    ''' <summary>
    ''' Setting this also recomputes NeedUpdate and refreshes the settings menu and update button
    ''' images. The setter dereferences RibbonUI, so it must be assigned only after the ribbon has
    ''' loaded.
    ''' </summary>
    Public Shared Property Update As Update
        Get
            Return _update
        End Get
        Set(value As Update)
            _update = value
            _needUpdate = IsNewVersion(value)
            RibbonUI.InvalidateControl("RibbonMenuSettings")
            RibbonUI.InvalidateControl("RibbonButtonUpdate")
        End Set
    End Property

    Private Shared _needUpdate As Boolean

    ''' <summary>
    ''' Unlike Update, this setter refreshes no controls, so a caller that changes it must
    ''' invalidate the affected controls itself.
    ''' </summary>
    Public Shared Property NeedUpdate As Boolean
        Get
            Return _needUpdate
        End Get
        Set(value As Boolean)
            _needUpdate = value
        End Set
    End Property

    ''' <summary>
    ''' The order matters. The ribbon is stored first because the Update setter invalidates controls
    ''' through it, and the language is applied before any label is fetched. A failed update check
    ''' stores Nothing, which leaves NeedUpdate False.
    ''' </summary>
    Public Sub OnLoadRibonUI(ribbUI As IRibbonUI)
        Try
            RibbonUI = ribbUI
            RefreshUILanguage()

            If ShouldCheckUpdateStart Then
                Try
                    Update = CheckUpdate()
                Catch ex As Exception
                    Update = Nothing
                End Try
            End If
            If ShouldShowWelcome Then ShowWelcomeWindow()
        Catch ex As Exception
            MsgBox(ex.Source & ControlChars.NewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Uses TryCast, so a missing resource or one that is not a Bitmap returns Nothing instead of
    ''' throwing.
    ''' </summary>
    Public Function GetImageIcon(imageName As String) As System.Drawing.Bitmap
        Return GetResourceIcon(imageName)
    End Function

    ''' <summary>
    ''' Enablement comes from a JSON tag on the control. A control not marked editable is always
    ''' enabled. An editable control with no formula is enabled. Otherwise the formula decides.
    ''' </summary>
    Public Function getEnabledCallback(control As IRibbonControl) As Boolean
        Try

            If Not String.IsNullOrWhiteSpace(control.Tag) Then

                Dim settings = UISettings.FromJsonString(control.Tag)

                With settings

                    Dim hasEditable = .Editable

                    If hasEditable = False OrElse hasEditable = 1 Then
                        Return True
                    ElseIf hasEditable = True Then
                        If String.IsNullOrWhiteSpace(.Formula) Then
                            Return True
                        Else
                            ' The current shape count is put in front of the formula text and
                            ' evaluated. For example, 1 selected shape and the formula ">=2" gives
                            ' "1>=2", which is false, so the control stays disabled until two
                            ' shapes are selected.
                            Return StringFormula.Eval(ShapesCount & .Formula)
                        End If
                    End If

                End With

            End If
        Catch ex As Exception
        End Try
        ' Reached when the tag is blank or when parsing or evaluation throws, so such controls are
        ' disabled.
        Return False
    End Function

    ''' <summary>
    ''' A control is visible only when the host version is at least the tag's MinimumVersion and the
    ''' tag's edition is not above the user's current edition. For example, host 12 with
    ''' MinimumVersion 14 hides the control whatever the edition. A blank tag or a parse error also
    ''' hides it.
    ''' </summary>
    Public Function getVisibleCallback(control As IRibbonControl) As Boolean
        Try
            If Not String.IsNullOrWhiteSpace(control.Tag) Then

                Dim settings = UISettings.FromJsonString(control.Tag)

                With settings
                    If AppVersionValue >= .MinimumVersion Then
                        If (.EditionType <= UserCurrentEdition) Then
                            Return True
                        Else
                            Return False
                        End If
                    End If
                End With

            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' ResourceManager.GetString without a culture argument uses the thread's CurrentUICulture.
    ''' That culture is set by RefreshUILanguage, so invalidating the ribbon after a language change
    ''' re-fetches the texts in the new language.
    ''' </summary>
    Public Function getLabelCallback(control As IRibbonControl) As String
        Return My.Resources.ResourceManager.GetString(control.Id)
    End Function

    Public Function getScreentipCallback(control As IRibbonControl) As String
        Return My.Resources.ResourceManager.GetString(control.Id & "ScreenTip")
    End Function

    Public Function getSupertipCallback(control As IRibbonControl) As String
        Return My.Resources.ResourceManager.GetString(control.Id & "SuperTip")
    End Function

    Private Shared Function GetResourceIcon(imageName As String) As System.Drawing.Bitmap
        Return TryCast(My.Resources.ResourceManager.GetObject(imageName), System.Drawing.Bitmap)
    End Function

    ''' <summary>
    ''' Manifest resource names are compared without regard to case. The reader is disposed by
    ''' Using. If no name matches, the function returns Nothing.
    ''' </summary>
    Private Shared Function GetResourceText(resourceName As String) As String
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim resourceNames() As String = asm.GetManifestResourceNames()
        For i As Integer = 0 To resourceNames.Length - 1
            If [String].Compare(resourceName, resourceNames(i), StringComparison.OrdinalIgnoreCase) = 0 Then
                Using resourceReader As IO.StreamReader = New IO.StreamReader(asm.GetManifestResourceStream(resourceNames(i)))
                    If resourceReader IsNot Nothing Then
                        Return resourceReader.ReadToEnd()
                    End If
                End Using
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Each click handler below runs its command and then posts the control id to Statistics.
    ''' Posting happens only after the command returns, including when the command only showed an
    ''' error message.
    ''' </summary>
    Public Sub RibbonButtonOneKeyLibrary_Click(control As IRibbonControl)
        ShowMetroWindowOnekeyLibrary()
        PostFunctionData(control)
    End Sub

    Public Sub RibbonButtonDeleteUnusedLayout_Click(control As IRibbonControl)
        DeleteUnusedLayout()
        PostFunctionData(control)
    End Sub

    Public Sub RibbonButtonAddDeleteWatermark_Click(control As IRibbonControl)
        ShowMetroWindowAddDeleteWatermark()
        PostFunctionData(control)
    End Sub

    Public Sub RibbonButtonOrientationCopyPaste_Click(control As IRibbonControl)
        OrientationCopyPaste()
        PostFunctionData(control)
    End Sub

    Public Sub RibbonButtonCropPicture_Click(control As IRibbonControl)
        Dim w As CropPictureWindow = ShowOwnedWindow(Of CropPictureWindow)()
        w.Show()
        PostFunctionData(control)
    End Sub

    ''' <summary>
    ''' For toggle buttons, pressed True opens the window and reports the use, and pressed False
    ''' closes it. Statistics are posted only when the window is opened.
    ''' </summary>
    Public Sub RibbonButtonAlignmentTool_Click(control As IRibbonControl, pressed As Boolean)
        If pressed Then
            ShowMetroWindowAlignmentTool()
            PostFunctionData(control)
        Else
            CloseAlignWindow()
        End If
    End Sub

    Public Function RibbonButtonAlignmentTool_getPressed(control As IRibbonControl) As Boolean
        Return ToggleButtonAlignmentToolPressed
    End Function

    Public Sub RibbonButtonRectangleCopy_Click(control As IRibbonControl)
        ShowMetroWindowCopySquare()
        PostFunctionData(control)
    End Sub

    Public Sub RibbonButtonCircleCopy_Click(control As IRibbonControl)
        ShowMetroWindowCopyCircle()
        PostFunctionData(control)
    End Sub

    Public Sub RibbonButtonAdjustmentsEditor_Click(control As IRibbonControl, pressed As Boolean)
        If pressed Then
            ShowMetroWindowAdjustmentEditor()
            PostFunctionData(control)
        Else
            CloseMetroWindowAdjustmentEditor()
        End If
    End Sub

    Public Function RibbonButtonAdjustmentsEditor_getPressed(control As IRibbonControl) As Boolean
        Return ToggleButtonAdjustmentsEditorPressed
    End Function

    Public Sub RibbonButtonShapeLock_Click(control As IRibbonControl)
        ShowMetroWindowShapeLock()
        PostFunctionData(control)
    End Sub

    Public Sub RibbonButtonColorPicker_Click(control As IRibbonControl, pressed As Boolean)
        If pressed Then
            ShowMetroWindowColorPicker()
            PostFunctionData(control)
        Else
            CloseMetroWindowColorPicker()
        End If
    End Sub

    Public Function RibbonButtonColorPicker_getPressed(control As IRibbonControl) As Boolean
        Return ToggleButtonColorPickerPressed
    End Function

    Public Sub RibbonButtonColorLab_Click(control As IRibbonControl, pressed As Boolean)
        If pressed Then
            ShowMetroWindowColorLab()
            PostFunctionData(control)
        Else
            CloseMetroWindowColorLab()
        End If
    End Sub

    Public Function RibbonButtonColorLab_getPressed(control As IRibbonControl) As Boolean
        Return ToggleButtonColorLabPressed
    End Function

    Public Sub RibbonButtonLineEndEffect_Click(control As IRibbonControl)
        LineEndEffect()
        PostFunctionData(control)
    End Sub

    Public Sub RibbonButtonTween_Click(control As IRibbonControl)
        ShowMetroWindowAnimationTween()
        PostFunctionData(control)
    End Sub

    Public Sub RibbonButtonDeleteAllSlidesAnimation_Click(control As IRibbonControl)
        DeleteAllSlidesAnimation()
        PostFunctionData(control)
    End Sub

    Public Sub RibbonButtonDeleteSelectedSlidesAnimation_Click(control As IRibbonControl)
        DeleteSelectedSlidesAnimation()
        PostFunctionData(control)
    End Sub

    Public Sub RibbonButtonDeleteCurrentSlideAnimation_Click(control As IRibbonControl)
        DeleteCurrentSlideAnimation()
        PostFunctionData(control)
    End Sub

    Public Sub RibbonButtonTimeScale_Click(control As IRibbonControl)
        ShowMetroWindowTimeScale()
        PostFunctionData(control)
    End Sub

    ''' <summary>
    ''' The button is invalidated afterwards so that its pressed state is re-read from
    ''' ToggleButtonZoomItPressed.
    ''' </summary>
    Public Sub RibbonButtonZoomIt_Click(control As IRibbonControl, pressed As Boolean)
        If pressed Then
            ShowZoomIt()
            PostFunctionData(control)
        Else
            CloseZoomIt()
        End If
        RibbonUI.InvalidateControl("RibbonButtonZoomIt")
    End Sub

    Public Function RibbonButtonZoomIt_getPressed(control As IRibbonControl) As Boolean
        Return ToggleButtonZoomItPressed
    End Function

    Public Sub RibbonButtonCountdown_Click(control As IRibbonControl)
        Countdown()
        PostFunctionData(control)
    End Sub

    Public Sub RibbonButtonShowDialogLauncher_Click(control As IRibbonControl)
        ShowMetroWindowCountDownSettings()
        PostFunctionData(control)
    End Sub

    Public Sub RibbonButtonJoinImages_Click(control As IRibbonControl)
        ShowMetroWindowJoinImages()
        PostFunctionData(control)
    End Sub

    Public Sub RibbonButtonSaveAsImagePPT_Click(control As IRibbonControl)
        SaveAsImagePPT()
        PostFunctionData(control)
    End Sub

    Public Sub RibbonButtonExportImages_Click(control As IRibbonControl)
        ShowMetroWindowExportImages()
        PostFunctionData(control)
    End Sub

    Public Sub RibbonButtonExportVideo_Click(control As IRibbonControl)
        ShowMetroWindowExportVideo()
        PostFunctionData(control)
    End Sub

    Public Sub RibbonButtonTellFriends_Click(control As IRibbonControl)
        ShowMetroWindowShare()
        PostFunctionData(control)
    End Sub

    ''' <summary>
    ''' Pressed selects Pro and unpressed selects Basic. The use is reported in both cases.
    ''' </summary>
    Public Sub RibbonButtonSwitchEdition_Click(control As IRibbonControl, pressed As Boolean)
        If pressed Then
            SwitchProEdtion()
        Else
            SwitchBasicEdtion()
        End If
        PostFunctionData(control)
    End Sub

    Public Function RibbonButtonSwitchEdition_getPressed(control As IRibbonControl) As Boolean
        Return IsProEdition
    End Function

    ''' <summary>
    ''' The image name is built from the enum name, giving "ButtonSwitchEditionPro" or
    ''' "ButtonSwitchEditionBasic".
    ''' </summary>
    Public Function RibbonButtonSwitchEdition_getImage(control As IRibbonControl) As System.Drawing.Bitmap
        Dim name As String
        If (IsProEdition) Then
            name = "ButtonSwitchEdition" & EditionType.Pro.ToString
        Else
            name = "ButtonSwitchEdition" & EditionType.Basic.ToString
        End If
        Return GetResourceIcon(name)
    End Function

    ''' <summary>
    ''' When a newer version is known, the settings menu shows an information icon instead of its
    ''' normal group image.
    ''' </summary>
    Public Function RibbonMenuSettings_getImage(ByVal control As IRibbonControl) As System.Drawing.Bitmap
        Dim name As String
        If (NeedUpdate) Then
            name = "ButtonSettingsInfo"
        Else
            name = "GroupHelp"
        End If
        Return GetResourceIcon(name)
    End Function

    ''' <summary>
    ''' The control's tag carries the culture name to store, for example "en".
    ''' </summary>
    Public Sub RibbonButtonLanguage_Click(control As IRibbonControl)
        ChangeLanguage(control.Tag)
        PostFunctionData(control)
    End Sub

    Public Sub RibbonButtonRestore_Click(control As IRibbonControl)
        Restore()
        PostFunctionData(control)
    End Sub

    Public Function RibbonButtonUpdate_getImage(ByVal control As IRibbonControl) As System.Drawing.Bitmap
        Dim name As String
        If (NeedUpdate) Then
            name = "ButtonUpdateInfo"
        Else
            name = "ButtonUpdate"
        End If
        Return GetResourceIcon(name)
    End Function

    Public Sub RibbonButtonUpdate_Click(control As IRibbonControl)
        ShowMetroWindowUpdate()
        PostFunctionData(control)
    End Sub

    Public Sub RibbonButtonTutorials_Click(control As IRibbonControl)
        ShowMetroWindowTutorials()
        PostFunctionData(control)
    End Sub

    Public Sub RibbonButtonFeedback_Click(control As IRibbonControl)
        ShowMetroWindowFeedBack()
        PostFunctionData(control)
    End Sub

    Public Sub RibbonButtonAbout_Click(control As IRibbonControl)
        ShowMetroWindowAbout()
        PostFunctionData(control)
    End Sub

    Public Sub RibbonButtonHelpDialogLauncher_Click(control As IRibbonControl)
        ShowMetroWindowSettings()
        PostFunctionData(control)
    End Sub

    ''' <summary>
    ''' This handler reports nothing to Statistics, unlike the others.
    ''' </summary>
    Public Sub RibbonButtonTest_Click(control As IRibbonControl)
        ShowTestWindow()
    End Sub

#End Region

#Region "General"

    ''' <summary>
    ''' Every access asks NetOffice for the active PowerPoint instance again; nothing is cached.
    ''' </summary>
    Private ReadOnly Property App As Application
        Get
            Return Application.GetActiveInstance()
        End Get
    End Property

    Private ReadOnly Property AppVersion As String
        Get
            Return App.Version
        End Get
    End Property

    ''' <summary>
    ''' Val reads the leading number of the version text, so "15.0" becomes 15. The result drives
    ''' the ribbon XML choice, control visibility and owner-window lookup.
    ''' </summary>
    Private ReadOnly Property AppVersionValue As Single
        Get
            Return Val(AppVersion)
        End Get
    End Property

#End Region

#Region "Onekey Library"

    Private Sub ShowMetroWindowOnekeyLibrary()
        Dim w As OnekeyLibraryWindow = ShowOwnedWindow(Of OnekeyLibraryWindow)()
        w.Show()
    End Sub

#End Region ' Onekey Library

#Region "Delete Unused Layout"

    ''' <summary>
    ''' Asks for confirmation with the total layout count. It then tries to delete every custom
    ''' layout, and only layouts not used by any slide actually go away.
    ''' </summary>
    Private Sub DeleteUnusedLayout()
        Dim result As MsgBoxResult
        Dim activePres As Presentation
        Dim layoutCount As Integer
        Try
            activePres = App.ActivePresentation
            ' ReadOnly is a tri-state whose msoTrue value is -1, so it counts as True in this Or.
            ' An empty or read-only presentation is refused.
            If activePres.Slides.Count = 0 Or activePres.ReadOnly Then
                MsgBox(My.Resources.ErrorNoSlidesOrReadOnly, MsgBoxStyle.Information, APP_NAME)
                Return
            End If
            ' The sum is seeded with layoutCount, which starts at 0. For example, two designs with
            ' 11 and 7 custom layouts give 18.
            layoutCount = activePres.Designs.Aggregate(layoutCount, Function(current, design) current + design.SlideMaster.CustomLayouts.Count)
            result = MsgBox(String.Format(My.Resources.RibbonButtonDeleteUnusedLayoutScan, layoutCount), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, APP_NAME)
            If result = MsgBoxResult.Yes Then
                DeleteAllCustomLayout(activePres)
                MsgBox(My.Resources.RibbonButtonDeleteUnusedLayoutDone, MsgBoxStyle.Information, APP_NAME)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, APP_NAME)
        End Try
    End Sub

    ''' <summary>
    ''' Both loops run from the last index down, because each deletion shifts the indices of the
    ''' items after it.
    ''' </summary>
    Private Sub DeleteAllCustomLayout(targetPresentation As Presentation)
        Dim layout As CustomLayout
        Dim dsgn As Design
        For i As Integer = targetPresentation.Designs.Count To 1 Step -1
            dsgn = targetPresentation.Designs(i)
            For j As Integer = dsgn.SlideMaster.CustomLayouts.Count To 1 Step -1
                layout = dsgn.SlideMaster.CustomLayouts(j)
                DeleteCustomLayout(layout)
            Next
            ' A design is removed only when none of its layouts survived, which means no slide
            ' used any of them.
            If dsgn.SlideMaster.CustomLayouts.Count = 0 Then dsgn.Delete()
        Next
    End Sub

    ''' <summary>
    ''' Deleting a layout that slides still use raises an error. It is ignored here so that
    ''' DeleteAllCustomLayout can move on to the next layout.
    ''' </summary>
    Private Sub DeleteCustomLayout(customLayout As CustomLayout)
        On Error Resume Next
        customLayout.Delete()
    End Sub

#End Region ' Delete Unused Layout

#Region "Watermark"

    Private Sub ShowMetroWindowAddDeleteWatermark()
        Dim w As AddDeleteWatermarkWindow = ShowOwnedWindow(Of AddDeleteWatermarkWindow)()
        w.Show()
    End Sub

#End Region ' Watermark

#Region "Orientation Copy Paste"

    ''' <summary>
    ''' One button does two jobs, chosen by what is selected. With shapes selected it records them
    ''' and clears the selection. With no shapes selected, reading ShapeRange throws and the Catch
    ''' pastes the recorded shapes instead.
    ''' </summary>
    Private Sub OrientationCopyPaste()
        Try
            Dim selectedShapes As ShapeRange = Wnd.Selection.ShapeRange
            ' Shapes are recorded in ascending ZOrderPosition, so they are pasted in back-to-front
            ' order.
            originShapes = selectedShapes.ToList().OrderBy(Function(shp) shp.ZOrderPosition).Select(Function(shp) OrientationCopiedShape.Create(shp)).ToList()
            Wnd.Selection.Unselect()
        Catch ex As Exception
            ' Paste phase. It targets the selected slides when a slide range is available, and the
            ' slide in the current view when it is not.
            Dim selectedSlides As SlideRange
            Dim pastedShapes As List(Of Shape)
            Dim pastedShape As Shape
            Dim currentPastedShapes As List(Of Shape)
            Dim currentPastedShape As Shape
            Try
                Try
                    selectedSlides = Wnd.Selection.SlideRange
                    For Each sld As Slide In selectedSlides
                        ' Every selected slide receives its own copy of all recorded shapes.
                        pastedShapes = originShapes.Select(Function(copied) copied.Paste(sld.Shapes)).ToList()
                        Try
                            ' Only the pasted shapes on the last slide of the range, matched by
                            ' SlideID, end up selected. Selection errors are ignored because the
                            ' paste has already been done.
                            If sld.SlideID = selectedSlides(selectedSlides.Count).SlideID Then
                                Wnd.Selection.Unselect()
                                For Each pastedShape In pastedShapes
                                    pastedShape.Select(MsoTriState.msoFalse)
                                Next
                            End If
                        Catch exSelect As Exception
                        End Try
                    Next
                Catch exSlides As Exception
                    ' The Shapes collection of the viewed slide is read through reflection on
                    ' View.Slide and used as the paste target.
                    Dim targetShapes As Shapes = Wnd.View.Slide.GetType().GetProperty("Shapes").GetValue(Wnd.View.Slide, Nothing)
                    currentPastedShapes = originShapes.Select(Function(copied) copied.Paste(targetShapes)).ToList()
                    Try
                        Wnd.Selection.Unselect()
                        For Each currentPastedShape In currentPastedShapes
                            currentPastedShape.Select(MsoTriState.msoFalse)
                        Next
                    Catch exCurrent As Exception
                    End Try
                End Try
            Catch exPaste As Exception
                ' Shown when nothing has been recorded yet, so originShapes is Nothing, or when
                ' pasting fails on both targets.
                MsgBox(My.Resources.ErrorNoSomeSelectedShapes, MsgBoxStyle.Information, APP_NAME)
            End Try
        End Try
    End Sub

#End Region ' Orientation Copy Paste

#Region "Crop Picture"

    Private Sub ShowMetroWindowCropPicture()
        Dim w As CropPictureWindow = ShowOwnedWindow(Of CropPictureWindow)()
        w.Show()
    End Sub

#End Region ' Crop Picture

#Region "Alignment Tool"

    ''' <summary>
    ''' Topmost windows are not owned by the PowerPoint frame, so they stay visible above other
    ''' applications as well.
    ''' </summary>
    Private Sub ShowMetroWindowAlignmentTool()
        AlignWindow = ShowTopmostWindow(Of AlignmentToolWindow)()
        AlignWindow.Show()
        ToggleButtonAlignmentToolPressed = True
    End Sub

    ''' <summary>
    ''' Closes the instance kept by ShowMetroWindowAlignmentTool, so the window must have been
    ''' opened from the ribbon first, and then clears the pressed flag.
    ''' </summary>
    Private Sub CloseAlignWindow()
        AlignWindow.Close()
        ToggleButtonAlignmentToolPressed = False
    End Sub

#End Region ' Alignment Tool

#Region "Copy"

    Private Sub ShowMetroWindowCopySquare()
        Dim w As CopyErrorDialogWindow = ShowOwnedWindow(Of CopyErrorDialogWindow)()
        w.Show()
    End Sub

    Private Sub ShowMetroWindowCopyCircle()
        Dim w As CopyCircleWindow = ShowOwnedWindow(Of CopyCircleWindow)()
        w.Show()
    End Sub

#End Region ' Copy

#Region "Adjustment Editor"

    Private Sub ShowMetroWindowAdjustmentEditor()
        AdjustmentEditor = ShowTopmostWindow(Of AdjustmentEditorWindow)()
        AdjustmentEditor.Show()
        ToggleButtonAdjustmentsEditorPressed = True
    End Sub

    Private Sub CloseMetroWindowAdjustmentEditor()
        AdjustmentEditor.Close()
        ToggleButtonAdjustmentsEditorPressed = False
    End Sub

#End Region ' Adjustment Editor

#Region "Shape Lock"

    Private Sub ShowMetroWindowShapeLock()
        Dim w As ShapeLockWindow = ShowOwnedWindow(Of ShapeLockWindow)()
        w.Show()
    End Sub

#End Region ' Shape Lock

#Region "Color"

    Private Sub ShowMetroWindowColorPicker()
        ColorPickerWindow = ShowTopmostWindow(Of ColorPickerWindow)()
        ColorPickerWindow.Show()
        ToggleButtonColorPickerPressed = True
    End Sub

    Private Sub CloseMetroWindowColorPicker()
        ColorPickerWindow.Close()
        ToggleButtonColorPickerPressed = False
    End Sub

    Private Sub ShowMetroWindowColorLab()
        ColorLab = ShowTopmostWindow(Of ColorLabWindow)()
        ColorLab.Show()
        ToggleButtonColorLabPressed = True
    End Sub

    Private Sub CloseMetroWindowColorLab()
        ColorLab.Close()
        ToggleButtonColorLabPressed = False
    End Sub

#End Region ' Color

#Region "Line End Effect"

    ''' <summary>
    ''' Builds a transition between exactly two selected shapes. The first shape fades out while
    ''' moving to the second one's center and scaling to its size. The second fades in while
    ''' travelling the reverse path from the first one's geometry. Matching spins are added when
    ''' both shapes have the same aspect ratio but different rotations.
    ''' </summary>
    Private Sub LineEndEffect()
        Dim isSameRatio, isRotated As Boolean
        Dim rec1, rec2 As REC
        Dim shape1, shape2 As Shape
        Dim selectedShapes As ShapeRange
        Dim sld As Slide
        Dim slideHeight, slideWidth As Single
        Dim rotation As Single
        Dim rotations() As Single
        Dim nearestRotation As Single
        Try
            With App.ActiveWindow.Selection
                selectedShapes = .ShapeRange
                With selectedShapes
                    sld = .Parent
                    slideWidth = App.ActivePresentation.PageSetup.SlideWidth
                    slideHeight = App.ActivePresentation.PageSetup.SlideHeight
                    ' Any count other than two throws, and the Catch shows the two-shapes message.
                    If .Count = 2 Then
                        Dim angles() As Single
                        shape1 = .Item(1)
                        shape2 = .Item(2)
                        With shape1
                            ' Geometry is captured as centers. For example, Left 100 and Width 200
                            ' give CenterX 200. Paths and scaling are measured from these centers.
                            rec1.CenterX = .Left + .Width / 2
                            rec1.CenterY = .Top + .Height / 2
                            rec1.Height = .Height
                            rec1.Width = .Width
                            rec1.Rotation = .Rotation
                        End With
                        With shape2
                            rec2.CenterX = .Left + .Width / 2
                            rec2.CenterY = .Top + .Height / 2
                            rec2.Height = .Height
                            rec2.Width = .Width
                            rec2.Rotation = .Rotation
                        End With
                        ' Aspect ratios count as equal when they differ by less than 0.05. For
                        ' example, 50/100 = 0.5 and 104/200 = 0.52 differ by 0.02, so they match.
                        isSameRatio = Math.Abs(rec2.Height / rec2.Width - rec1.Height / rec1.Width) < 0.05
                        rotation = rec2.Rotation - rec1.Rotation
                        isRotated = Math.Abs(rotation) > 0
                        ' Picks whichever of r, r-360 and r+360 is smallest in magnitude, so the
                        ' spin takes the short way round. For example, rotations 350 and 10 give r
                        ' = -340, the candidates are 340, 700 and 20, and nearestRotation becomes
                        ' +20.
                        angles = {Math.Abs(rotation), Math.Abs(rotation - 360), Math.Abs(rotation + 360)}
                        rotations = {rotation, rotation - 360, rotation + 360}
                        nearestRotation = rotations.Where(Function(angle) Math.Abs(angle) = angles.Min()).FirstOrDefault()
                        ' Every effect is triggered With Previous and lasts 2 seconds, so all of
                        ' them play at the same moment as one combined transition.
                        With sld.TimeLine.MainSequence
                            ' Exit fade for the first shape. The next effect leaves Exit at its
                            ' default, so the second shape fades in.
                            With .AddEffect(shape1, MsoAnimEffect.msoAnimEffectFade, Nothing, MsoAnimTriggerType.msoAnimTriggerWithPrevious)
                                .Exit = MsoTriState.msoTrue
                                .Timing.Duration = 2
                            End With
                            With .AddEffect(shape2, MsoAnimEffect.msoAnimEffectFade, Nothing, MsoAnimTriggerType.msoAnimTriggerWithPrevious)
                                .Timing.Duration = 2
                            End With
                            With .AddEffect(shape1, MsoAnimEffect.msoAnimEffectPathRight, Nothing, MsoAnimTriggerType.msoAnimTriggerWithPrevious)
                                With .Behaviors(1).MotionEffect
                                    ' Motion path coordinates are fractions of the slide size. For
                                    ' example, centers 240 points apart on a 960-point-wide slide
                                    ' give 0.25. The format keeps up to six decimals.
                                    .Path = "M 0 0 L " & Format((rec2.CenterX - rec1.CenterX) / slideWidth, "0.######") & " " & Format((rec2.CenterY - rec1.CenterY) / slideHeight, "0.######") & " E"
                                End With
                                .Timing.Duration = 2
                            End With
                            With .AddEffect(shape1, MsoAnimEffect.msoAnimEffectGrowShrink, Nothing, MsoAnimTriggerType.msoAnimTriggerWithPrevious)
                                ' Scale is given in percent of the first shape's size. For
                                ' example, widths 100 and 200 give ToX 200, so the first shape
                                ' ends at the second's size.
                                .EffectParameters.Size = rec2.Width / rec1.Width * 100
                                With .Behaviors(1).ScaleEffect
                                    .ToX = rec2.Width / rec1.Width * 100
                                    .ToY = rec2.Height / rec1.Height * 100
                                End With
                                With .Timing
                                    .Accelerate = 0.5
                                    .Decelerate = 0.5
                                    .Duration = 2
                                End With
                            End With
                            ' The spin is added only when the aspect ratios match and the
                            ' rotations differ, turning the first shape by the short-way angle.
                            If isSameRatio And isRotated Then
                                With .AddEffect(shape1, MsoAnimEffect.msoAnimEffectSpin, Nothing, MsoAnimTriggerType.msoAnimTriggerWithPrevious)
                                    With .Behaviors(1)
                                        With .RotationEffect
                                            .From = 0
                                            .To = nearestRotation
                                        End With
                                    End With
                                    With .Timing
                                        .Accelerate = 0.5
                                        .Decelerate = 0.5
                                        .Duration = 2
                                    End With
                                End With
                            End If
                            ' The reverse path starts at the first shape's center, expressed as an
                            ' offset from the second, and ends at 0 0, which is the second shape's
                            ' own position.
                            With .AddEffect(shape2, MsoAnimEffect.msoAnimEffectPathRight, Nothing, MsoAnimTriggerType.msoAnimTriggerWithPrevious)
                                With .Behaviors(1).MotionEffect
                                    .Path = "M " & Format((rec1.CenterX - rec2.CenterX) / slideWidth, "0.######") & " " & Format((rec1.CenterY - rec2.CenterY) / slideHeight, "0.######") & " L 0 0 E"
                                End With
                                .Timing.Duration = 2
                            End With
                            With .AddEffect(shape2, MsoAnimEffect.msoAnimEffectGrowShrink, Nothing, MsoAnimTriggerType.msoAnimTriggerWithPrevious)
                                .EffectParameters.Size = rec1.Width / rec2.Width * 100
                                With .Behaviors(1).ScaleEffect
                                    ' Starts at the first shape's size relative to the second and
                                    ' ends at 100%, its real size. For example, widths 100 and 200
                                    ' give FromX 50.
                                    .FromX = rec1.Width / rec2.Width * 100
                                    .FromY = rec1.Height / rec2.Height * 100
                                    .ToX = 100
                                    .ToY = 100
                                End With
                                With .Timing
                                    .Accelerate = 0.5
                                    .Decelerate = 0.5
                                    .Duration = 2
                                End With
                            End With
                            If isSameRatio And isRotated Then
                                With .AddEffect(shape2, MsoAnimEffect.msoAnimEffectSpin, Nothing, MsoAnimTriggerType.msoAnimTriggerWithPrevious)
                                    With .Behaviors(1)
                                        With .RotationEffect
                                            ' Starts turned back by the same angle and ends at 0,
                                            ' so the second shape finishes at its own rotation
                                            ' while following the first shape's spin.
                                            .From = -nearestRotation
                                            .To = 0
                                        End With
                                    End With
                                    With .Timing
                                        .Accelerate = 0.5
                                        .Decelerate = 0.5
                                        .Duration = 2
                                    End With
                                End With
                            End If
                        End With
                    Else
                        Throw New Exception(My.Resources.ErrorNoTwoSelectedShapes)
                    End If
                End With
            End With
        Catch ex As Exception
            ' This specific COM error code is reported with the same two-shapes message. Any other
            ' error shows its own description.
            If Err.Number = -2147188160 Then
                MsgBox(My.Resources.ErrorNoTwoSelectedShapes, MsgBoxStyle.Information, APP_NAME)
            Else
                MsgBox(Err.Description, MsgBoxStyle.Information, APP_NAME)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Holds one shape's center, size and rotation, taken before any effect is added. All path,
    ''' scale and spin values are computed from these.
    ''' </summary>
    Private Structure REC
        Public CenterX As Single
        Public CenterY As Single
        Public Height As Single
        Public Width As Single
        Public Rotation As Single
    End Structure

#End Region ' Line End Effect

#Region "Animation"

    Private Sub ShowMetroWindowAnimationTween()
        Dim w As TweenWindow = ShowOwnedWindow(Of TweenWindow)()
        w.Show()
    End Sub

    ''' <summary>
    ''' The three removal commands share the same guard and the same per-slide routine. They differ
    ''' only in which slides they visit: all slides, the selected slides, or the first selected one.
    ''' </summary>
    Private Sub DeleteAllSlidesAnimation()
        If Pres.Slides.Count = 0 Or Pres.ReadOnly Then
            MsgBox(My.Resources.ErrorNoSlidesOrReadOnly, MsgBoxStyle.Information, APP_NAME)
        Else
            For Each sld As Slide In Pres.Slides
                DeleteSlideAnimation(sld)
            Next
            MsgBox(My.Resources.RibbonButtonDeleteAnimationDone, MsgBoxStyle.Information, APP_NAME)
        End If
    End Sub

    Private Sub DeleteSelectedSlidesAnimation()
        If Pres.Slides.Count = 0 Or Pres.ReadOnly Then
            MsgBox(My.Resources.ErrorNoSlidesOrReadOnly, MsgBoxStyle.Information, APP_NAME)
        Else
            For Each sld As Slide In Wnd.Selection.SlideRange
                DeleteSlideAnimation(sld)
            Next
            MsgBox(My.Resources.RibbonButtonDeleteAnimationDone, MsgBoxStyle.Information, APP_NAME)
        End If
    End Sub

    Private Sub DeleteCurrentSlideAnimation()
        If Pres.Slides.Count = 0 Or Pres.ReadOnly Then
            MsgBox(My.Resources.ErrorNoSlidesOrReadOnly, MsgBoxStyle.Information, APP_NAME)
        Else
            Dim sld As Slide = Wnd.Selection.SlideRange(1)
            DeleteSlideAnimation(sld)
            MsgBox(My.Resources.RibbonButtonDeleteAnimationDone, MsgBoxStyle.Information, APP_NAME)
        End If
    End Sub

    ''' <summary>
    ''' Effects are removed from the last index down because each Delete shifts the later indices.
    ''' Errors are ignored so that one failing effect does not stop the rest.
    ''' </summary>
    Private Sub DeleteSlideAnimation(sld As Slide)
        On Error Resume Next
        Dim i, j, k As Integer
        With sld.TimeLine
            For i = .MainSequence.Count To 1 Step -1
                .MainSequence(i).Delete()
            Next
            For j = .InteractiveSequences.Count To 1 Step -1
                ' Interactive sequences are emptied effect by effect; the sequence objects
                ' themselves are not deleted.
                For k = .InteractiveSequences(j).Count To 1 Step -1
                    .InteractiveSequences(j)(k).Delete()
                Next
            Next
        End With
    End Sub

    Private Sub ShowMetroWindowTimeScale()
        Dim w As TimeScaleWindow = ShowOwnedWindow(Of TimeScaleWindow)()
        w.Show()
    End Sub

#End Region ' Animation

#Region "ZoomIt Methods"

    ''' <summary>
    ''' The explanation window appears unless the ZoomIt section's "DontShowNextTime" setting is
    ''' stored as something other than "False". The executable is started from the add-in assembly's
    ''' folder, and the button counts as pressed from then on.
    ''' </summary>
    Private Sub ShowZoomIt()
        If GetSetting(APP_SECTION, "ZoomIt", "DontShowNextTime", "False").Equals("False") Then
            Dim w As ZoomItWindow = ShowOwnedWindow(Of ZoomItWindow)()
            w.Show()
        End If
        ZoomItProcess = New Process()
        ZoomItProcess.StartInfo.FileName = Path.Combine(Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), "ZoomIt.exe")
        ' Needed for the Exited event to be raised at all. Without it, ZoomItProcess_HasExited
        ' would never reset the button.
        ZoomItProcess.EnableRaisingEvents = True
        AddHandler ZoomItProcess.Exited, AddressOf ZoomItProcess_HasExited
        ZoomItProcess.Start()
        ToggleButtonZoomItPressed = True
    End Sub

    ''' <summary>
    ''' Termination goes through a hidden command shell running TASKKILL on two image names. This
    ''' ends every process with those names, not only the one started here.
    ''' </summary>
    Private Sub CloseZoomIt()
        If ZoomItProcess IsNot Nothing Then
            Dim killProcess As New Process()
            killProcess.StartInfo.UseShellExecute = False
            killProcess.StartInfo.RedirectStandardInput = True
            killProcess.StartInfo.RedirectStandardOutput = True
            killProcess.StartInfo.CreateNoWindow = True
            killProcess.StartInfo.FileName = "cmd.exe"
            killProcess.Start()
            killProcess.StandardInput.WriteLine("TASKKILL /F /IM ZoomIt64.exe")
            killProcess.StandardInput.WriteLine("TASKKILL /F /IM ZoomIt.exe")
            ' The end of its input lets the shell exit once both commands have run.
            killProcess.StandardInput.Close()
            killProcess.Close()
        End If
        ToggleButtonZoomItPressed = False
    End Sub

    ''' <summary>
    ''' Runs when the started process ends by any means. It drops the handle and resets the toggle,
    ''' and invalidates the button only if the ribbon has loaded.
    ''' </summary>
    Private Sub ZoomItProcess_HasExited(sender As Object, e As EventArgs)
        ZoomItProcess = Nothing
        ToggleButtonZoomItPressed = False
        If RibbonUI IsNot Nothing Then RibbonUI.InvalidateControl("RibbonButtonZoomIt")
    End Sub

#End Region ' ZoomIt Methods

#Region "Countdown"

    ''' <summary>
    ''' By default, when the setting is "False", the settings window opens first. Once the user has
    ''' opted out, the countdown plays from the current slide directly.
    ''' </summary>
    Private Sub Countdown()
        If GetSetting(APP_SECTION, CountDownWindow.app_Sec, CountDownSettingsWindow.Key_chkDontShowNextTime, "False").Equals("False") Then
            Dim w As CountDownSettingsWindow = ShowOwnedWindow(Of CountDownSettingsWindow)()
            w.Show()
        Else
            CountDownSettingsWindow.PlayFromCurrentSlide()
        End If
    End Sub

    Private Sub ShowMetroWindowCountDownSettings()
        Dim w As CountDownSettingsWindow = ShowOwnedWindow(Of CountDownSettingsWindow)()
        w.Show()
    End Sub

#End Region ' Countdown

#Region "Images"

    Private Sub ShowMetroWindowJoinImages()
        Dim w As JoinImagesWindow = ShowOwnedWindow(Of JoinImagesWindow)()
        w.Show()
    End Sub

    ''' <summary>
    ''' Saves a copy of the current presentation in which each slide becomes a full-slide picture of
    ''' itself. Slides are exported to PNG first. The chosen file is saved as a copy and reopened,
    ''' every slide is switched to a layout of a newly added design and emptied, and its picture is
    ''' inserted.
    ''' </summary>
    Private Sub SaveAsImagePPT()
        Dim newDesign As Design
        Dim layout As CustomLayout
        Dim newPres As Presentation
        Dim result As System.Windows.Forms.DialogResult
        Dim dialog As New System.Windows.Forms.SaveFileDialog
        Dim i As Integer
        With dialog
            .Filter = My.Resources.RibbonButtonSaveAsImagePPTFilter
            .Title = My.Resources.TextSaveAs
            ' The initial folder comes from a setting stored under the APP_NAME key, and falls
            ' back to the desktop when that setting is absent.
            .InitialDirectory = GetSetting(APP_SECTION, APP_SECTION, APP_NAME, Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
            .FileName = Pres.Name
        End With
        result = dialog.ShowDialog()
        If result = System.Windows.Forms.DialogResult.OK Then
            ' The export runs before the copy is saved, so the pictures show the presentation as
            ' it is now.
            ExportImages(Pres)
            Pres.SaveCopyAs(dialog.FileName, Nothing, MsoTriState.msoFalse)
            newPres = App.Presentations.Open(dialog.FileName)
            newDesign = newPres.Designs.Add(APP_NAME & "Theme")
            ' The added design's master must have a seventh custom layout, otherwise this indexer
            ' throws.
            layout = newDesign.SlideMaster.CustomLayouts(7)
            For i = 1 To newPres.Slides.Count
                newPres.Slides(i).CustomLayout = layout
                ' Range() with no arguments covers all shapes on the slide, so the slide is
                ' emptied before its picture is added.
                newPres.Slides(i).Shapes.Range().Delete()
                ' imgList is zero-based while slides are one-based. The picture is placed at the
                ' top-left corner and, with no size given, keeps its native dimensions.
                newPres.Slides(i).Shapes.AddPicture(imgList(i - 1), MsoTriState.msoFalse, MsoTriState.msoTrue, 0, 0)
            Next
            ' After the switch, every earlier layout is unused and is deleted, along with designs
            ' left empty. The one layout the slides now use survives.
            DeleteAllCustomLayout(newPres)
            newPres.Save()
        Else
            Return
        End If
    End Sub

    Private Sub ExportImages(Pres As Presentation)
        ' A new randomly named subfolder is used for each export, so repeated exports never mix
        ' their images.
        tmpImagesFolder = Path.Combine(TempFolder, GetRandomThings.GetRandomFileNameWithoutExtension())
        tmpImagesPreviewFile = Path.Combine(tmpImagesFolder, "temp.png")
        Directory.CreateDirectory(tmpImagesFolder)
        With Pres
            ' Saving as PNG to a folder path writes one image file per slide into that folder.
            .SaveAs(Path.Combine(tmpImagesFolder), PpSaveAsFileType.ppSaveAsPNG)
        End With
        imgList = New List(Of String)
        ' Files are ordered by their time stamps, so the list follows the order in which they were
        ' written. OrderBy is stable, so files with equal times keep the order returned by
        ' GetFiles.
        For Each img As String In Directory.GetFiles(tmpImagesFolder).OrderBy(Function(filename) FileDateTime(filename))
            imgList.Add(img)
        Next
    End Sub

    Private Sub ShowMetroWindowExportImages()
        Dim w As ExportImagesWindow = ShowOwnedWindow(Of ExportImagesWindow)()
        w.Show()
    End Sub

    Private Sub ShowMetroWindowExportVideo()
        Dim w As ExportVideoWindow = ShowOwnedWindow(Of ExportVideoWindow)()
        w.Show()
    End Sub

#End Region ' Images

#Region "Share"

    Private Sub ShowMetroWindowShare()
        Dim w As ShareWindow = ShowOwnedWindow(Of ShareWindow)()
        w.Show()
    End Sub

#End Region ' Share

#Region "Change Edition"

    ''' <summary>
    ''' The setter writes the enum name to the settings section, which is what the field initializer
    ''' parses on the next load.
    ''' </summary>
    Private Property UserCurrentEdition As EditionType
        Get
            Return m_UserCurrentEdition
        End Get
        Set(value As EditionType)
            m_UserCurrentEdition = value
            SaveSetting(APP_SECTION, APP_SECTION, "Edition", value.ToString)
        End Set
    End Property

    Private ReadOnly Property IsProEdition As Boolean
        Get
            Return UserCurrentEdition.Equals(EditionType.Pro)
        End Get
    End Property

    Private Sub SwitchProEdtion()
        SwitchEdtion(EditionType.Pro)
    End Sub

    Private Sub SwitchBasicEdtion()
        SwitchEdtion(EditionType.Basic)
    End Sub

    ''' <summary>
    ''' Choosing the current edition does nothing. Otherwise the edition is stored and the whole
    ''' ribbon is invalidated, so getVisibleCallback re-evaluates each edition-gated control.
    ''' </summary>
    Private Sub SwitchEdtion(editonName As EditionType)
        If editonName = UserCurrentEdition Then
        Else
            UserCurrentEdition = editonName
            RibbonUI.Invalidate()
        End If
    End Sub

#End Region

#Region "Language"

    ''' <summary>
    ''' An empty tag is ignored. Otherwise the culture name is stored and applied at once.
    ''' </summary>
    Private Sub ChangeLanguage(Tag As String)
        If (Len(Tag) > 0) Then
            SaveSetting(APP_SECTION, APP_SECTION, "CultureInfo", Tag)
            RefreshUILanguage()
        End If
    End Sub


    ''' <summary>
    ''' "Default" follows the host's UI language: LCID 2052 maps to zh-Hans, 1028 to zh-Hant, and
    ''' any other value to en. A stored name is passed to CultureInfo unchanged, so an unknown name
    ''' makes the constructor throw.
    ''' </summary>
    Public Shared Function GetCultureInfo() As CultureInfo
        Dim language As String = GetSetting(APP_SECTION, APP_SECTION, "CultureInfo", "Default")
        If (language = "Default") Then
            Dim pptApp As NetOffice.PowerPointApi.Application = NetOffice.PowerPointApi.Application.GetActiveInstance()
            Select Case pptApp.LanguageSettings.LanguageID(MsoAppLanguageID.msoLanguageIDUI)
                Case 2052
                    language = "zh-Hans"
                Case 1028
                    language = "zh-Hant"
                Case Else
                    language = "en"
            End Select
            Return New CultureInfo(language)
        Else
            Return New CultureInfo(language)
        End If
    End Function

#End Region

#Region "Restore"

    ''' <summary>
    ''' Builds Major.Minor.Build, for example 1.2.3, and then adds a space and the beta label. When
    ''' the build is not a beta, the result ends with that space.
    ''' </summary>
    Public Shared Function GetFullVersion() As String
        Dim ver As Version = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version
        Dim versionText As String = ver.Major & "." & ver.Minor & "." & ver.Build
        Dim release As String = IIf(My.Settings.IsBeta, My.Resources.MetroWindowWelcomeBeta, "")
        Return versionText & " " & release
    End Function

    ''' <summary>
    ''' Only runs after a Yes answer. After the settings are removed, the stored culture reads as
    ''' "Default" again, so RefreshUILanguage returns the ribbon to the host's language.
    ''' </summary>
    Private Sub Restore()
        If MsgBox(My.Resources.RibbonButtonRestoreInfo, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, APP_SECTION) = MsgBoxResult.Yes Then
            Try
                ' Removes the whole settings section, so edition, language, welcome and update
                ' options go back to their defaults on the next read.
                ' Before anything is saved the section is missing, DeleteSetting would throw, and
                ' there is nothing to delete.
                If Registry.CurrentUser.OpenSubKey("Software\VB and VBA Program Settings\" & APP_SECTION) IsNot Nothing Then DeleteSetting(APP_SECTION)
                DeleteTempFolders()
                RefreshUILanguage()
            Catch ex As Exception
                Debug.Print(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Subfolders are removed recursively, and top-level files are removed except those with a .exe
    ''' extension. Errors are ignored, so a locked file or folder is skipped rather than stopping
    ''' the cleanup.
    ''' </summary>
    Private Sub DeleteTempFolders()
        On Error Resume Next
        For Each dir As String In Directory.GetDirectories(TempFolder)
            Directory.Delete(dir, True)
        Next
        For Each fl As String In Directory.GetFiles(TempFolder).Where(Function(filename) Path.GetExtension(filename) <> ".exe").ToArray
            File.Delete(fl)
        Next
    End Sub

#End Region

#Region "Update"

    ''' <summary>
    ''' The update, feedback and about commands all open the same window type. The mode flags are
    ''' set before Show so the window starts in the right mode.
    ''' </summary>
    Public Sub ShowMetroWindowUpdate()
        Dim w As AboutWindow = ShowOwnedWindow(Of AboutWindow)()
        w.isCheckUpdate = True
        w.Show()
    End Sub

    ''' <summary>
    ''' A successful download is parsed from the saved file. If downloading or parsing throws, the
    ''' update JSON embedded in the resources is parsed instead. A download that reports failure
    ''' without throwing returns Nothing.
    ''' </summary>
    Public Shared Function CheckUpdate() As Update
        Try
            If WebDownloader.DownloadFile(UPDATE_JSON_URL, TempUpdateJson) Then
                Return Fenvolix.Tools.Update.FromJsonFile(TempUpdateJson)
            End If
        Catch ex As Exception
            Return Fenvolix.Tools.Update.FromJsonString(System.Text.Encoding.UTF8.GetString(My.Resources.UpdateJson))
        End Try
        Return Nothing
    End Function

    Public Shared Function IsNewVersion(checkedUpdate As Update) As Boolean
        If Not checkedUpdate Is Nothing Then
            Dim latestVersion As New Version(checkedUpdate.Version)
            Dim thisVersion As Version = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version
            Return latestVersion.CompareTo(thisVersion) > 0
        End If
        Return False
    End Function

#End Region

#Region "TutorialsList"

    Private Sub ShowMetroWindowTutorials()
        Dim w As StyleConnectWindow = ShowOwnedWindow(Of StyleConnectWindow)()
        w.Show()
    End Sub

#End Region ' TutorialsList

#Region "FeedBack"

    Public Sub ShowMetroWindowFeedBack()
        Dim w As AboutWindow = ShowOwnedWindow(Of AboutWindow)()
        w.isFeedBack = True
        w.Show()
    End Sub

#End Region ' FeedBack

#Region "About"

    Private Sub ShowMetroWindowAbout()
        Dim w As AboutWindow = ShowOwnedWindow(Of AboutWindow)()
        w.Show()
    End Sub

#End Region ' About

#Region "Settings"

    Private Sub ShowMetroWindowSettings()
        Dim w As SettingsWindow = ShowOwnedWindow(Of SettingsWindow)()
        w.Show()
    End Sub

#End Region ' Settings

#Region "Window Show Methods"

    ''' <summary>
    ''' The test command opens the same window type as the tutorials command.
    ''' </summary>
    Private Sub ShowTestWindow()
        Dim w As StyleConnectWindow = ShowOwnedWindow(Of StyleConnectWindow)()
        w.Show()
    End Sub

    Private Sub ShowWelcomeWindow()
        Dim w As WelcomeWindow = ShowTopmostWindow(Of WelcomeWindow)()
        w.Show()
    End Sub

    ''' <summary>
    ''' Both the UI culture, which resource lookups use, and the formatting culture of the current
    ''' thread are set. The ribbon is invalidated only once it has loaded, so that labels and tips
    ''' are fetched again.
    ''' </summary>
    Public Shared Sub RefreshUILanguage()
        Dim culture As CultureInfo = GetCultureInfo()
        Thread.CurrentThread.CurrentUICulture = culture
        Thread.CurrentThread.CurrentCulture = culture
        If Not RibbonUI Is Nothing Then RibbonUI.Invalidate()
    End Sub

    ''' <summary>
    ''' Mid is one-based, so starting at 13 drops the first 12 characters. For example,
    ''' "RibbonButtonZoomIt" is posted as "ZoomIt".
    ''' </summary>
    Public Shared Sub PostFunctionData(control As IRibbonControl)
        Statistics.PostFunctionDataThread(Mid(control.Id, 13))
    End Sub

    ''' <summary>
    ''' Creates the window without showing it and makes the PowerPoint frame its owner, so it stays
    ''' above that frame and minimizes with it. The return type is Object, so callers cast it and
    ''' call Show themselves.
    ''' </summary>
    Public Function ShowOwnedWindow(Of T As {New, MetroWindow})() As Object
        Dim w As T = Activator.CreateInstance(Of T)()
        Dim interopHelper As New WindowInteropHelper(w)
#Region "Win API"
        Dim winHwnd As IntPtr
        ' Frame class names are chosen by host version. A version that matches no case leaves
        ' winHwnd at zero, so the window gets no owner.
        Select Case AppVersionValue
            Case 11.0
                winHwnd = FindWindow("PP11FrameClass", vbNullString)
            Case 12.0
                winHwnd = FindWindow("PP12FrameClass", vbNullString)
            Case Is >= 14.0
                winHwnd = FindWindow("PPTFrameClass", vbNullString)
        End Select
#End Region
        interopHelper.Owner = winHwnd
        Return w
    End Function

    ''' <summary>
    ''' Unlike ShowOwnedWindow, no owner is set; Topmost alone keeps the window above the others.
    ''' </summary>
    Public Shared Function ShowTopmostWindow(Of T As {New, MetroWindow})() As Object
        Dim w As T = Activator.CreateInstance(Of T)()
        w.Topmost = True
        Return w
    End Function

#End Region

#Region "WINAPI"
    ''' <summary>
    ''' Searches top-level windows by class name. Passing vbNullString for the title matches any
    ''' title, and zero is returned when no window matches.
    ''' </summary>
    <DllImport("user32.dll")>
    Public Shared Function FindWindow(ByVal sClassName As String, ByVal sAppName As String) As IntPtr
    End Function
#End Region ' WINAPI

End Class
