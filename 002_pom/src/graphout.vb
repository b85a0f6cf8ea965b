' Partial form class that holds the drawing state for graph output: a GDI BitBlt import with its
' copy raster code, a drawing surface, pen, font and brush made when the form is built, plus
' colour, column, scale and feasibility fields. Dispose frees the designer components and then the
' base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class graphout
	Inherits System.Windows.Forms.Form
	Private Declare Auto Function BitBlt Lib "gdi32.dll" (ByVal hdcDest As IntPtr, ByVal nXDest As Int32, ByVal nYDest As Int32, ByVal nWidth As Int32, ByVal nHeight As Int32, ByVal hdcSrc As IntPtr, ByVal nXSrc As Int32, ByVal nYSrc As Int32, ByVal dwRop As Int32) As Boolean
	''' <summary>
	''' SRCCOPY makes BitBlt copy source pixels straight to the destination.
	''' </summary>
	Const SRCCOPY As Int32 = &HCC0020

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Dim graphBackColorv5 As Color = Color.Bisque
	Private Shared aq
	Private ar
	Dim lpmult As Integer
	''' <summary>
	''' Field initializers run in declaration order, so this surface must be created before
	''' StringSize measures text with it.
	''' </summary>
	Dim gr As Graphics = CreateGraphics()
	Dim currentPen As New Pen(Color.Black)
	Dim currentFont As New Font("Arial", 8.25, FontStyle.Regular)
	Dim currentBrush As SolidBrush = New SolidBrush(Color.Black)
	Dim currentPoint As PointF = New PointF()
	''' <summary>
	''' Holds the measured size of a sample string in the current font.
	''' </summary>
	Dim StringSize As SizeF = gr.MeasureString("Hello", currentFont)
	Dim graphBackground As Color
	Dim graphForeGround As Color
	Dim xcol As Integer
	Dim ycol As Integer
	Dim signcol As Integer
	Dim rhscol As Integer

	Dim panelstate As Integer
	Dim grCaption As String
	Dim grOldWindowstate As Integer
	Dim grSubtitle As String
	Dim cInteger As Integer
	Dim sqc_n As Long
	Dim trendIntMult
	Dim trendSlopeMult
	Dim currentGraphNumber As Integer

	Dim tabWasSelected As Boolean
	Dim resetLearnCoef As Boolean = True

	Dim grprintnow As Boolean
	Dim scaled As Boolean
	Dim graphScale = 1
	Dim nnCols As Integer

	Dim numFeasible As Integer
	Dim cornersXY(,) As Single
	Dim feasible As Boolean
	Dim corner() As constraintpoints
	Dim iWasHere As Boolean = False

	Public Sub New()
		InitializeComponent()
	End Sub

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		' The Finally makes the base Dispose run even if disposing the components throws.
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

End Class
