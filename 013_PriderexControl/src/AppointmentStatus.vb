' Describes appointment statuses as triples of a value, a caption and a color, and keeps them in a
' typed list that maps a status number or caption to its display color. A status is built either
' with the three-argument constructor or through its settable properties. It is added with Add and
' looked up with GetColor, which returns Color.Transparent when nothing matches.
Imports System.ComponentModel, System.Drawing

''' <summary>
''' Keeps the status out of the designer tray even though it derives from Component.
''' </summary>
<DesignTimeVisible(False)> _
Public Class AppointmentStatus
	Inherits Component
	Private m_Value As Integer
	Private m_Text As String
	Private m_Color As Color

	Public Sub New()
	End Sub

	Public Sub New(ByVal value As Integer, ByVal text As String, ByVal color As Color)
		Me.Value = value
		Me.Text = text
		Me.Color = color
	End Sub

	Public Property Value() As Integer
		Get
			Return m_Value
		End Get
		Set(ByVal Value As Integer)
			m_Value = Value
		End Set
	End Property

	Public Property Text() As String
		Get
			Return m_Text
		End Get
		Set(ByVal Value As String)
			m_Text = Value
		End Set
	End Property

	Public Property Color() As Color
		Get
			Return m_Color
		End Get
		Set(ByVal Value As Color)
			m_Color = Value
		End Set
	End Property

End Class 'AppointmentStatus

Public Class AppointmentStatusCollection
	Inherits CollectionBase

	Public Sub New()
		MyBase.New()
	End Sub

	Default Public ReadOnly Property Item(ByVal index As Integer) As AppointmentStatus
		Get
			Return CType(List(index), AppointmentStatus)
		End Get
	End Property

	Public Function Add(ByVal item As AppointmentStatus) As Integer
		Return MyBase.List.Add(item)
	End Function

	''' <summary>
	''' Scans the statuses in insertion order, so when two share a value the first one added wins.
	''' </summary>
	Public Function GetColor(ByVal value As Integer) As Color
		For Each item As AppointmentStatus In List
			If item.Value = value Then Return item.Color
		Next
		Return Color.Transparent
	End Function

	Public Function GetColor(ByVal text As String) As Color
		For Each item As AppointmentStatus In List
			' Lowercasing both sides makes the caption match ignore case, so "Done" and "done"
			' return the same color.
			If item.Text.ToLower = text.ToLower Then Return item.Color
		Next
		Return Color.Transparent
	End Function

End Class 'AppointmentStatusCollection
