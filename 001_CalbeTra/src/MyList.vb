''' <summary>
''' A name/ID/tag item whose fields are fixed at construction, except TagParent, which can be set
''' later. ToString returns the name, so any string formatting shows it. IsEmpty depends only on an
''' ID of 0, whatever the name. The shorter constructors leave Tag and TagParent as empty strings.
''' Clone copies all four fields into a new instance, so setting TagParent on the copy leaves the
''' original unchanged.
''' </summary>
Public Class MyList

	Private ReadOnly _Name As String = ""
	Private ReadOnly _ID As Integer = 0
	Private ReadOnly _Tag As String = ""
	Private _TagParent As String = ""

	Public Sub New(ByVal pName As String, ByVal pID As Integer)
		_Name = pName
		_ID = pID
		_Tag = ""
	End Sub

	Public Sub New(ByVal pName As String, ByVal pID As Integer, ByVal pTag As String)
		_Name = pName
		_ID = pID
		_Tag = pTag
	End Sub

	Public Sub New(ByVal pName As String, ByVal pID As Integer, ByVal pTag As String, pTagParent As String)
		_Name = pName
		_ID = pID
		_Tag = pTag
		_TagParent = pTagParent
	End Sub

	Public ReadOnly Property Name() As String
		Get
			Return _Name
		End Get
	End Property

	Public ReadOnly Property ID() As Integer
		Get
			Return _ID
		End Get
	End Property

	Public ReadOnly Property Tag() As String
		Get
			Return _Tag
		End Get
	End Property

	Public Property TagParent() As String
		Set(ByVal Value As String)
			_TagParent = Value
		End Set
		Get
			Return _TagParent
		End Get
	End Property

	Public Overrides Function ToString() As String
		Return _Name
	End Function

	Public ReadOnly Property IsEmpty() As Boolean
		Get
			Return _ID = 0
		End Get
	End Property

	Public Function Clone() As MyList
		Return New MyList(_Name, _ID, _Tag, _TagParent)
	End Function

End Class
