' Holds one polygon area: its points, shape style, mapping type, reference ID and change state.
' SetPoly parses a string of points separated by bars and commas into Poly, and
' ConvertPolyToPolyData writes one back. SetPoly calls UpdateRegion, which turns the points into a
' GDI+ Region. The Region is not serialized, so after a GroupMappings file is loaded, UpdateRegion
' must rebuild it.
Imports System.Drawing.Drawing2D
Imports AlmeVo

<Serializable()> _
Public Class MappedArea

	Private mMappingType As Enums.MappingTypes
	Private mShapeType As Enums.ShapeStyles
	Private mPoly() As Point
	Private mPolyRect As Rectangle = Rectangle.Empty
	Private mBounds As New RectangleF(0, 0, 0, 0)
	''' <summary>
	''' Left out of serialization; GroupMappings.Deserialize rebuilds it through UpdateRegion.
	''' </summary>
	<NonSerialized()>
	Private mReg As Region
	Private mRefID As Integer
	Private mState As Enums.ObjectStates = Enums.ObjectStates.NoChange
	Private mPolyID As Integer
#Region "Public Properties"

	Public Property MappingType() As Enums.MappingTypes
		Get
			Return mMappingType
		End Get
		Set(ByVal Value As Enums.MappingTypes)
			mMappingType = Value
		End Set
	End Property

	Public Property ShapeType() As Enums.ShapeStyles
		Get
			Return mShapeType
		End Get
		Set(ByVal Value As Enums.ShapeStyles)
			mShapeType = Value
		End Set
	End Property

	Public Property Poly() As Point()
		Get
			Return mPoly
		End Get
		Set(ByVal Value As Point())
			mPoly = Value
		End Set
	End Property

	''' <summary>
	''' Computed from the first three of exactly four points, taken as top-left, top-right and
	''' bottom-right. For example, (10,20),(50,20),(50,80),(10,80) gives X 10, Y 20, width 40,
	''' height 60. The result is cached and kept when Poly later changes. A computed empty rectangle
	''' is recomputed on every read, and any other point count gives Empty. Poly must be set.
	''' </summary>
	Public ReadOnly Property PolyRect As Rectangle
		Get
			If mPolyRect = Rectangle.Empty AndAlso mPoly.Length = 4 Then
				Dim pTL As Point = mPoly(0)
				Dim pTR As Point = mPoly(1)
				Dim pBR As Point = mPoly(2)
				Dim r As New Rectangle(pTL.X, pTL.Y, pTR.X - pTL.X, pBR.Y - pTL.Y)
				mPolyRect = r
			End If
			Return mPolyRect
		End Get
	End Property

	Public Property Bounds() As RectangleF
		Get
			Return mBounds
		End Get
		Set(ByVal Value As RectangleF)
			mBounds = Value
		End Set
	End Property

	Public Property Region() As Region
		Get
			Return mReg
		End Get
		Set(ByVal Value As Region)
			mReg = Value
		End Set
	End Property

	Public Property RefID() As Integer
		Get
			Return mRefID
		End Get
		Set(ByVal Value As Integer)
			mRefID = Value
		End Set
	End Property

	Public Property State() As Enums.ObjectStates
		Get
			Return mState
		End Get
		Set(ByVal Value As Enums.ObjectStates)
			mState = Value
		End Set
	End Property

	Public Property PolyID As Integer
		Get
			Return mPolyID
		End Get
		Set(value As Integer)
			mPolyID = value
		End Set
	End Property

#End Region

#Region "Public Methods"

	''' <summary>
	''' Needs at least three points; with fewer, Region and State stay as they are. The new Region
	''' is in place before the old one is disposed. Pass True to rebuild without marking the area
	''' Modified.
	''' </summary>
	Public Sub UpdateRegion(Optional bIgnoreChange As Boolean = False)
		If mPoly.Length > 2 Then
			Using pth As New GraphicsPath
				pth.AddPolygon(mPoly)
				Dim oldReg As Region = mReg
				mReg = New Region(pth)
				If oldReg IsNot Nothing Then oldReg.Dispose()
			End Using
			If Not bIgnoreChange Then
				mState = Enums.ObjectStates.Modified
			End If
		End If
	End Sub

	''' <summary>
	''' Accepts "x,y|x,y|..." or "s|x,y|...", where s is a one-character shape number; the branch
	''' depends on the first bar being at index 1. For example, "3|0,0|4,0|4,3" sets shape 3 and
	''' three points, while "10,20|30,40" sets shape Points and two points. An empty string only
	''' sets shape Points. Every point needs two integer parts.
	''' </summary>
	Public Sub SetPoly(ByVal polydata As String)
		' Turns an empty second field into a shape of 0, so "0||1,1" reads as shape 0. Replace
		' acts on every "0||" in the string.
		If polydata.StartsWith("0||") Then
			polydata = polydata.Replace("0||", "0|")
		End If
		If polydata.IndexOf("|") <> 1 Then 'No shape type passed in polydata
			mShapeType = CType(Enums.ShapeStyles.Points, Enums.ShapeStyles)
			If polydata <> "" Then
				Dim arrPoints() As String = polydata.Split(CChar("|"))
				mPoly = Nothing
				ReDim mPoly(0)
				For i As Integer = 0 To arrPoints.Length - 1
					Dim arrPointData() As String = arrPoints(i).Split(CChar(","))
					ReDim Preserve mPoly(i)
					mPoly(i) = New Point(CType(arrPointData(0), Integer), CType(arrPointData(1), Integer))
				Next
				UpdateRegion()
			End If
		Else
			If polydata <> "" Then
				Dim arrPoints() As String = polydata.Split(CChar("|"))
				mPoly = Nothing
				ReDim mPoly(0)
				For i As Integer = 0 To arrPoints.Length - 1
					If i = 0 Then
						mShapeType = CType(xNullFunctions.iNull(arrPoints(i), 0, True), Enums.ShapeStyles)
						Continue For
					End If

					Dim arrPointData() As String = arrPoints(i).Split(CChar(","))
					ReDim Preserve mPoly(i - 1)
					mPoly(i - 1) = New Point(CType(arrPointData(0), Integer), CType(arrPointData(1), Integer))
				Next
				UpdateRegion()
			End If
		End If
	End Sub


	''' <summary>
	''' Writes the shape's numeric value and then each point, for example "3|0,0|4,0|4,3". Fewer
	''' than two points give "". A shape number with two or more digits would not be read back as a
	''' shape by SetPoly.
	''' </summary>
	Public Function ConvertPolyToPolyData() As String
		Dim strPoly As String = ""


		If mPoly IsNot Nothing AndAlso mPoly.Length > 1 Then

			strPoly = CType(mShapeType, String)

			For i As Integer = 0 To mPoly.Length - 1
				strPoly = strPoly & "|" & mPoly(i).X & "," & mPoly(i).Y
			Next
		End If

		Return strPoly

	End Function

#End Region


End Class
