' Holds one named set of theme colors, built from a theme-color XML file or a live Office
' ThemeColorScheme, and written back as XML into ColorLabWindow.ThemeColorsFolderPath. The public
' setters raise PropertyChanged for binding, while the factory methods fill backing fields
' directly and raise nothing. FromXmlFile numbers colors by document order and DirectSave writes
' each to the template node at Index - 1, so both rely on the same child order.
Imports System.ComponentModel
Imports NetOffice.OfficeApi
Imports NetOffice.OfficeApi.Enums
Imports System.Xml
Imports System.Windows.Media
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Public Class PowerPointColorSchemes
	Implements ICloneable, INotifyPropertyChanged
	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
	Protected Overridable Sub RaisePropertyChanged(ByVal propertyName As String)
		RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
	End Sub

	''' <summary>
	''' テーマカラーのリスト
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property List As List(Of PowerPointColorScheme)
		Get
			Return m_List
		End Get
		Set(value As List(Of PowerPointColorScheme))
			' Only replacing the whole list raises PropertyChanged; adding or removing entries
			' does not.
			m_List = value
			RaisePropertyChanged("List")
		End Set
	End Property
	Private m_List As List(Of PowerPointColorScheme)

	''' <summary>
	''' オリジナルデータを使用する場合のID
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property ID As Integer
		Get
			Return m_ID
		End Get
		Set(value As Integer)
			m_ID = value
			RaisePropertyChanged("ID")
		End Set
	End Property
	Private m_ID As Integer

	''' <summary>
	''' テーマカラーの名前
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Name As String
		Get
			Return m_Name
		End Get
		Set(value As String)
			m_Name = value
			RaisePropertyChanged("Name")
		End Set
	End Property
	Private m_Name As String

	''' <summary>
	''' 作成者
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Author As String
		Get
			Return m_Author
		End Get
		Set(value As String)
			m_Author = value
			RaisePropertyChanged("Author")
		End Set
	End Property
	Private m_Author As String

	''' <summary>
	''' 作成者UrLを取得または設定します。
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property AuthorUrl As String
		Get
			Return m_AuthorUrl
		End Get
		Set(value As String)
			m_AuthorUrl = value
			RaisePropertyChanged("AuthorUrl")
		End Set
	End Property
	Private m_AuthorUrl As String

	''' <summary>
	''' 作成日時を取得または設定します。
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property CreationTime As DateTime
		Get
			Return m_CreationTime
		End Get
		Set(value As DateTime)
			m_CreationTime = value
			RaisePropertyChanged("CreationTime")
		End Set
	End Property
	Private m_CreationTime As DateTime

	''' <summary>
	''' ファイルのフルパスを取得または設定します。
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property FilePath As String
		Get
			Return m_FilePath
		End Get
		Set(value As String)
			m_FilePath = value
			RaisePropertyChanged("FilePath")
		End Set
	End Property
	Private m_FilePath As String

	''' <summary>
	''' 色のカタログを取得または設定します。
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Catalog As Fenvolix.Tools.ColorCatalog
		Get
			' m_Catalog holds the enum's number as text, since CStr of an enum gives its numeric
			' value; CInt parses it back. Setting Catalog raises no PropertyChanged, and
			' FromColorTheme never fills it.
			Return CInt(m_Catalog)
		End Get
		Set(value As Fenvolix.Tools.ColorCatalog)
			m_Catalog = value
		End Set
	End Property
	''' <summary>
	''' 色のカタログを格納
	''' </summary>
	Private m_Catalog As String

	''' <summary>
	''' 指定されたパスのXMLファイルから生成します。
	''' </summary>
	''' <param name="xmlFilePath">XMLのフルパス</param>
	''' <returns>インスタンス</returns>
	''' <remarks></remarks>
	Public Shared Function FromXmlFile(ByVal xmlFilePath As String) As PowerPointColorSchemes
		Dim pptColorschemes As New PowerPointColorSchemes
		Dim docColorScheme As New XmlDocument
		docColorScheme.Load(xmlFilePath)

		With pptColorschemes
			.m_FilePath = xmlFilePath
			' LastChild is the root element, after any XML declaration; without a name attribute,
			' Value throws a NullReferenceException.
			Dim xmlTheme As XmlNode = docColorScheme.LastChild
			.m_Name = xmlTheme.Attributes("name").Value
			.m_Author = My.Resources.MetroWindowColorLabOffline
			.m_CreationTime = IO.File.GetCreationTime(xmlFilePath)

			'カラースキーマ読み込み
			.m_List = New List(Of PowerPointColorScheme)
			' Each child of the root becomes one color in order, child 0 getting index 1; every
			' child counts, whatever their number.
			For i As Integer = 0 To xmlTheme.ChildNodes.Count - 1
				' GetHtmlColor takes the last attribute of each color node's first child, so an
				' element carrying only val=1E90FF yields 1E90FF, which ConvertHtml2Color turns
				' into a Color.
				.m_List.Add(PowerPointColorScheme.FromNew(CType(i + 1, MsoThemeColorSchemeIndex),
															ConvertHtml2Color(CStr(GetHtmlColor(xmlTheme.ChildNodes(i))))))
			Next

			' The catalog comes from the fifth color read (Item(4), index 5); a file with fewer
			' than five colors throws ArgumentOutOfRangeException here.
			.m_Catalog = CStr(PowerPointColorSchemes.GetCatalog(.m_List.Item(4).Color))
		End With
		Return pptColorschemes
	End Function

	''' <summary>
	''' カラーテーマをコピーしたインスタンスを生成します。
	''' </summary>
	''' <param name="ColorTheme">カラーテーマ</param>
	''' <returns>コピー先インスタンス</returns>
	''' <remarks></remarks>
	Public Shared Function FromColorTheme(ByVal ColorTheme As ThemeColorScheme) As PowerPointColorSchemes
		Dim CopiedTheme As New PowerPointColorSchemes
		With CopiedTheme
			.m_List = New List(Of PowerPointColorScheme)
			' Reads the twelve theme slots 1 to 12; only List is filled, so Name, FilePath and
			' Catalog stay unset and DirectSave needs a Name before it can run.
			For i As Integer = 1 To 12
				.m_List.Add(PowerPointColorScheme.FromNew(CType(i, MsoThemeColorSchemeIndex),
														  RGB.FromLong(ColorTheme.Colors(CType(i, MsoThemeColorSchemeIndex)).RGB).ToColor))
			Next
		End With

		Return CopiedTheme
	End Function

	''' <summary>
	''' Htmlカラー名を取得します。
	''' </summary>
	''' <param name="schemeNode">XmlNode</param>
	''' <returns>Htmlカラー</returns>
	''' <remarks></remarks>
	Private Shared Function GetHtmlColor(ByVal schemeNode As XmlNode)
		'ノードから値を取得
		Return schemeNode.FirstChild.Attributes(schemeNode.FirstChild.Attributes.Count - 1).Value
	End Function

	''' <summary>
	''' 16進数カラーRGB値から色(Color型)へ変換します。
	''' </summary>
	''' <param name="htmlColor">16進数カラーRGB値</param>
	''' <returns>Color型の色</returns>
	''' <remarks></remarks>
	Private Shared Function ConvertHtml2Color(ByVal htmlColor As String) As Color
		' Prefixing #FF makes a full ARGB string, so 1E90FF becomes #FF1E90FF; text that doesn't
		' form a valid color string makes ConvertFromString throw.
		Dim m_Color As Color = CType(ColorConverter.ConvertFromString("#FF" & htmlColor), Color)

		Return Color.FromRgb(m_Color.R, m_Color.G, m_Color.B)
	End Function

	''' <summary>
	''' 指定された色の色相から、色が属するカラーカタログを返します。
	''' </summary>
	''' <param name="Color"></param>
	''' <returns>色のカラータグ</returns>
	''' <remarks></remarks>
	Private Shared Function GetCatalog(ByVal Color As Color) As ColorCatalog
		Dim hsvColor As HSV = HSV.FromSolidColorBrush(New SolidColorBrush(Color))

		With hsvColor
			' Bands of H: red wraps around 0 (0–16 and 331–359), so a hue of 210 gives Blue and
			' 350 gives Red; any H matching no band falls to Others.
			Select Case .H
				Case 0 To 16, 331 To 359
					Return ColorCatalog.Red
				Case 17 To 40
					Return ColorCatalog.Orange
				Case 41 To 60
					Return ColorCatalog.Yellow
				Case 61 To 180
					Return ColorCatalog.Green
				Case 181 To 250
					Return ColorCatalog.Blue
				Case 251 To 330
					Return ColorCatalog.Purple
				Case Else
					Return ColorCatalog.Others
			End Select
		End With
	End Function

	Public Function Clone() As Object Implements ICloneable.Clone
		' MemberwiseClone は PowerPointColorSchemes クラスのコピーを生成します
		Dim ColorTheme As PowerPointColorSchemes = CType(Me.MemberwiseClone, PowerPointColorSchemes)
		' The copy starts with no listeners of its own.
		ColorTheme.PropertyChangedEvent = Nothing
		' カラースキーム情報をコピー
		ColorTheme.List = Me.m_List.Select(Function(item) CType(item.Clone, PowerPointColorScheme)).ToList

		Return ColorTheme
	End Function

	''' <summary>
	''' テーマカラーの内容を更新します。
	''' </summary>
	''' <remarks></remarks>
	Public Sub Save()
		'古いテーマファイルの削除
		If 0 < Len(Me.FilePath) Then
			' Len of Nothing is 0, so an unsaved instance skips this; otherwise the old file goes
			' first, because a renamed theme gets a new path in DirectSave.
			IO.File.Delete(Me.FilePath)
		End If

		DirectSave()
	End Sub

	''' <summary>
	''' 新しいテーマカラーとして保存します。
	''' </summary>
	''' <remarks></remarks>
	Public Sub SaveCopy()
		' Keeps the file at FilePath; if Name is unchanged, the target path is the same and
		' DirectSave replaces that file anyway.
		DirectSave()
	End Sub

	''' <summary>
	''' カラースキーマを保存します。
	''' </summary>
	''' <remarks></remarks>
	Private Sub DirectSave()
		'フォルダパス
		Dim folderPath As String = ColorLabWindow.ThemeColorsFolderPath

		'ファイル名(禁則文字の削除)
		Dim removeString As String = New String(Path.GetInvalidFileNameChars())
		' Strips every character invalid in a file name, so Blue/Green saves as BlueGreen.xml;
		' names differing only in such characters share one file and overwrite each other.
		Dim removeRegex As Regex = New Regex(String.Format("[{0}]", Regex.Escape(removeString)))
		Dim filename As String = removeRegex.Replace(Me.Name.ToString(), "")
		Dim savePath As String = Path.Combine(folderPath, filename & ".xml")

		If IO.File.Exists(savePath) = True Then
			IO.File.Delete(savePath)
		End If

		'カラー情報の書き込み
		Using xmlFs As FileStream = IO.File.Create(savePath)
			'テーマカラーを書き込む
			Dim xmlCustomColor As New XmlDocument()
			Dim colorNodes As XmlNodeList
			xmlCustomColor.LoadXml(My.Resources.ColorSchemeXml.ToString)
			With xmlCustomColor.LastChild
				.Attributes("name").Value = Me.Name
				colorNodes = .ChildNodes
				For Each schemecolor As PowerPointColorScheme In Me.List
					' Index - 1 picks the template child in document order, so index 1 writes the
					' first child; an Index beyond the template's children leaves no node and
					' FirstChild throws.
					colorNodes(schemecolor.Index - 1).FirstChild.Attributes("val").Value = schemecolor.Hex
				Next
			End With
			Dim b As Byte() = New UTF8Encoding(True).GetBytes(xmlCustomColor.OuterXml)
			xmlFs.Write(b, 0, b.Length)
		End Using
		' Save and Delete act on the file just written from now on.
		Me.FilePath = savePath
	End Sub

	''' <summary>
	''' テーマカラーを削除します。
	''' </summary>
	''' <remarks></remarks>
	Public Sub Delete()
		' Only the file goes; this object keeps its FilePath and colors, so a later Save writes it
		' again.
		If IO.File.Exists(Me.FilePath) Then
			IO.File.Delete(Me.FilePath)
		End If
	End Sub

End Class
