Imports System.ComponentModel
''' <summary>
''' Kept off the designer's component tray. Visible defaults to True and only the lookup by label
''' honours it.
''' </summary>
<DesignTimeVisible(False)>
Public Class CalendarIcon
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' Stores the Image reference passed to Icon as is; nothing here copies or disposes it.
    ''' </summary>
    Private m_Icon As Image
    ''' <summary>
    ''' Starts as Nothing until Text is set, so readers must allow for a null label.
    ''' </summary>
    Private m_Text As String
    ''' <summary>
    ''' Defaults to 0 and accepts any Integer, with no range or uniqueness check.
    ''' </summary>
    Private m_Value As Integer
    Private m_Visible As Boolean = True

    ''' <summary>
    ''' Every setter in this class stores its value unchanged and raises no change event, so holders
    ''' must re-read properties to see updates.
    ''' </summary>
    Public Property Value() As Integer
        Get
            Return Me.m_Value
        End Get
        Set(ByVal Value As Integer)
            Me.m_Value = Value
        End Set
    End Property

    Public Property Text() As String
        Get
            Return Me.m_Text
        End Get
        Set(ByVal Value As String)
            Me.m_Text = Value
        End Set
    End Property

    Public Property Icon() As Image
        Get
            Return Me.m_Icon
        End Get
        Set(ByVal Value As Image)
            Me.m_Icon = Value
        End Set
    End Property

    Public Property Visible() As Boolean
        Get
            Return Me.m_Visible
        End Get
        Set(ByVal Value As Boolean)
            Me.m_Visible = Value
        End Set
    End Property

End Class
