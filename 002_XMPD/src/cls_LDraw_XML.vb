''' <summary>
''' Groups three VB Collections behind properties: a color list, a brick list and a transformation
''' list. Three small record classes are declared below it. The fields have no initializer, so each
''' property returns Nothing until a caller assigns a Collection, and adding to it before then
''' fails. Because Collection is untyped, nothing here controls what kind of object goes into each
''' list. The Material property reads and writes the color-list field.
''' </summary>
Public Class cls_LDraw_XML
	Private mvarcolLDDLDrawColorlist As Collection
	Private mvarcolBrick As Collection
	Private mvarcolTransformation As Collection
	Public Property Transformation() As Collection
		Get
			Transformation = mvarcolTransformation
		End Get
		Set(ByVal value As Collection)
			mvarcolTransformation = value
		End Set
	End Property
	Public Property Brick() As Collection
		Get
			Brick = mvarcolBrick
		End Get
		Set(ByVal value As Collection)
			mvarcolBrick = value
		End Set
	End Property
	Public Property Material() As Collection
		Get
			Material = mvarcolLDDLDrawColorlist
		End Get
		Set(ByVal value As Collection)
			mvarcolLDDLDrawColorlist = value
		End Set
	End Property
End Class
''' <summary>
''' Pairs an LDraw color code with an LDD color code as integers. Both default to 0, so an unset
''' pair looks the same as one that maps code 0 to code 0.
''' </summary>
Public Class cls_LDraw_LDD_Color
	Private mvarLDrawColorCode As Integer
	Private mvarLDDColorCode As Integer
	Public Property LDrawColorCode() As Integer
		Get
			LDrawColorCode = mvarLDrawColorCode
		End Get
		Set(ByVal value As Integer)
			mvarLDrawColorCode = value
		End Set
	End Property
	Public Property LDDColorCode() As Integer
		Get
			LDDColorCode = mvarLDDColorCode
		End Get
		Set(ByVal value As Integer)
			mvarLDDColorCode = value
		End Set
	End Property
End Class
''' <summary>
''' Pairs an LDraw brick number with an LDD brick number as strings. Neither field has an
''' initializer, so both read as Nothing until set, unlike the parts-list entry, which defaults to
''' "".
''' </summary>
Public Class cls_LDraw_LDD_Brick
	Private mvarLDrawBrickNumber As String
	Private mvarLDDBrickNumber As String
	Public Property LDrawBrickNumber() As String
		Get
			LDrawBrickNumber = mvarLDrawBrickNumber
		End Get
		Set(value As String)
			mvarLDrawBrickNumber = value
		End Set
	End Property
	Public Property LDDBrickNumber() As String
		Get
			LDDBrickNumber = mvarLDDBrickNumber
		End Get
		Set(value As String)
			mvarLDDBrickNumber = value
		End Set
	End Property
End Class
''' <summary>
''' Stores a brick number with seven values, Tx through Az plus Angle. All of them are kept as
''' strings, with no numeric parsing or checking here, so any conversion to numbers is up to the
''' code that reads them.
''' </summary>
Public Class cls_LDraw_LDD_Transformation
	Private mvarLdrawBrickNumber As String
	Private mvarTX As String
	Private mvarTY As String
	Private mvarTZ As String
	Private mvarAX As String
	Private mvarAY As String
	Private mvarAZ As String
	Private mvarAngle As String
       Public Property LDrawBrickNumber() As String
           Get
               LDrawBrickNumber = mvarLdrawBrickNumber
           End Get
           Set(ByVal value As String)
               mvarLdrawBrickNumber = value
           End Set
       End Property
	Public Property Tx() As String
		Get
			Tx = mvarTX
		End Get
		Set(ByVal value As String)
			mvarTX = value
		End Set
	End Property
	Public Property Ty() As String
		Get
			Ty = mvarTY
		End Get
		Set(ByVal value As String)
			mvarTY = value
		End Set
	End Property
	Public Property Tz() As String
		Get
			Tz = mvarTZ
		End Get
		Set(ByVal value As String)
			mvarTZ = value
		End Set
	End Property
	Public Property Ax() As String
		Get
			Ax = mvarAX
		End Get
		Set(ByVal value As String)
			mvarAX = value
		End Set
	End Property
	Public Property Ay() As String
		Get
			Ay = mvarAY
		End Get
		Set(ByVal value As String)
			mvarAY = value
		End Set
	End Property
	Public Property Az() As String
		Get
			Az = mvarAZ
		End Get
		Set(ByVal value As String)
			mvarAZ = value
		End Set
	End Property

	Public Property Angle() As String
		Get
			Angle = mvarAngle
		End Get
		Set(ByVal value As String)
			mvarAngle = value
		End Set
	End Property
End Class
