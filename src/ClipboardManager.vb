' Copies a PowerPoint shape or slide via the clipboard and returns what lands there. Clearing
' first keeps stale data of the same format from ending the poll in GetClipboardSlideData.
Imports NetOffice.PowerPointApi
Imports System.Windows
Imports System.Threading

Public Class ClipboardManager
	Private Const ShapeDataFormat As String = "Art::GVML ClipFormat"
	Private Const SlideDataFormat As String = "PowerPoint 14.0 Slides Package"
	Private Const TryCount As Integer = 10

	Public Shared Function CopyShape(ByVal shape As NetOffice.PowerPointApi.Shape)
		Forms.Clipboard.Clear()
		shape.Copy()
		Return GetClipboardSlideData(ShapeDataFormat)

	End Function

	Public Shared Function CopySlide(ByVal slide As NetOffice.PowerPointApi.Slide)
		Forms.Clipboard.Clear()
		slide.Copy()
		Return GetClipboardSlideData(SlideDataFormat).GetData(SlideDataFormat)

	End Function

	Private Shared Function GetClipboardSlideData(ByVal dataObjectFromat As String) As Forms.IDataObject
		Dim Copied As Boolean = False
		Dim TryLoop As Integer

		' At most 10 checks, each followed by a 20 ms sleep; if the format never appears, the data
		' object is returned anyway.
		While (Copied = False And TryLoop < TryCount)

			Copied = Forms.Clipboard.ContainsData(dataObjectFromat)

			TryLoop += 1
			Thread.Sleep(20)
		End While

		Return Forms.Clipboard.GetDataObject()
	End Function
End Class
