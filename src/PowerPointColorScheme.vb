Imports NetOffice.OfficeApi.Enums
Imports System.ComponentModel
Imports System.Windows.Media

''' <summary>
''' PowerPointテーマの色情報を表します。
''' </summary>
''' <remarks></remarks>
Public Class PowerPointColorScheme
	Implements ICloneable, INotifyPropertyChanged
	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
	Protected Overridable Sub RaisePropertyChanged(ByVal propertyName As String)
		RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
	End Sub

	''' <summary>
	''' 色のインデックスを取得または設定します。
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Index As MsoThemeColorSchemeIndex

	''' <summary>
	''' RGB色を取得または設定します。
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Color As Color
		Get
			Return m_Color
		End Get
		Set(value As Color)
			m_Color = value
			Hex = Mid(value.ToString, 4)
			RaisePropertyChanged("Color")
		End Set
	End Property
	Private m_Color As Color

	''' <summary>
	''' 16進数カラーを取得または設定します。
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Hex As String


	''' <summary>
	''' 新しいPowerPointカラースキーマインスタンスを返します。
	''' </summary>
	''' <param name="index">インデックス</param>
	''' <param name="color">色</param>
	''' <returns>PowerPointカラースキーマインスタンス</returns>
	''' <remarks></remarks>
	Public Shared Function FromNew(ByVal index As MsoThemeColorSchemeIndex, ByVal color As Color) As PowerPointColorScheme
		' m_Color is set directly, so no PropertyChanged is raised; Hex is derived here as the Color setter does.
		' A WPF Color prints as "#AARRGGBB", so Mid from position 4 drops "#" and the alpha:
		' "#FF1E90FF" gives "1E90FF".
		Return New PowerPointColorScheme With {.Index = index,
											   .m_Color = color,
											   .Hex = Mid(color.ToString, 4)}
	End Function

	Public Function Clone() As Object Implements ICloneable.Clone
		' Shallow copy. Color is a structure and is copied by value; the copy has no listeners.
		Dim copy As PowerPointColorScheme = CType(MemberwiseClone(), PowerPointColorScheme)
		copy.PropertyChangedEvent = Nothing
		Return copy
	End Function
End Class
