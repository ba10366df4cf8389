' Captures a shape's name, position and clipboard data so Paste can make a numbered duplicate of
' it. Paste copies the live shape again and pastes it at the stored Left and Top. It names the
' result via GenerateShapeName and, when both share a parent, sends it back until it sits just
' above the original.
Imports NetOffice.PowerPointApi
Imports NetOffice.OfficeApi.Enums
Imports System.Windows
Imports System.Text.RegularExpressions

Public Class OrientationCopiedShape
	Private Const ConnectString As String = "_"

	''' <summary>元来の名前</summary>
	Property Name As String
	Property Left As Single
	Property Top As Single
	''' <summary>元来のシェイプ</summary>
	Property Shape As NetOffice.PowerPointApi.Shape
	''' <summary>コピー済みのデータ</summary>
	Property ShapeData As Object

	Public Shared Function Create(ByVal shape As NetOffice.PowerPointApi.Shape) As OrientationCopiedShape
		Dim Copied As New OrientationCopiedShape
		With Copied
			.Name = shape.Name
			.Left = shape.Left
			.Top = shape.Top
			.Shape = shape
			.ShapeData = ClipboardManager.CopyShape(shape)
		End With
		Return Copied
	End Function

	''' <summary>
	''' 指定された図形コレクションにシェイプを貼り付け
	''' </summary>
	''' <param name="shapes">図形コレクション</param>
	''' <returns>貼り付けたシェイプ</returns>
	Public Function Paste(ByVal shapes As NetOffice.PowerPointApi.Shapes) As Shape
		Try
			ClipboardManager.CopyShape(Shape)
		Catch ex As Exception
			' If copying the live shape again throws, the data object saved by Create goes back on
			' the clipboard instead.
			Clipboard.SetDataObject(ShapeData)
		End Try


		Dim pasted As Shape = shapes.Paste()(1)
		With pasted
			.Left = Left
			.Top = Top
			.Name = GenerateShapeName(shapes)

			'位置
			If Shape.Parent = pasted.Parent Then
				While (.ZOrderPosition > Shape.ZOrderPosition + 1)
					.ZOrder(MsoZOrderCmd.msoSendBackward)
				End While
			End If
		End With

		Return pasted
	End Function

	Private Function GenerateShapeName(ByVal shapes As NetOffice.PowerPointApi.Shapes) As String
		' The match ignores case, so for Name Box, existing Box_2 and box_5 give max 5 and the
		' result Box_6; with no match every shape scores 0 and the result is Box_1.
		Dim rgx As New Regex(Regex.Escape(Name) & "_(\d+)$", RegexOptions.IgnoreCase)
		Dim max As Integer = shapes.Range.Max(Function(eshape)
												  Dim m As Match = rgx.Match(eshape.Name)
												  If m.Success Then
													  Return CInt(m.Groups(1).Captures(0).ToString)
												  Else
													  Return 0
												  End If
											  End Function)

		Return Name & ConnectString & max + 1
	End Function
End Class
